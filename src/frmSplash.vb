' Splash window that fills its labels from the application's assembly info, a license ID read from
' ewuser.xml beside the executable and a version string, then closes on a key press or a click on
' the form or any listed label. The license ID is also kept in sdmCommon.strBufIdC for use beyond
' this form.
Option Strict Off
Option Explicit On
Partial Friend Class frmSplash
	Inherits System.Windows.Forms.Form
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
#Region "処理：スプラッシュウインドウ"
    Private Sub frmSplash_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' The form closes before the key is looked at; the key goes back unchanged and is marked
        ' handled only when its code is zero.
        Call Me.Close()
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub frmSplash_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim buf As String = ""

        ' Parenting lblProduct1 to lblProduct2 with a transparent background and a (-2,-2) offset
        ' draws the same trademark text twice, slightly shifted.
        lblProduct1.Parent = lblProduct2
        lblProduct1.BackColor = System.Drawing.Color.Transparent
        lblProduct1.Location = New Point(-2, -2)

        sdmCommon.strBufIdC = user.user.XMLRead("ewi", My.Application.Info.DirectoryPath + "\ewuser.xml")
        lblLicense1.Text = sdmCommon.strBufIdC
        lblProductJP.Text = My.Application.Info.Title
        lblProduct1.Text = My.Application.Info.Trademark
        lblProduct2.Text = My.Application.Info.Trademark
        findOptionValue(2, buf)
        lblVersion.Text = buf

        '会社情報取得
        lblCompanyName.Text = My.Application.Info.CompanyName

    End Sub
    Private Sub frmSplash_Click(sender As Object, e As EventArgs) Handles MyBase.Click
        Me.Close()
    End Sub
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        ' Each tick swaps the guide colour between Lime and Color.Empty, which falls back to the
        ' default colour, so the label blinks.
        If (lblGuide.ForeColor = System.Drawing.Color.Lime) Then
            lblGuide.ForeColor = Color.Empty
        Else
            lblGuide.ForeColor = System.Drawing.Color.Lime
        End If
    End Sub
    Private Sub lblProduct1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblProduct2.Click, lblProduct1.Click, lblProduct1.Click, lblProductJP.Click, lblGuide.Click, lblLicense0.Click, lblLicense1.Click, lblSeisaku.Click, lblKansyu.Click, lblCompanyName.Click, lblKansyuName.Click, lblVersion.Click, lblVar.Click
        Call Me.Close()
    End Sub
#End Region
End Class
