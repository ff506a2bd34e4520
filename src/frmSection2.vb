''' <summary>
''' 表形式断面積入力の入力補助: 測点入力で参照する初期設定(測点の形式・標準単距離)を示す
''' </summary>
Friend Class frmSection2

    Private Sub frmSection2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' frmSection.vb の intSokuKeisiki の説明どおり、河川で 1 のときだけ "K" 形式の測点になる。
        If dataMode = 1 And frmSection.intSokuKeisiki = 1 Then
            lbl形式.Text = "測点の形式：距離標(K)"
        Else
            lbl形式.Text = "測点の形式：No."
        End If
        lbl単距離.Text = "標準単距離：" & frmSection.Tankyori & " m"

    End Sub

End Class
