''' <summary>
''' Closes the form with DialogResult OK from CSCmdBtn_0 or Cancel from CSCmdBtn_1, so the code that
''' opened it can read which button was pressed.
''' </summary>
Friend Class frmAllSuryoChk
	
    Private Sub CSCmdBtn_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CSCmdBtn_1.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        Me.Close()

    End Sub

    Private Sub CSCmdBtn_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CSCmdBtn_0.Click

        ' The result is set before Close so it is already in place when the form closes.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Me.Close()

    End Sub

	
	Private Sub lbl_OKNG_0_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles lbl_OKNG_0.Click

	End Sub
End Class
