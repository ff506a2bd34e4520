''' <summary>
''' A dialog for choosing one of three methods, stored as 1, 2 or 3 behind radio buttons. The caller
''' sets Ryuyohou to tick the matching button, shows the dialog and reads Ryuyohou back. OK copies
''' the ticked button into the value, while Cancel leaves the value as it was set.
''' </summary>
Public Class frmJyudanRyuyouModify

    ' 定数定義
    Private Const RYUYO_BD As Byte = 1
    Private Const RYUYO_DT As Byte = 2
    Private Const RYUYO_AUTO As Byte = 3

    Private intBDDT As Integer = 0

    ''' <summary>
    ''' Setting the value also updates the radio buttons. Any value other than 1 or 2, including the
    ''' default 0, shows the automatic choice.
    ''' </summary>
    Public Property Ryuyohou() As Integer
        Get
            Return intBDDT
        End Get
        Set(ByVal Value As Integer)
            intBDDT = Value
            Set_RadioCheck()
        End Set
    End Property

    Private Sub Set_RyuyoHouhou()

        ' Select Case True takes the first checked button; if none is checked, intBDDT keeps its
        ' previous value.
        Select Case True
            Case RadioBD.Checked
                intBDDT = RYUYO_BD
            Case RadioDT.Checked
                intBDDT = RYUYO_DT
            Case RadioAuto.Checked
                intBDDT = RYUYO_AUTO
        End Select

    End Sub

    Private Sub Set_RadioCheck()

        Select Case intBDDT
            Case RYUYO_BD
                RadioBD.Checked = True
            Case RYUYO_DT
                RadioDT.Checked = True
            Case Else
                RadioAuto.Checked = True
        End Select

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' The radio buttons are read only on OK, so Cancel returns the value that was passed in.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Call Set_RyuyoHouhou()

        Call WindowChenge(Me)

        Me.Close()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        Call WindowChenge(Me)

        Me.Close()

    End Sub

    Private Sub frmJyudanRyuyouModify_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call WindowPOsi(Me)

    End Sub
End Class
