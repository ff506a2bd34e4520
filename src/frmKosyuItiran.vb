Imports System.Data.OleDb
Friend Class frmKosyuItiran
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' SaveMode is True while the grid holds edits not yet written back. Grid updates, row deletes
    ''' and the row-move button set it, and loExtraction clears it; when it is True, print and
    ''' cancel ask for confirmation first.
    ''' </summary>
    Private SaveMode As Boolean
    ''' <summary>
    ''' When FormCloseMode is 0, a close request is routed through the cancel button. The exit and
    ''' cancel buttons set it to 1 only around their own Me.Close so that FormClosing lets that
    ''' close through, then reset it to 0.
    ''' </summary>
    Private FormCloseMode As Integer = 0

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        'MDI対応
        Me.MdiParent = frmMother
        frmMother.Show()
    End Sub

    ''' <summary>
    ''' When FormCloseMode is 0 and isAbort is False, the close is cancelled and btnキャンセル is clicked
    ''' instead, so its confirmation prompt and temp-table cleanup run. Its own Me.Close runs with
    ''' FormCloseMode 1 and passes through the Else branch.
    ''' </summary>
    Private Sub frmKosyuItiran_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If FormCloseMode = 0 AndAlso Not isAbort Then
            ' The form is made visible so that the cancel handler's message box and grid focus act
            ' on a shown form.
            If Me.Visible = False Then Me.Visible = True
            btnキャンセル.PerformClick()
            e.Cancel = True

        Else
            ' Only this branch lets the close go ahead.
            WindowChenge(Me)
        End If
    End Sub

    Private Sub frmKosyuItiran_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Editing happens on a working copy in this table. mst_Kosyu itself is only rewritten when
        ' the exit button is confirmed.
        Dim wkTblNM_IN    As String = "dat_Kosyu_Tmp"

        Dim cn As New OleDbConnection
        Dim cm As New OleDbCommand
        Dim wkVersion As String = ""

        ' Version Display
        Call findOptionValue(2, wkVersion)
        lbl_Ver.Text = "Ver." & wkVersion

        ' loTableInsert uses SELECT ... INTO, which creates dat_Kosyu_Tmp as a new table, so it
        ' runs only after TableDefs_Del2 has been given the same name.
        Call TableDefs_Del2(wkTblNM_IN)
        '一時テーブル作成
        Call loTableInsert("mst_Kosyu", wkTblNM_IN)

        ' Binding stays suspended while loExtraction adds rows one by one, and is resumed once the
        ' grid is filled.
        TDBGrid.SetDataBinding()
        TDBGrid.SuspendBinding()
        '抽出
        Call loExtraction()

        TDBGrid.ResumeBinding()
        Call tdbgSetCommonProperty_referenceGrid(TDBGrid, 0)
        TDBGrid.AllowAddNew = True
        TDBGrid.AllowUpdate = True

        ' These are columns 14 (岩玉50以上), 19 (順番), 20 (偏心距離) and 21 (積算上) in loExtraction's column
        ' order. They are hidden from view, but the exit button still reads and saves 20 and 21.
        TDBGrid.Splits(0).DisplayColumns(14).Visible = False
        TDBGrid.Splits(0).DisplayColumns(19).Visible = False
        TDBGrid.Splits(0).DisplayColumns(20).Visible = False
        TDBGrid.Splits(0).DisplayColumns(21).Visible = False

        TDBGrid.AllowSort = False
        TDBGrid.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveRight

        ' Columns 0 to 18 are aligned as follows: 0 is centred, the text columns 2 to 6 are
        ' near-aligned, and 1 and 7 to 18 are far-aligned. Columns 19 to 21 keep the defaults set
        ' by tdbgSetCommonProperty_referenceGrid.
        For i As Integer = 0 To 18
            Select Case CInt(i)
                Case 0
                    TDBGrid.Splits(0).DisplayColumns(i).Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
                Case 2 To 6
                    TDBGrid.Splits(0).DisplayColumns(i).Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Near
                Case Else
                    TDBGrid.Splits(0).DisplayColumns(i).Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Far

            End Select
            TDBGrid.Splits(0).DisplayColumns(i).Style.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Center
        Next
        ' The cursor starts on 工種名称, which lies inside the editable range 2 to 8 that RowColChange
        ' enforces.
        TDBGrid.Col = 3
        Call WindowPOsi(Me)
    End Sub

    Private Sub frmKosyuItiran_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        TDBGrid.Focus()
    End Sub
    ''' <summary>
    ''' Each call opens its own connection. The table name is concatenated into the SQL, so it must
    ''' be a literal table name; the callers pass dat_Kosyu_Tmp or mst_Kosyu.
    ''' </summary>
    Private Sub loDeleteTable(ByVal wkTblNM As String)
        '処理内容
        '指定テーブルの全レコードを削除

        Dim cn As New OleDbConnection
        Dim cm As New OleDbCommand
        cn = New OleDbConnection(makeConnDBStr(DBSysVer, GPath))
        cn.Open()
        cm = cn.CreateCommand
        Dim str_sql As String
        str_sql = "DELETE FROM " & wkTblNM & ";"
        'テーブルを更新(DELETE)
        cm.CommandText = str_sql
        cm.ExecuteNonQuery()
        '------------------------------------------------

        cn.Close()
        cn.Dispose()
    End Sub

    ''' <summary>
    ''' SELECT ... INTO creates wkTblNM_IN as a new table holding every row of wkTblNM. loRowInsert,
    ''' by contrast, appends into a table that already exists.
    ''' </summary>
    Private Sub loTableInsert(ByVal wkTblNM As String, ByVal wkTblNM_IN As String)
        'テーブル内のレコードを全てコピー
        Dim cn As New OleDbConnection
        Dim cm As New OleDbCommand
        cn = New OleDbConnection(makeConnDBStr(DBSysVer, GPath))
        cn.Open()
        cm = cn.CreateCommand

        Dim str_sql As String
        str_sql = "SELECT " & wkTblNM & ".*" & " INTO " & wkTblNM_IN & " FROM " & wkTblNM & ";"
        cm.CommandText = str_sql
        cm.ExecuteNonQuery()

        cn.Close()
        cn.Dispose()
    End Sub
    ''' <summary>
    ''' INSERT INTO ... SELECT .* appends every row of wkTblNM into the existing wkTblNM_IN. Because
    ''' no column list is given, both tables need matching column layouts, as dat_Kosyu_Tmp has
    ''' after being cloned from mst_Kosyu.
    ''' </summary>
    Private Sub loRowInsert(ByVal wkTblNM As String, ByVal wkTblNM_IN As String)
        'テーブル内のレコードを全てコピー
        Dim cn As New OleDbConnection
        Dim cm As New OleDbCommand
        cn = New OleDbConnection(makeConnDBStr(DBSysVer, GPath))
        cn.Open()
        cm = cn.CreateCommand

        Dim str_sql As String
        'insert		
        str_sql = "INSERT INTO " & wkTblNM_IN & " SELECT " & wkTblNM & ".*" & " FROM " & wkTblNM & ";"
        cm.CommandText = str_sql
        cm.ExecuteNonQuery()

        cn.Close()
        cn.Dispose()

    End Sub

    ''' <summary>
    ''' The temp table is read in intSeqNo order and the grid is filled row by row, with wkSetCD as
    ''' the row index. The 0 to 21 column order set here is the one the other handlers use by
    ''' number: 9 to 18 are the soil columns, 20 is the flag and 21 is 積算上.
    ''' </summary>
    Private Sub loExtraction()
        Dim cn As New OleDbConnection
        Dim cm As New OleDbCommand
        Dim dr As OleDbDataReader
        Dim stemp As String

        Dim wkSetCD As Integer

        wkSetCD = 0

        cn = New OleDbConnection(makeConnDBStr(DBSysVer, GPath))

        cn.Open()
        cm = cn.CreateCommand

        stemp = "SELECT dat_Kosyu_Tmp.intKosyuID, dat_Kosyu_Tmp.strCyoshoBunrui, dat_Kosyu_Tmp.strSCode, dat_Kosyu_Tmp.strKosyuName, dat_Kosyu_Tmp.strKosyuShort1, dat_Kosyu_Tmp.strKosyuShort2, dat_Kosyu_Tmp.strKosyuShort3, dat_Kosyu_Tmp.strTanni, dat_Kosyu_Tmp.strSeido, dat_Kosyu_Tmp.strS1, dat_Kosyu_Tmp.strS2, dat_Kosyu_Tmp.strS3, dat_Kosyu_Tmp.strS4, dat_Kosyu_Tmp.strS5, dat_Kosyu_Tmp.strS6, dat_Kosyu_Tmp.strS7, dat_Kosyu_Tmp.strS8, dat_Kosyu_Tmp.strS9, dat_Kosyu_Tmp.strS10, dat_Kosyu_Tmp.intSeqNo, dat_Kosyu_Tmp.blnHenshinFlg, dat_Kosyu_Tmp.strSekisanBunrui From dat_Kosyu_Tmp ORDER BY dat_Kosyu_Tmp.intSeqNo;"

        cm.CommandText = stemp
        dr = cm.ExecuteReader(CommandBehavior.SingleResult)

        If dr.HasRows Then
            While dr.Read()
                ' Rows.Add creates row wkSetCD, which the assignments below then fill by column
                ' caption.
                TDBGrid.Rows.Add()
                TDBGrid(wkSetCD, "工種番号") = dr.Item("intKosyuID")					'	0	工種番号
                TDBGrid(wkSetCD, "土積調書") = dr.Item("strCyoshoBunrui")			'	1	土積調書
                TDBGrid(wkSetCD, "施工単価コード") = dr.Item("strSCode")			    '	2	施工単価コード
                TDBGrid(wkSetCD, "工種名称") = dr.Item("strKosyuName")				'	3	工種名称
                TDBGrid(wkSetCD, "上段略称") = dr.Item("strKosyuShort1")				'	4	上段略称
                TDBGrid(wkSetCD, "中段略称") = dr.Item("strKosyuShort2")				'	5	中段略称
                TDBGrid(wkSetCD, "下段略称") = dr.Item("strKosyuShort3")				'	6	下段略称
                TDBGrid(wkSetCD, "単位") = dr.Item("strTanni")						'	7	単位
                TDBGrid(wkSetCD, "精度") = dr.Item("strSeido")						'	8	精度
                TDBGrid(wkSetCD, "砂") = dr.Item("strS1")					            '	9	砂
                TDBGrid(wkSetCD, "砂質土") = dr.Item("strS2")					        '	10	砂質土
                TDBGrid(wkSetCD, "粘性土") = dr.Item("strS3")					        '	11	粘性土
                TDBGrid(wkSetCD, "礫質土") = dr.Item("strS4")					        '	12	礫質土
                TDBGrid(wkSetCD, "岩玉混り") = dr.Item("strS5")				        '	13	岩玉混り
                TDBGrid(wkSetCD, "岩玉50以上") = dr.Item("strS6")				    '	14	岩玉50以上
                TDBGrid(wkSetCD, "軟岩Ⅰ") = dr.Item("strS7")					        '	15	軟岩Ⅰ
                TDBGrid(wkSetCD, "軟岩Ⅱ") = dr.Item("strS8")					        '	16	軟岩Ⅱ
                TDBGrid(wkSetCD, "中硬岩") = dr.Item("strS9")				    	    '	17	中硬岩
                TDBGrid(wkSetCD, "硬岩Ⅰ") = dr.Item("strS10")					        '	18	硬岩Ⅰ
                TDBGrid(wkSetCD, "順番") = dr.Item("intSeqNo")					        '	19	順番
                TDBGrid(wkSetCD, "偏心距離") = dr.Item("blnHenshinFlg")				'	20	偏心距離
                TDBGrid(wkSetCD, "積算上") = dr.Item("strSekisanBunrui")				'	21	積算上
                wkSetCD = wkSetCD + 1
            End While
        End If
        cn.Close()
        cn.Dispose()

        ' Right after a load the grid matches the table, so there are no unsaved changes.
        SaveMode = False
    End Sub
    ''' <summary>
    ''' Before a row is added, a current user row (工種番号 500 or above) must pass the required-field
    ''' check. The new number comes from loSaiban.
    ''' </summary>
    Private Sub btn新規追加_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn新規追加.Click
        Dim pos As Integer
        pos = TDBGrid.Row
        Dim li_row As DataRow
        Dim wkSaiban As Integer

        ' The "" & prefix turns DBNull into an empty string, which Val reads as 0. As a result,
        ' empty rows and rows below 500 skip the check.
        If Val("" & TDBGrid(pos, "工種番号")) >= 500 Then
            If KosyuItiran_RowCheck2() = True Then
                Exit Sub
            End If
        End If

        Call loSaiban(wkSaiban)
        ' Outside add-new mode, a blank row is inserted at the cursor, but only when the current
        ' row's number is above 499. Otherwise, for example in add-new mode, the row is appended,
        ' and the Row is moved forward and back to refresh the current position.
        If TDBGrid.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.NoAddNew Then
            If TDBGrid(pos, "工種番号") > 499 Then
                TDBGrid.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
                li_row = TDBGrid.NewRow
                TDBGrid.Rows.InsertAt(li_row, pos)
                TDBGrid.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRowRaiseCell
            Else
                MsgBox("ここでの行挿入はできません。" & Chr(13) & Chr(10) & "行挿入は工種番号が５００番以上の工種上で可能です。", MsgBoxStyle.Information, My.Application.Info.Title)
                TDBGrid.Focus()
                Exit Sub
            End If
        Else
            Dim pos2 As Integer
            TDBGrid.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
            TDBGrid.Rows.Add(TDBGrid.NewRow)
            pos2 = TDBGrid.Row
            TDBGrid.Row = pos2 + 1
            TDBGrid.Row = pos2
            TDBGrid.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRowRaiseCell
        End If

        TDBGrid.Focus()
        ' The number, the defaults and the flag are written at index pos. After InsertAt(pos),
        ' that index is the new blank row, because the old row has moved down by one.
        TDBGrid(pos, "工種番号") = wkSaiban
        ' The soil columns 9 to 18 default to "2", and the flag column 20 defaults to False, which
        ' CBool on exit requires.
        For i2 As Integer = 9 To 18
            TDBGrid(pos, i2) = "2"
        Next
        TDBGrid(pos, 20) = False

        ' 順番 is renumbered 1 to RowCount so that it follows display order. For example, inserting
        ' at pos 3 in 10 rows gives 1 to 11, with the new row numbered 4.
        For i As Integer = 0 To TDBGrid.RowCount - 1
            TDBGrid(i, "順番") = i + 1
        Next
        TDBGrid.Refresh()

        ' Columns 1 to 8 are unlocked for the new row. RowColChange re-applies the per-row locking
        ' the next time the cursor moves.
        For i As Integer = 1 To 8
            TDBGrid.Splits(0).DisplayColumns(i).Locked = False
        Next
        Application.DoEvents()
        TDBGrid.Focus()
    End Sub

    Private Sub btn行移動_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn行移動.Click
        ' SaveMode is set before the question is asked, so answering No still leaves the list
        ' marked as changed. The form is disabled while frmKosyuItiran3 is open.
        If KosyuItiran_RowCheck2() = True Then
            Exit Sub
        End If
        SaveMode = True
        If MsgBoxResult.Yes = MsgBox("行の移動を行いますか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) Then
            Me.Enabled = False
            frmKosyuItiran3.Show()
        End If
        TDBGrid.Focus()
    End Sub
    Private Sub btn行削除_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn行削除.Click
        Dim intCount As Integer

        Dim pos As Integer
        pos = TDBGrid.Row
        ' Only rows numbered 500 or above can be deleted. For other rows, the button does nothing.
        ' After removal, 順番 is renumbered to close the gap.
        If IsDBNull(TDBGrid(pos, "工種番号")) = False AndAlso TDBGrid(pos, "工種番号").ToString <> "" AndAlso CInt(TDBGrid(pos, "工種番号")) >= 500 Then
            If MsgBoxResult.Yes = MsgBox("カーソル位置の行を削除(クリア)します。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) Then
                TDBGrid.Rows.RemoveAt(pos)
                For intCount = 0 To TDBGrid.RowCount - 1
                    TDBGrid(intCount, "順番") = intCount + 1
                Next
                SaveMode = True
            End If
            TDBGrid.Focus()
        End If
    End Sub

    Private Sub btn印刷_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn印刷.Click
        ' Printing first requires the current row to pass the required-field check. If there are
        ' unsaved edits, the user must also agree to print anyway.
        If KosyuItiran_RowCheck2() = True Then
            Exit Sub
        End If
        If SaveMode Then
            If MessageBox.Show("変更が保存されていません。" & Chr(13) & Chr(10) & "印刷を実行しますか？", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> System.Windows.Forms.DialogResult.Yes Then
                TDBGrid.Focus()
                Exit Sub
            End If
        End If

        ' frmPrint is shown modally with this PrintID and is disposed once it closes.
        With frmPrint
            .PrintID = "登録工種名一覧"
            .ShowDialog()
            .Dispose()
        End With

        Me.Focus()
        TDBGrid.Focus()
    End Sub

    Private Sub btn終了_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn終了.Click
        Dim cn As New OleDbConnection
        Dim cm As New OleDbCommand
        Dim str_Sql As String

        ' Saving writes the grid into the emptied dat_Kosyu_Tmp, replaces the contents of
        ' mst_Kosyu with that table, then hands dat_Kosyu_Tmp to TableDefs_Del2.
        If KosyuItiran_RowCheck2() = True Then
            Exit Sub
        End If

        If MsgBoxResult.Yes = MsgBox("登録工種名一覧を（更新）保存し終了します。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' The temp table is emptied first so that the grid rows become its only contents.
            Call loDeleteTable("dat_Kosyu_Tmp")

            cn = New OleDbConnection(makeConnDBStr(DBSysVer, GPath))
            cn.Open()
            cm = cn.CreateCommand

            For ic_i As Integer = 0 To TDBGrid.RowCount - 1

                If TDBGrid(0, 0).ToString = "" Then
                    Exit For
                End If

                ' OleDb binds ? placeholders by position and ignores the parameter names. The
                ' AddWithValue calls must therefore follow the column list: the ID, grid columns 1
                ' to 18, the sequence number, the flag and column 21.
                str_Sql = "INSERT INTO dat_Kosyu_Tmp" _
                & " ( intKosyuID, strCyoshoBunrui, strSCode, strKosyuName, strKosyuShort1, strKosyuShort2, strKosyuShort3, strTanni, strSeido, strS1, strS2, strS3, strS4, strS5, strS6, strS7, strS8, strS9, strS10, intSeqNo, blnHenshinFlg, strSekisanBunrui ) VALUES(" _
                & " ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?);"

                cm.CommandText = str_Sql
                cm.Parameters.Clear()
                ' CInt requires the 工種番号 cell to hold a number.
                cm.Parameters.AddWithValue("@intKosyuID", CInt(TDBGrid(ic_i, 0)))
                For ic_j As Integer = 1 To 18
                    ' The "" & prefix stores DBNull cells as empty strings.
                    cm.Parameters.AddWithValue("@col" & ic_j, "" & TDBGrid(ic_i, ic_j))
                Next
                ' intSeqNo is taken from the loop position rather than from grid column 19, so the
                ' saved order is the display order.
                cm.Parameters.AddWithValue("@intSeqNo", ic_i + 1)
                cm.Parameters.AddWithValue("@blnHenshinFlg", CBool(TDBGrid(ic_i, 20)))
                cm.Parameters.AddWithValue("@strSekisanBunrui", "" & TDBGrid(ic_i, 21))
                cm.ExecuteNonQuery()
            Next

            cn.Close()
            cn.Dispose()

            ' mst_Kosyu is emptied and refilled from the temp table only after every grid row has
            ' been written there.
            Call loDeleteTable("mst_Kosyu")
            Call loRowInsert("dat_Kosyu_Tmp", "mst_Kosyu")

            Call TableDefs_Del2("dat_Kosyu_Tmp")

            ' FormCloseMode is set to 1 so that FormClosing lets this close proceed instead of
            ' redirecting it to cancel.
            FormCloseMode = 1
            Me.Close()
            FormCloseMode = 0

            'frmMainMenu直接起動
            frmMainmenu.Show()
        End If
    End Sub

    Private Sub btnキャンセル_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnキャンセル.Click
        ' Confirmation is asked only when edits are pending. Cancelling leaves mst_Kosyu untouched
        ' and hands dat_Kosyu_Tmp to TableDefs_Del2.
        If SaveMode Then
            If MsgBoxResult.No = MsgBox("登録工種名一覧の変更をキャンセルします。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) Then
                TDBGrid.Focus()
                Exit Sub
            End If
        End If
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Call TableDefs_Del2("dat_Kosyu_Tmp")

        FormCloseMode = 1
        Me.Close()
        FormCloseMode = 0

        'frmMainMenu直接起動
        frmMainmenu.Show()
    End Sub
    Private Sub TDBGrid_AfterUpdate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TDBGrid.AfterUpdate
        ' Every committed grid update marks the list as changed.
        SaveMode = True
    End Sub

#Region "行チェック"
    ''' <summary>
    ''' Returns True, after showing a message and moving the cursor to the first empty column, when
    ''' the current row lacks one of the required columns 3, 4, 7 or 8. It returns False while an
    ''' add-new row is pending or when Row is past the last row. Callers stop their action when it
    ''' returns True.
    ''' </summary>
    Function KosyuItiran_RowCheck2() As Object
        If TDBGrid.AddNewMode <> C1.Win.C1TrueDBGrid.AddNewModeEnum.NoAddNew Then
            KosyuItiran_RowCheck2 = False
            Exit Function
        End If

        If TDBGrid.Row > TDBGrid.RowCount - 1 Then
            KosyuItiran_RowCheck2 = False
            Exit Function
        End If

        Dim i2 As Short
        Dim InputCHECK(3) As Short
        InputCHECK(0) = 3
        InputCHECK(1) = 4
        InputCHECK(2) = 7
        InputCHECK(3) = 8

        ' The loop stops at the first empty required column, so i2 ends at 4 only when all four
        ' are filled. For example, if column 7 is empty, i2 is 2 and the cursor is sent to column
        ' 7.
        For i2 = 0 To 3
            If IsDBNull(TDBGrid(TDBGrid.Row, InputCHECK(i2))) = True OrElse TDBGrid(TDBGrid.Row, InputCHECK(i2)) = "" Then
                Exit For
            End If
        Next i2

        If i2 <> 4 Then
            MsgBox("工種名称，表示用上段略称，単位，精度　は必須入力になっています。確認してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            TDBGrid.Bookmark = TDBGrid.Row
            TDBGrid.Col = InputCHECK(i2)
            TDBGrid.Focus()
            KosyuItiran_RowCheck2 = True
            Exit Function
        End If

        KosyuItiran_RowCheck2 = False

    End Function
#End Region
    ''' <summary>
    ''' Finds the smallest 工種番号 of 500 or more that is not used in the grid. After each hit, i is
    ''' set to -1, so Next restarts the scan at row 0. For example, with rows 500, 502, 501: 500
    ''' matches row 0 giving 501, the rescan finds 501 on row 2 giving 502, the next rescan finds
    ''' 502 on row 1 giving 503, and a final full pass finds no match.
    ''' </summary>
    Private Sub loSaiban(ByRef wkSaiban As Integer)
        Dim i As Integer

        i = 0
        wkSaiban = 500
        For i = 0 To TDBGrid.RowCount - 1
            If wkSaiban = CInt(TDBGrid(i, "工種番号")) Then
                wkSaiban = wkSaiban + 1
                '先頭行から再チェック
                i = -1
            End If
        Next
    End Sub

    ''' <summary>
    ''' This handler keeps the cursor in columns 2 to 8, checks required fields on the row just
    ''' left, and locks or unlocks columns for the new row.
    ''' </summary>
    Private Sub TDBGrid_RowColChange(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles TDBGrid.RowColChange
        If TDBGrid.RowCount - 1 < 0 Then
            Exit Sub
        End If

        ' The empty Then branch means any column outside 2 to 8 sends the cursor back to LastCol.
        If (TDBGrid.Col >= 2) And (TDBGrid.Col <= 8) Then
        Else
            TDBGrid.Col = eventArgs.LastCol
        End If

        '移動先の行に工種番号がなければ全列をロックする
        If IsDBNull(TDBGrid(TDBGrid.Row, "工種番号")) = True OrElse TDBGrid(TDBGrid.Row, "工種番号").ToString = "" Then
            ' A row with no 工種番号 has every column locked.
            For j As Integer = 0 To 21
                TDBGrid.Splits(0).DisplayColumns(j).Locked = True
            Next
        End If

        '入力チェック
        Dim i As Integer
        Dim InputCHECK() As Integer
        '項目チェック
        If (IsDBNull(TDBGrid(eventArgs.LastRow, "工種番号")) = False) Then
            If (CStr(TDBGrid(eventArgs.LastRow, "工種番号")) <> "") Then
                If (CInt(TDBGrid(eventArgs.LastRow, "工種番号")) >= 500) Then
                    ' The required-field check applies only when leaving a row numbered 500 or
                    ' above, and only when the row really changed.
                    ReDim InputCHECK(3)
                    InputCHECK(0) = 3
                    InputCHECK(1) = 4
                    InputCHECK(2) = 7
                    InputCHECK(3) = 8
                    '行を抜ける時、入力必須のものが空かチェック
                    If TDBGrid.Row <> eventArgs.LastRow Then
                        For i = 0 To 3
                            If ("" & TDBGrid(eventArgs.LastRow, InputCHECK(i))) = "" Then
                                MsgBox("工種名称，表示用上段略称，単位，精度　は必須入力になっています。確認してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                ' On the first empty required column, the cursor returns to the
                                ' row that was just left.
                                TDBGrid.Row = eventArgs.LastRow
                                Exit For
                            End If
                        Next i
                    End If
                End If
            End If
        End If

        If (IsDBNull(TDBGrid(TDBGrid.Row, "工種番号")) = False) Then
            If (CStr(TDBGrid(TDBGrid.Row, "工種番号")) <> "") Then
                ' In a row numbered 500 or above, columns 2 to 8 are editable and the current cell
                ' is raised. Every other row falls through to full locking with a whole-row
                ' highlight, which makes rows below 500 read-only.
                If (CInt(TDBGrid(TDBGrid.Row, "工種番号")) >= 500) Then
                    For j As Integer = 2 To 8
                        TDBGrid.Splits(0).DisplayColumns(j).Locked = False
                    Next
                    TDBGrid.Splits(0).MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRowRaiseCell
                    Exit Sub
                End If
            End If
        End If

        '基準行じゃない場合
        For j As Integer = 0 To 21
            TDBGrid.Splits(0).DisplayColumns(j).Locked = True
        Next
        TDBGrid.Splits(0).MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
    End Sub

    ''' <summary>
    ''' Edits are checked only when the row has a 工種番号 and the cell is not empty. LenB of the text
    ''' may not exceed the per-column limit: 5 for column 2, 50 for 3, 8 for 4 to 6, 6 for 7 and 1
    ''' for 8. Column 8 must also be numeric with Val between 1 and 2; for example, "3" passes the
    ''' length and numeric checks but fails the range check. Each failure sets Cancel so the edit is
    ''' not accepted.
    ''' </summary>
    Private Sub TDBGrid_BeforeColUpdate(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles TDBGrid.BeforeColUpdate
        Dim lngKETA As Integer = 0
        If IsDBNull(TDBGrid.Columns("工種番号").Text) = False Then
            If TDBGrid.Columns("工種番号").Text <> "" Then
                If IsDBNull(TDBGrid.Columns(eventArgs.ColIndex).Text) = False AndAlso TDBGrid.Columns(eventArgs.ColIndex).Text <> "" Then
                    Select Case eventArgs.ColIndex
                        Case 2
                            lngKETA = 5 '施工単価コード
                        Case 3
                            lngKETA = 50
                        Case 4, 5, 6
                            lngKETA = 8
                        Case 7
                            lngKETA = 6
                        Case 8
                            lngKETA = 1
                    End Select
                    If lngKETA > 0 Then
                        If LenB(TDBGrid.Columns(eventArgs.ColIndex).Text) > lngKETA Then
                            MessageBox.Show("入力データに誤りがあります。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            eventArgs.Cancel = True
                            Exit Sub
                        End If
                    End If

                    If eventArgs.ColIndex = 8 Then

                        If isInputNumeric(TDBGrid.Columns(eventArgs.ColIndex).Text) = False Then
                            MessageBox.Show("入力データに誤りがあります。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            eventArgs.Cancel = True
                            Exit Sub
                        End If
                        If Val(TDBGrid.Columns(eventArgs.ColIndex).Text) < 1 Or Val(TDBGrid.Columns(eventArgs.ColIndex).Text) > 2 Then
                            MessageBox.Show("入力データが不正です。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            eventArgs.Cancel = True
                            Exit Sub
                        End If

                    End If

                End If
            End If
        End If

    End Sub

    Private Sub TDBGrid_FetchCellTips(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1TrueDBGrid.FetchCellTipsEventArgs) Handles TDBGrid.FetchCellTips
        ' Cell tips are blanked for column 1 and for every column from 9 onward.
        If eventArgs.ColIndex = 1 Or eventArgs.ColIndex >= 9 Then
            eventArgs.CellTip = ""
        End If
    End Sub
End Class
