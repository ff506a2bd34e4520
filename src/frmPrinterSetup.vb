' Shows the chosen printer's name and port and lets the user pick another through a selection
' dialog, keeping the choice in shared sdmCommon2 fields and the option store. Unless isAbort is
' set, a close not started by a button is routed through btnOK, so the main menu is re-enabled.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Friend Class frmPrinterSetup
	Inherits System.Windows.Forms.Form
	
	''2009/09/11 ADD START
	Private FormCloseMode As Integer = 0
	''2009/09/11 ADD END
	
	Private Sub btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHenko.Click, btnOK.Click
		Dim EWPrinterSettings_Renamed As System.Drawing.Printing.PrinterSettings
		
		Select Case True
			Case sender Is btnOK
                ' Setting the mode to 1 before closing lets FormClosing allow this close.
                FormCloseMode = 1 '' 2009/09/11 MOD
                Me.Close()
			Case sender Is btnHenko
				EWPrinterSettings_Renamed = sdmCommon2.showSelectingPrinterDialog(sdmCommon2.EWPrinterDevice, sdmCommon2.EWPrinterSettings)
				' On Nothing, the stored printer and labels stay unchanged, yet the form still
				' closes.
				If Not (IsNothing(EWPrinterSettings_Renamed)) Then
					sdmCommon2.EWPrinterDevice = EWPrinterSettings_Renamed.PrinterName
					sdmCommon2.EWPrinterSettings = EWPrinterSettings_Renamed
					lblPrinterInfo1.Text = sdmCommon2.EWPrinterDevice
					lblPrinterInfo2.Text = sdmCommon2.getPrinterProperty(sdmCommon2.EWPrinterDevice, "PortName")
					'レジストリへ保存
					sdmCommon.putOptionValue(OPT_PRINTER, sdmCommon2.EWPrinterDevice)
				End If
                FormCloseMode = 1 '' 2009/09/11 MOD
                Me.Close()
		End Select
		
		frmMainmenu.Enabled = True
		
	End Sub
	
	Private Sub frmPrinterSetup_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Me.Text = "プリンタ設定"
		'プリンターが存在しない場合のリセット
		If sdmCommon.findPrinter(sdmCommon2.EWPrinterDevice) = False Then
			sdmCommon2.EWPrinterDevice = ""
		End If
		If sdmCommon2.EWPrinterDevice = "" Then
			lblPrinterInfo1.Text = "（設定されていません）"
			lblPrinterInfo2.Text = "（設定されていません）"
		Else
			lblPrinterInfo1.Text = sdmCommon2.EWPrinterDevice
			lblPrinterInfo2.Text = sdmCommon2.getPrinterProperty(sdmCommon2.EWPrinterDevice, "PortName")
		End If
	End Sub
	
	
	Private Sub frmPrinterSetup_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		''2009/09/11 ADD START
		If Me.FormCloseMode = 0 Then
			' Any other close is cancelled and replayed through btnOK; that second close succeeds
			' because the mode is then 1.
			If sdmCommon2.isAbort = False Then
				If Me.Visible = False Then Me.Visible = True
				btnOK.PerformClick()
				e.Cancel = True
			End If
		End If
		''2009/09/11 ADD END
	End Sub
End Class
