' Maintains the municipality master table mst_City through a scratch copy, mst_City_Tmp, and an
' in-memory DataTable, loDT. Load copies mst_City into mst_City_Tmp, reads the rows of every kind
' listed in the combo box into loDT, and shows only the selected kind in the grid. Switching kinds
' writes the grid back into loDT under the previous kind before redrawing. The exit button merges
' the grid once more, rewrites mst_City_Tmp from loDT and then replaces the rows of mst_City with
' it, while cancel writes nothing to mst_City. Closing is routed through the cancel button unless
' FormCloseMode has been set to 1.
Imports System.Data.OleDb

Friend Class frmJititaiItiran

    ''' <summary>
    ''' 0 makes FormClosing cancel the close and run the cancel button instead; the exit and cancel
    ''' handlers set it to 1 around their own Me.Close call and then reset it.
    ''' </summary>
    Private FormCloseMode As Integer = 0

    'データソース用
    Private loDT As New System.Data.DataTable

    'check
    Private SaveMode As Boolean

    Private loJititaiNo As String

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.MdiParent = My.Forms.frmMother
        My.Forms.frmMother.Show()
    End Sub

    Private Sub frmJititaiItiran_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' An ordinary close request is turned into a cancel-button click, which asks about unsaved
        ' changes and then closes with FormCloseMode set to 1. The form is made visible first so
        ' the prompt has a visible owner.
        If FormCloseMode = 0 And isAbort = False Then
            If Me.Visible = False Then
                Me.Visible = True
            End If
            btnキャンセル.PerformClick()

            e.Cancel = True
            Exit Sub
        End If

        ' Reached only when the close is allowed to go ahead.
        WindowChenge(Me)

    End Sub

    Private Sub frmJititaiItiran_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim objConnect As New OleDbConnection
        Dim objCommand As New OleDbCommand
        ' The grid is filled by hand through Rows.Add in loDispGrid, so binding is suspended while
        ' the rows are loaded and resumed afterwards.
        TDBGrid.SetDataBinding()
        TDBGrid.SuspendBinding()

        'mst_City退避
        objConnect = New OleDbConnection(makeConnDBStr(DBSysVer, GPath))
        objConnect.Open()
        objConnect.CreateCommand()

        Dim wkDT As System.Data.DataTable
        Dim intcnt As Integer

        ' The schema table lists the user tables and is used only to check whether mst_City_Tmp
        ' already exists.
        wkDT = objConnect.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})

        objConnect.Close()
        objConnect.Dispose()

        For intcnt = 0 To wkDT.Rows.Count - 1

            ' When the loop finishes without Exit For, intcnt ends at Rows.Count, so the test
            ' below can tell whether the table was found. With no tables at all the loop body
            ' never runs and intcnt is 0, which also counts as not found.
            If wkDT.Rows(intcnt)("TABLE_NAME") = "mst_City_Tmp" Then


                loDeleteTable("mst_City_Tmp")
                Exit For

            End If

        Next intcnt

        ' Not found: SELECT INTO creates mst_City_Tmp as a copy. Found: its rows were just
        ' deleted, so appending the rows of mst_City makes it a fresh copy either way.
        If wkDT.Rows.Count = intcnt Then

            loTableInsert("mst_City", "mst_City_Tmp")

        Else

            loRowInsert("mst_City", "mst_City_Tmp")

        End If

        gb_MakeComboBox(cbo自治体種別, Con_Enum_ComboBox_Identifier.自治体種別)
        ' Tag holds the kind number whose rows are in the grid. The combo change handler relies on
        ' it to know which kind to write back, and it starts at 1 to match the item chosen here.
        gb_SetComboItem(cbo自治体種別, 1)
        cbo自治体種別.Tag = 1
        ' loDispGrid filters by the combo's SelectedItem, so the combo must be set and loDT filled
        ' before it runs.
        loExtraction()
        loDispGrid()
        TDBGrid.ResumeBinding()
        tdbgSetCommonProperty_referenceGrid(TDBGrid, 0)

        ' These settings are the same read-only mode that chk追加修正 restores when it is unchecked.
        TDBGrid.AllowSort = False
        TDBGrid.Splits(0).Locked = True
        SaveMode = False
        TDBGrid.AllowAddNew = False
        TDBGrid.Splits(0).DisplayColumns("区分").Visible = False
        TDBGrid.Splits(0).DisplayColumns("更新日付").Visible = False
        TDBGrid.AllowAddNew = False
        TDBGrid.AllowUpdate = False
        TDBGrid.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        TDBGrid.Splits(0).Locked = True
        btn印刷.Enabled = True
        TDBGrid.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveNone
        TDBGrid.WrapCellPointer = False

        '位置指定
        WindowPOsi(Me)


    End Sub

    Private Sub loDeleteTable(ByVal wkTblNM As String)

        Dim objConnect As New OleDbConnection
        Dim objCommand As New OleDbCommand

        objConnect = New OleDbConnection(makeConnDBStr(DBSysVer, GPath))
        objConnect.Open()
        objCommand = objConnect.CreateCommand()

        ' Deletes every row but keeps the table. The table name is joined into the SQL text, so
        ' only the fixed names used in this form are passed in.
        Dim SQL_Str As String = "DELETE FROM " & wkTblNM & ";"

        objCommand.CommandText = SQL_Str
        objCommand.ExecuteNonQuery()

        objConnect.Close()
        objConnect.Dispose()

    End Sub

    Private Sub loTableInsert(ByVal wkTblNM As String, ByVal wkTblNM_IN As String)

        Dim objConnect As New OleDbConnection
        Dim objCommand As New OleDbCommand

        objConnect = New OleDbConnection(makeConnDBStr(DBSysVer, GPath))
        objConnect.Open()
        objCommand = objConnect.CreateCommand()

        ' SELECT ... INTO creates wkTblNM_IN. It is used only when that table does not exist yet.
        Dim SQL_Str As String = "SELECT " & wkTblNM & ".* INTO " & wkTblNM_IN _
                                & " FROM " & wkTblNM & ";"

        objCommand.CommandText = SQL_Str
        objCommand.ExecuteNonQuery()

        objConnect.Close()
        objConnect.Dispose()

    End Sub

    Private Sub loRowInsert(ByVal wkTblNM As String, ByVal wkTblNM_IN As String)

        Dim objConnect As New OleDbConnection
        Dim objCommand As New OleDbCommand

        objConnect = New OleDbConnection(makeConnDBStr(DBSysVer, GPath))
        objConnect.Open()
        objCommand = objConnect.CreateCommand()

        ' Appends to an existing table, so the caller empties wkTblNM_IN first to avoid duplicate
        ' rows.
        Dim SQL_Str As String = "INSERT INTO " & wkTblNM_IN _
                    & " SELECT DISTINCTROW " & wkTblNM & ".* FROM " & wkTblNM & ";"

        objCommand.CommandText = SQL_Str
        objCommand.ExecuteNonQuery()

        objConnect.Close()
        objConnect.Dispose()

    End Sub

    Private Sub loExtraction()

        Dim objConnect As New OleDbConnection
        Dim objCommand As New OleDbCommand
        Dim objAdapter As New OleDbDataAdapter
        Dim wkSelect As String
        Dim wkDT As New System.Data.DataTable
        Dim objDAdapter As OleDbDataAdapter
        objConnect = New OleDbConnection(makeConnDBStr(DBSysVer, GPath))
        objConnect.Open()
        objCommand = objConnect.CreateCommand()
        wkDT.Clear()

        ' One query per combo item. Fill appends to wkDT, so the rows end up grouped by kind in
        ' combo order and sorted by intCityID within each kind. Rows whose bytCityKubun matches no
        ' combo item are never loaded.
        For i = 0 To cbo自治体種別.Items.Count - 1
            wkSelect = "SELECT mst_City_Tmp.* From mst_City_Tmp Where (((mst_City_Tmp.bytCityKubun) = " & CType(cbo自治体種別.Items(i), gb_ComboItem).Number & ")) ORDER BY mst_City_Tmp.intCityID;"
            objCommand.CommandText = wkSelect
            objDAdapter = New OleDbDataAdapter(objCommand)
            objDAdapter.Fill(wkDT)
            objDAdapter.Dispose()
            wkDT.Merge(wkDT)
        Next

        objConnect.Close()
        objConnect.Dispose()

        ' Reads go to mst_City_Tmp rather than mst_City, so everything shown comes from the
        ' scratch copy made on load.
        loDT = wkDT.Copy
    End Sub

    Private Sub loDispGrid()

        ' The grid index is kept separate from the loDT index. For example, with loDT kinds 1, 2,
        ' 1 and kind 1 selected, loDT rows 0 and 2 become grid rows 0 and 1.
        Dim SetRow As Integer = 0

        TDBGrid.Rows.Clear()

        For i = 0 To loDT.Rows.Count - 1
            If loDT.Rows(i)("bytCityKubun") = CType(cbo自治体種別.SelectedItem, gb_ComboItem).Number Then
                TDBGrid.Rows.Add()

                TDBGrid(SetRow, "区分") = loDT.Rows(i)("bytCityKubun")
                TDBGrid(SetRow, "自治体番号") = loDT.Rows(i)("intCityID")
                TDBGrid(SetRow, "自治体名") = loDT.Rows(i)("strCityName")
                TDBGrid(SetRow, "電話番号") = loDT.Rows(i)("strTel")
                TDBGrid(SetRow, "郵便番号") = loDT.Rows(i)("strYubin")
                TDBGrid(SetRow, "所在地") = loDT.Rows(i)("strAddr")
                TDBGrid(SetRow, "更新日付") = loDT.Rows(i)("dtmSelected")
                SetRow = SetRow + 1
            End If
        Next

    End Sub

    Private Sub cbo自治体種別_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo自治体種別.SelectionChangeCommitted

        Dim i As Integer

        ' If columns 1 to 5 of the current row are all blank, the loop ends with i = 6 and the row
        ' counts as empty. Otherwise columns 1 and 2 must both be filled.
        For i = 1 To 5
            If isInputDbNullOrEmpty(TDBGrid.Columns(i).Text) = False Then Exit For
        Next

        If i <> 6 Then

            For i = 1 To 2
                If isInputDbNullOrEmpty(TDBGrid.Columns(i).Text) = True Then
                    MessageBox.Show("自治体番号，自治体名は必須入力になっています。確認してください。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Puts the combo back to the kind still in the grid. This assumes the item at
                    ' index n has kind number n+1, the same mapping the Tag-based code uses.
                    cbo自治体種別.SelectedIndex = CType(cbo自治体種別.Tag, Integer) - 1
                    TDBGrid.Focus()
                    Exit Sub
                End If
            Next

        End If

        If IsNothing(loDT) = False Then

            ' Tag still holds the previous kind at this point, so the grid rows are stored under
            ' the kind they were entered for. Tag is only updated after the redraw.
            loDataMerge(CType(cbo自治体種別.Tag, Byte))

            loDispGrid()

        End If

        cbo自治体種別.Tag = CType(cbo自治体種別.SelectedItem, gb_ComboItem).Number
        TDBGrid.Col = 1
        TDBGrid.Focus()

    End Sub

    Private Sub loDataMerge(ByVal wk自治体種別 As Byte)

        ' The upper bound is evaluated once, so after each RemoveAt the index is stepped back and
        ' the loop leaves as soon as i is the last index. For example, with kinds [1, 2, 1] and
        ' kind 1: row 0 is removed (i becomes -1), row 0 with kind 2 is kept, row 1 is removed (i
        ' becomes 0 = Count-1) and the loop exits. An emptied table also exits, because i = -1 =
        ' Count-1.
        For i = 0 To loDT.Rows.Count - 1
            If wk自治体種別 = (CType(loDT.Rows(i)("bytCityKubun"), Byte)) Then
                loDT.Rows.RemoveAt(i)
                i = i - 1
            End If
            If loDT.Rows.Count - 1 = i Then Exit For
        Next

        ' Rebuilds this kind entirely from the grid; rows with a blank 自治体番号 are dropped.
        ' dtmSelected is copied only when the grid holds a value, so otherwise it stays null in
        ' loDT.
        For i = 0 To TDBGrid.Rows.Count - 1
            If IsDBNull(TDBGrid.Item(i, "自治体番号")) = False Then
                If TDBGrid.Item(i, "自治体番号").ToString <> "" Then
                    loDT.Rows.Add()

                    loDT.Rows(loDT.Rows.Count - 1)("bytCityKubun") = wk自治体種別
                    loDT.Rows(loDT.Rows.Count - 1)("intCityID") = TDBGrid.Item(i, "自治体番号")
                    loDT.Rows(loDT.Rows.Count - 1)("strCityName") = TDBGrid.Item(i, "自治体名").ToString
                    loDT.Rows(loDT.Rows.Count - 1)("strTel") = TDBGrid.Item(i, "電話番号").ToString
                    loDT.Rows(loDT.Rows.Count - 1)("strYubin") = TDBGrid.Item(i, "郵便番号").ToString
                    loDT.Rows(loDT.Rows.Count - 1)("strAddr") = TDBGrid.Item(i, "所在地").ToString

                    If IsDBNull(TDBGrid.Item(i, "更新日付")) = False Then

                        loDT.Rows(loDT.Rows.Count - 1)("dtmSelected") = TDBGrid.Item(i, "更新日付")

                    End If
                End If
            End If
        Next


    End Sub

    Private Sub btn行削除_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn行削除.Click

        Dim intRowNum As Integer
        intRowNum = TDBGrid.Row

        ' Column 1 holds 自治体番号. A row without it is treated as empty and is not deleted.
        If isInputDbNullOrEmpty(TDBGrid(intRowNum, 1)) = True Then

            TDBGrid.Focus()
            Exit Sub

        Else

            If MsgBoxResult.Yes = MsgBox("カーソル位置の行を削除(クリア)します。よろしいですか？" _
                                        , MsgBoxStyle.Question Or MsgBoxStyle.YesNo _
                                        , My.Application.Info.Title) Then

                Dim Kubun As Byte
                Dim ID As Integer

                Kubun = CType(cbo自治体種別.SelectedItem, gb_ComboItem).Number
                ID = TDBGrid.Item(intRowNum, "自治体番号")

                ' Removes at most one matching loDT row. A grid row entered since the last merge
                ' has no loDT match and is removed only from the grid; the next loDataMerge
                ' rebuilds this kind from the grid anyway.
                For i = 0 To loDT.Rows.Count - 1

                    If (CType(loDT.Rows(i)("bytCityKubun"), Byte) = Kubun And _
                        CType(loDT.Rows(i)("intCityID"), Integer) = ID) Then

                        loDT.Rows.RemoveAt(i)

                        Exit For

                    End If

                Next

                TDBGrid.Rows.RemoveAt(intRowNum)
                SaveMode = True

            End If

        End If

        TDBGrid.Focus()

    End Sub

    Private Sub chk追加修正_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk追加修正.CheckedChanged

        ' Edit mode unlocks the grid, allows new rows, moves Enter to the right with wrap, and
        ' disables printing. The cursor goes to the last row, column 1, ready for input.
        If chk追加修正.Checked = True Then

            TDBGrid.AllowAddNew = True
            TDBGrid.AllowUpdate = True
            TDBGrid.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRowRaiseCell
            TDBGrid.Splits(0).Locked = False
            btn印刷.Enabled = False
            TDBGrid.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveRight
            TDBGrid.WrapCellPointer = True

            TDBGrid.MoveLast()
            TDBGrid.Col = 1

        Else

            TDBGrid.AllowAddNew = False
            TDBGrid.AllowUpdate = False
            TDBGrid.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
            TDBGrid.Splits(0).Locked = True
            btn印刷.Enabled = True
            TDBGrid.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveNone
            TDBGrid.WrapCellPointer = False

        End If

        TDBGrid.Focus()

    End Sub

    Private Sub btn印刷_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn印刷.Click

        If (SaveMode = True) Then

            If MessageBox.Show("変更が保存されていません。" & vbCrLf & _
                                    "印刷を実行しますか？", My.Application.Info.Title, _
                                                MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                                MessageBoxDefaultButton.Button1) _
                                                                          <> System.Windows.Forms.DialogResult.Yes Then
                TDBGrid.Focus()
                Exit Sub
            End If

        End If

        ' Printing does not save anything; it only warns when SaveMode shows unsaved edits.
        With frmPrint
            .PrintID = "登録自治体名一覧"
            .ShowDialog()
            .Dispose()
        End With
        Me.Focus()
        TDBGrid.Focus()
    End Sub

    Private Sub btn終了_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn終了.Click

        Dim i As Integer

        ' Applies the same empty-row and required-column rule as the combo change handler to the
        ' current row before anything is written.
        For i = 1 To 5
            If isInputDbNullOrEmpty(TDBGrid.Columns(i).Text) = False Then Exit For
        Next

        If i <> 6 Then

            For i = 1 To 2
                If isInputDbNullOrEmpty(TDBGrid.Columns(i).Text) = True Then
                    MessageBox.Show("自治体番号，自治体名は必須入力になっています。確認してください。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    TDBGrid.Focus()
                    Exit Sub
                End If
            Next

        End If

        Select Case MsgBox("登録自治体名一覧を（更新）保存し終了します。よろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Application.Info.Title)

            Case MsgBoxResult.Yes

                Dim objConnect As New OleDbConnection
                Dim objCommand As New OleDbCommand

                Cursor.Current = Cursors.WaitCursor

                objConnect = New OleDbConnection(makeConnDBStr(DBSysVer, GPath))
                objConnect.Open()
                objCommand = objConnect.CreateCommand()

                Dim SQL_Str As String
                Dim wkDT As System.Data.DataTable
                Dim intcnt As Integer

                ' The table list is taken once and used below to check for both mst_City_Tmp and
                ' mst_City.
                wkDT = objConnect.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})

                For intcnt = 0 To wkDT.Rows.Count - 1

                    If wkDT.Rows(intcnt)("TABLE_NAME") = "mst_City_Tmp" Then

                        loDeleteTable("mst_City_Tmp")
                        Exit For

                    End If

                Next intcnt

                ' Merges the grid into loDT under the selected kind, so loDT holds every kind
                ' before it is written out.
                loDataMerge(CType(cbo自治体種別.SelectedItem, gb_ComboItem).Number)

                For i = 0 To loDT.Rows.Count - 1

                    ' When dtmSelected is null, the column is left out of the INSERT, and the
                    ' table decides its value.
                    If IsDBNull(loDT.Rows(i)("dtmSelected")) Then

                        SQL_Str = "INSERT INTO mst_City_Tmp ( " & _
                                              "bytCityKubun, " & _
                                              "intCityID, " & _
                                              "strCityName, " & _
                                              "strTel, " & _
                                              "strYubin, " & _
                                              "strAddr) VALUES (?, ?, ?, ?, ?, ?);"

                    Else

                        SQL_Str = "INSERT INTO mst_City_Tmp ( " & _
                                              "bytCityKubun, " & _
                                              "intCityID, " & _
                                              "strCityName, " & _
                                              "strTel, " & _
                                              "strYubin, " & _
                                              "strAddr, " & _
                                              "dtmSelected ) VALUES (?, ?, ?, ?, ?, ?, ?);"

                    End If

                    objCommand.CommandText = SQL_Str
                    ' OleDb parameters bind by position, so the order of the AddWithValue calls
                    ' must match the column list in SQL_Str. The date is added last, and only when
                    ' the seven-column statement is used.
                    objCommand.Parameters.Clear()
                    objCommand.Parameters.AddWithValue("?", CType(loDT.Rows(i)("bytCityKubun"), Byte))
                    objCommand.Parameters.AddWithValue("?", CType(loDT.Rows(i)("intCityID"), Integer))
                    objCommand.Parameters.AddWithValue("?", loDT.Rows(i)("strCityName").ToString)
                    objCommand.Parameters.AddWithValue("?", loDT.Rows(i)("strTel").ToString)
                    objCommand.Parameters.AddWithValue("?", loDT.Rows(i)("strYubin").ToString)
                    objCommand.Parameters.AddWithValue("?", loDT.Rows(i)("strAddr").ToString)
                    If IsDBNull(loDT.Rows(i)("dtmSelected")) = False Then
                        objCommand.Parameters.Add("?", OleDbType.Date).Value = CType(loDT.Rows(i)("dtmSelected"), Date)
                    End If
                    objCommand.ExecuteNonQuery()

                Next

                ' mst_City is emptied and refilled from mst_City_Tmp only after every row has been
                ' inserted into mst_City_Tmp without error.
                For intcnt = 0 To wkDT.Rows.Count - 1

                    If wkDT.Rows(intcnt)("TABLE_NAME") = "mst_City" Then

                        loDeleteTable("mst_City")
                        Exit For

                    End If

                Next intcnt

                SQL_Str = "INSERT INTO mst_City SELECT DISTINCTROW mst_City_Tmp.* FROM mst_City_Tmp;"

                objCommand.CommandText = SQL_Str
                objCommand.Parameters.Clear()
                objCommand.ExecuteNonQuery()

                objConnect.Close()
                objConnect.Dispose()

                TableDefs_Del2("mst_City_Tmp")
                ' FormCloseMode = 1 lets FormClosing allow this close. It is then reset so later
                ' close requests go through the cancel path again.
                FormCloseMode = 1
                Me.Close()
                FormCloseMode = 0
                frmMainmenu.Show()

        End Select

    End Sub

    Private Sub btnキャンセル_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnキャンセル.Click

        ' Without pending edits the form closes without asking.
        If (SaveMode = True) Then

            If MsgBoxResult.No = MsgBox("登録自治体名一覧の変更をキャンセルします。よろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Application.Info.Title) Then
                TDBGrid.Focus()
                Exit Sub
            End If

        End If

        Cursor.Current = Cursors.WaitCursor

        ' Only the scratch table is touched; mst_City keeps the rows it had when the form was
        ' loaded.
        TableDefs_Del2("mst_City_Tmp")
        FormCloseMode = 1
        Me.Close()
        FormCloseMode = 0
        frmMainmenu.Show()

    End Sub

    Private Sub TDBGrid_AfterUpdate(ByVal sender As Object, ByVal e As System.EventArgs) Handles TDBGrid.AfterUpdate

        SaveMode = True

    End Sub

    Private Sub TDBGrid_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles TDBGrid.BeforeColUpdate

        Dim intanswer As Integer = 0

        Select Case e.ColIndex

            Case 1
                ' Byte-length limits for columns 1 to 5, checked through LenB; for example, a
                ' 自治体番号 of "1234" gives 4 > 3 and is rejected. Other columns are not
                ' length-checked.
                intanswer = 3
            Case 2
                intanswer = 20
            Case 3
                intanswer = 12
            Case 4
                intanswer = 8
            Case 5
                intanswer = 60

        End Select

        If intanswer > 0 Then
            If LenB(TDBGrid.Columns(e.ColIndex).Text) > intanswer Then
                MessageBox.Show("入力データに誤りがあります。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                e.Cancel = True

                Exit Sub
            End If

        End If

        Select Case e.ColIndex

            Case 1
                If isInputNumeric(TDBGrid.Columns(e.ColIndex).Text) = False Then
                    MessageBox.Show("入力データに誤りがあります。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    e.Cancel = True

                    Exit Sub
                End If

                ' A 自治体番号 must be unique within the grid. The current row is skipped so
                ' re-entering its own value passes. Only the kind being shown is checked, because
                ' other kinds are not in the grid.
                For i = 0 To TDBGrid.Rows.Count - 1
                    If i <> TDBGrid.Row Then
                        If TDBGrid.Item(i, e.ColIndex) = TDBGrid.Columns(e.ColIndex).Text Then
                            MessageBox.Show("既にこの自治体番号は存在しています。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            e.Cancel = True

                            Exit Sub
                        End If
                    End If
                Next

        End Select

    End Sub

    Private Sub TDBGrid_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles TDBGrid.RowColChange

        Dim i As Integer

        If TDBGrid.RowCount > 0 Then
            ' Runs when the cursor leaves a row. The row just left must be blank or have 自治体番号 and
            ' 自治体名, or the cursor is sent back to its previous cell.
            If TDBGrid.Row <> e.LastRow Then

                For i = 1 To 5
                    If isInputDbNullOrEmpty(TDBGrid.Item(e.LastRow, i)) = False Then Exit For
                Next

                If i <> 6 Then

                    For i = 1 To 2
                        If isInputDbNullOrEmpty(TDBGrid.Item(e.LastRow, i)) = True Then
                            MessageBox.Show("自治体番号，自治体名は必須入力になっています。確認してください。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            TDBGrid.Row = e.LastRow
                            TDBGrid.Col = e.LastCol
                            Exit Sub
                        End If
                    Next

                End If

            End If
        End If

    End Sub

End Class
