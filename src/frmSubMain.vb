' Startup choice form: the run button stores the chosen earthwork type in dataMode, closes and
' calls CreateNewFile; the exit button passes frmMother and this form to WindowChenge and ends the
' application.
Option Strict Off
Option Explicit On
Friend Class frmSubMain
    Inherits System.Windows.Forms.Form

    Private Sub frmSubMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call sdmCommon.WindowPOsi(Me)
        Call sdmCommon.allStatusGuid(Me, "0")

    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJikko.Click, btnExit.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Select Case True
            Case sender Is Me.btnJikko    '実行
                ' Any choice other than option 0 falls to mode 1.
                If optSubMain0.Checked Then
                    dataMode = 0        '道路土工
                Else
                    dataMode = 1        '河川土工
                End If
                Call sdmCommon.WindowChenge(Me)
                Me.Close()
                Call CreateNewFile()
            Case sender Is Me.btnExit     '終了
                Call sdmCommon.WindowChenge(frmMother)
                Call sdmCommon.WindowChenge(Me)
                Me.Close()
                ' End stops the process at once, so the cursor reset below runs only after the run
                ' button.
                System.Windows.Forms.Application.Exit()
                End
        End Select
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
End Class
