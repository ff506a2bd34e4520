' This form moves one row in the grid on frmKosyuItiran to just above or below another row, both
' chosen by the value in column 0. It then renumbers the 順番 column. Load fills the position combo.
' A close request is routed through btn閉じる, which sets FormCloseMode to 1 so that the nested
' FormClosing lets the close through.
Option Strict Off
Option Explicit On

Friend Class frmKosyuItiran3
	
	Private FormCloseMode As Integer = 0 '終了方法を判断させるフラグ（0=通常閉じる 1=VB終了）
	
	Private Sub frmKosyuItiran3_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		
		' A close arriving with mode 0 is replaced by the close-button routine, so that the owner
		' form is always re-enabled and refocused.
		If FormCloseMode = 0 AndAlso isAbort = False Then
			
			If Me.Visible = False Then
				'マルチフォーム化によるもので、マルチフォーム内で子フォーム表示中にメニューフォームから他の処理を選択した場合の対処
				Me.Visible = True
			End If
			
			btn閉じる.PerformClick() 'フォーム終了処理を実行する
			
			' The real close already ran inside btn閉じる, so this outer request is cancelled.
			e.Cancel = True
			Exit Sub
		End If
		
		WindowChenge(Me) 
	End Sub
	
	Private Sub frmKosyuItiran3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		
		'========================移動場所コンボボックス作成===============================
		gb_MakeComboBox(Me.cbo移動, Con_Enum_ComboBox_Identifier.移動場所)
		' Index 0 is the default position; index 1 means "below the target" in btn実行_Click.
		gb_SetComboItem(Me.cbo移動, 0)
		'===============================================================================
		
		
		WindowPOsi(Me)
		
	End Sub
	
    Private Sub btn実行_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn実行.Click
        Dim row(21) As String '移動元を一時保存する
        Dim index_from As Short '移動元
        Dim index_to As Short   '移動先
        Dim NewRow As DataRow
        Dim i As Integer

        If txt工種番号_移動元.Text = "" Or txt工種番号_移動先.Text = "" Then
            MsgBox("工種番号の指定がありません。確認してください。", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            txt工種番号_移動元.Focus()
            Exit Sub
        End If

        index_from = -1
        ' This is a linear search on column 0 that keeps the first match. If the value is not
        ' found, index_from stays -1.
        For i = 0 To CType(frmKosyuItiran.TDBGrid, C1.Win.C1TrueDBGrid.C1TrueDBGrid).RowCount - 1
            If frmKosyuItiran.TDBGrid(i, 0) = Trim(txt工種番号_移動元.Text) Then
                index_from = CType(i, Short)
                Exit For
            End If
        Next

        If index_from = -1 Then
            MsgBox("工種番号に誤りがあります。", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            txt工種番号_移動元.Focus()
            Exit Sub
        End If

        index_to = -1
        For i = 0 To CType(frmKosyuItiran.TDBGrid, C1.Win.C1TrueDBGrid.C1TrueDBGrid).RowCount - 1
            If frmKosyuItiran.TDBGrid(i, 0) = Trim(txt工種番号_移動先.Text) Then
                index_to = CType(i, Short)
                Exit For
            End If
        Next

        If index_to = -1 Then
            MsgBox("工種番号に誤りがあります。", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            txt工種番号_移動先.Focus()
            Exit Sub
        End If
        ' "Below" is handled by inserting one position past the target row.
        If cbo移動.SelectedIndex = 1 Then
            ''移動先の下に設定する
            index_to = CType(index_to + 1, Short)
        End If

        If MsgBoxResult.Yes = MsgBox("工種番号： " & txt工種番号_移動元.Text & " を " & txt工種番号_移動先.Text & " の " & cbo移動.Text & " に移動します。" & vbCrLf & "よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) Then

            '移動元の内容をコピー
            For i = 0 To 21
                ' DBNull cells are copied as empty strings, so the reinserted row holds "" instead
                ' of null.
                If IsDBNull(frmKosyuItiran.TDBGrid(index_from, i)) = False Then
                    row(i) = frmKosyuItiran.TDBGrid(index_from, i).ToString
                Else
                    row(i) = ""
                End If
            Next i
            'フォームの行を削除
            CType(frmKosyuItiran.TDBGrid, C1.Win.C1TrueDBGrid.C1TrueDBGrid).Rows.RemoveAt(index_from)
            '削除すると上に詰まるので移動先のindexは手前だったら1マイナス
            If index_from < index_to Then
                index_to = CType(index_to - 1, Short)
            End If

            '移動先に空行を挿入
            NewRow = CType(frmKosyuItiran.TDBGrid, C1.Win.C1TrueDBGrid.C1TrueDBGrid).NewRow
            CType(frmKosyuItiran.TDBGrid, C1.Win.C1TrueDBGrid.C1TrueDBGrid).Rows.InsertAt(NewRow, index_to)

            '空行に最初に取得した内容をコピー
            For i = 0 To 21
                ' The 22 saved cells are written by column position into the inserted row.
                frmKosyuItiran.TDBGrid(index_to, i) = row(i)
            Next i

            '基本型式の順番を修正
            For i = 0 To CType(frmKosyuItiran.TDBGrid, C1.Win.C1TrueDBGrid.C1TrueDBGrid).RowCount - 1
                ' Every row gets a 1-based number that matches its new position.
                frmKosyuItiran.TDBGrid(i, "順番") = i + 1
            Next

        End If

    End Sub
    
	Private Sub btn閉じる_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn閉じる.Click
		
		' Mode 1 makes FormClosing allow the close. It is reset afterwards so the next close
		' request is routed again.
		FormCloseMode = 1
		Me.Close() 
		FormCloseMode = 0
		frmKosyuItiran.Enabled = True
		frmKosyuItiran.Focus()
		CType(frmKosyuItiran.TDBGrid, C1.Win.C1TrueDBGrid.C1TrueDBGrid).Focus()
		
	End Sub
	
End Class
