' Maintains the route-name master table mst_Rosen through a grid that shows one road type at a
' time. Load prepares the work table mst_Rosen_Tmp, either by emptying and refilling it or by
' creating it as a copy of mst_Rosen. It then reads the mst_Rosen rows for the combo box's road
' types into the form-wide table loDT and shows the selected type's rows. Switching road type or
' saving first folds the grid back into loDT through loDataMerge, with the combo's Tag holding the
' type the grid currently shows. Saving writes loDT into mst_Rosen_Tmp, empties mst_Rosen and
' copies the work table back; cancelling closes without writing mst_Rosen.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb


Friend Class frmRosenItiran
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' 0 means a close request did not come from the save or cancel buttons, so FormClosing routes
    ''' it into the cancel flow; those buttons set it to 1 only around their own Me.Close call.
    ''' </summary>
    Private FormCloseMode As Integer = 0
    ''' <summary>
    ''' Set to True by TDBGrid_AfterUpdate once a grid edit is committed; printing and cancelling
    ''' ask for confirmation while it is True.
    ''' </summary>
    Dim SaveMode As Boolean
    ''' <summary>
    ''' Holds mst_Rosen rows for every loaded road type; the grid shows only the selected type, so
    ''' edits stay in the grid until loDataMerge replaces that type's rows here.
    ''' </summary>
    Dim loDT As DataTable

    Private Sub frmRosenItiran_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim cnC As New OleDbConnection
        Dim cmC As New OleDbCommand
        ' This connection is used only for the schema lookup; loDeleteTable, loTableInsert and
        ' loRowInsert each open their own connection.
        cnC = New OleDbConnection(makeConnDBStr(DBSysVer, GPath))
        cnC.Open()
        cmC = cnC.CreateCommand()

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' mst_Rosen_Tmpが残っているか、cnCをincludeしてprcHanyouを
        ' コールしても取れない。
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim wkTblNM As String

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '項目-11  テーブル存在チェック
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim schemaTable As DataTable
        Dim wkc As Integer
        Dim i As Integer

        ' The restriction array is catalog, schema, table name, table type; filtering on "TABLE"
        ' lists user tables only.
        schemaTable = cnC.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, _
        Nothing, Nothing, "TABLE"})
        '''スキーマ情報のTABLE_NAMEを出力
        With schemaTable

            For i = 0 To schemaTable.Rows.Count - 1

                wkTblNM = "mst_Rosen_Tmp"
                If schemaTable.Rows(i)("TABLE_NAME") = wkTblNM Then

                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    '対象テーブルが存在している場合は、テーブル削除（ﾚｺｰﾄﾞ全削除）
                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    Call loDeleteTable("mst_Rosen_Tmp")
                    Exit For

                End If

            Next
        End With

        ' The loop doubles as a search: Exit For leaves i at the matching index, while a full pass
        ' leaves i equal to Rows.Count. With 5 tables and no match, i ends at 5 and the work table
        ' is created.
        If i = schemaTable.Rows.Count Then

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '対象テーブルがなかった場合は、テーブル作成
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Call loTableInsert("mst_Rosen", "mst_Rosen_Tmp")

        Else
            ' The existing work table was just emptied, so it is refilled from mst_Rosen; on
            ' either branch mst_Rosen_Tmp starts as a copy of mst_Rosen.
            Call loRowInsert("mst_Rosen", "mst_Rosen_Tmp")

        End If
        cnC.Close()
        cnC.Dispose()

        ''''''''''''''''''''''''''''''''''''''''
        '道路種別
        ''''''''''''''''''''''''''''''''''''''''
        Call sdmCommon3.gb_MakeComboBox(cbo道路種別, sdmCommon3.Con_Enum_ComboBox_Identifier.道路種別_MSTDOURO)

        '標準（一般）でセット
        Call sdmCommon3.gb_SetComboItem(Me.cbo道路種別, 1)
        'Tagにセット
        Me.cbo道路種別.Tag = 1

        ' loExtraction iterates the combo's items, so the combo must be filled first; loDispGrid
        ' then depends on the type-1 selection and on loDT being set.
        Call loExtraction()
        Me.TDBGrid.SetDataBinding()

        Me.TDBGrid.SuspendBinding()
        Call loDispGrid()
        Me.TDBGrid.ResumeBinding()

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'TDBGridの設定
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim TDBG1 As C1.Win.C1TrueDBGrid.C1TrueDBGrid = Me.TDBGrid
        ' The shared grid setup runs first, so the settings below override anything it sets.
        tdbgSetCommonProperty_referenceGrid(TDBG1, 0)
        Me.TDBGrid = TDBG1

        Me.TDBGrid.AllowSort = False


        ' The hidden columns still carry values: loDataMerge reads 更新日付 back into loDT as
        ' dtmSelected.
        Me.TDBGrid.Splits(0).DisplayColumns("道路種別").Visible = False
        Me.TDBGrid.Splits(0).DisplayColumns("更新日付").Visible = False

        'Captionの設定
        Me.TDBGrid.Columns(1).Caption = "路線" & Chr(13) & Chr(10) & "番号"

        ' The grid opens read-only with printing enabled; unchecking chk追加修正 restores exactly
        ' these settings.
        Me.TDBGrid.AllowAddNew = False ''''''''''''''''''''''''''''''''''''''''''''''追加
        Me.TDBGrid.AllowUpdate = False ''''''''''''''''''''''''''''''''''''''''''''''変更
        Me.TDBGrid.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        Me.TDBGrid.Splits(0).Locked = True
        Me.btn印刷.Enabled = True


        Me.TDBGrid.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown ''''''''''''''''''移動方向（0:Down)
        Me.TDBGrid.WrapCellPointer = False ''''''''''''''''''''''''''''''''''''''''''''方向キーの挙動（False:セル移動）

        '''''''''''''''''''''''''''''''''''''''''''
        '画面位置設定
        '''''''''''''''''''''''''''''''''''''''''''
        Call WindowPOsi(Me)

    End Sub
    ''' <summary>
    ''' Empties the named table with DELETE FROM, leaving the table and its structure in place. The
    ''' name is concatenated into the SQL, and every caller here passes a fixed table name.
    ''' </summary>
    Private Sub loDeleteTable(ByVal wkTblNM As String)

        ''''''''''''''''''''''''''''''''''''''''''
        'テーブルの中身をクリア
        ''''''''''''''''''''''''''''''''''''''''''
        Dim cnC As New OleDbConnection
        Dim cmC As New OleDbCommand

        cnC = New OleDbConnection(makeConnDBStr(DBSysVer, GPath))
        cnC.Open()
        cmC = cnC.CreateCommand()

        Dim Sqlstr As String
        Sqlstr = "DELETE FROM " & wkTblNM & ";"

        cmC.CommandText = Sqlstr

        ' SQL文を実行する
        cmC.ExecuteNonQuery()
        cnC.Close()
        cnC.Dispose()

    End Sub
    ''' <summary>
    ''' Creates wkTblNM_IN as a new table holding every row of wkTblNM through SELECT ... INTO; Load
    ''' calls it only when the schema showed no mst_Rosen_Tmp.
    ''' </summary>
    Private Sub loTableInsert(ByVal wkTblNM As String, ByVal wkTblNM_IN As String)

        ''''''''''''''''''''''''''''''''''''''''''
        'テーブルの新規作成
        ''''''''''''''''''''''''''''''''''''''''''
        Dim cnC As New OleDbConnection
        Dim cmC As New OleDbCommand

        cnC = New OleDbConnection(makeConnDBStr(DBSysVer, GPath))
        cnC.Open()
        cmC = cnC.CreateCommand()

        Dim Sqlstr As String


        Sqlstr = "SELECT " & wkTblNM & ".*" &
                  " INTO " & wkTblNM_IN &
                  " FROM " & wkTblNM & ";"


        cmC.CommandText = Sqlstr

        ' SQL文を実行する
        cmC.ExecuteNonQuery()
        cnC.Close()
        cnC.Dispose()

    End Sub
    ''' <summary>
    ''' Appends every row of wkTblNM to the existing table wkTblNM_IN, matching columns by position,
    ''' so both tables need the same column layout.
    ''' </summary>
    Private Sub loRowInsert(ByVal wkTblNM As String, ByVal wkTblNM_IN As String)

        ''''''''''''''''''''''''''''''''''''''''''
        'レコードのコピー
        ''''''''''''''''''''''''''''''''''''''''''
        Dim cnC As New OleDbConnection
        Dim cmC As New OleDbCommand

        cnC = New OleDbConnection(makeConnDBStr(DBSysVer, GPath))
        cnC.Open()
        cmC = cnC.CreateCommand()

        Dim Sqlstr As String

        Sqlstr = "INSERT INTO " & wkTblNM_IN &
                  " SELECT DISTINCTROW " & wkTblNM & ".*" &
                  " FROM " & wkTblNM & ";"


        cmC.CommandText = Sqlstr

        ' SQL文を実行する
        cmC.ExecuteNonQuery()
        cnC.Close()
        cnC.Dispose()

    End Sub
    ''' <summary>
    ''' Rebuilds loDT from mst_Rosen with one query per combo item, each filtering on that item's
    ''' Number and sorting by intRosenNo. Example: items numbered 1 and 2 give all type-1 rows in
    ''' route order followed by all type-2 rows. Rows whose bytRoadKubun matches no combo item are
    ''' not loaded.
    ''' </summary>
    Private Sub loExtraction()

        Dim cnC As New OleDbConnection
        Dim cmC As New OleDbCommand
        Dim daC As New OleDbDataAdapter
        Dim Sql As String
        Dim dt As DataTable
        Dim i As Integer

        dt = New DataTable

        cnC = New OleDbConnection(makeConnDBStr(DBSysVer, GPath))
        cnC.Open()
        cmC = cnC.CreateCommand()
        Call dt.Clear()

        For i = 0 To Me.cbo道路種別.Items.Count - 1
            Sql = ""
            Sql = Sql & "SELECT *"
            Sql = Sql & vbCr
            Sql = Sql & "FROM"
            Sql = Sql & "     mst_Rosen"
            Sql = Sql & vbCr
            Sql = Sql & "WHERE"
            ' Number is concatenated into the SQL; the same command object is reused, and only
            ' CommandText changes on each pass.
            Sql = Sql & "     bytRoadKubun = " & CType(Me.cbo道路種別.Items.Item(i), gb_ComboItem).Number
            Sql = Sql & vbCr
            Sql = Sql & "ORDER BY "
            Sql = Sql & "     intRosenNo"

            cmC.CommandText = Sql
            daC = New OleDbDataAdapter(cmC)
            ' Fill appends to dt without clearing it, which is how the per-type results accumulate
            ' in one table.
            Call daC.Fill(dt)
            daC.Dispose()
            Call dt.Merge(dt)
        Next
        cnC.Close()
        cnC.Dispose()

        ' loDT receives a copy, so it does not share rows with dt.
        loDT = dt.Copy()

    End Sub
    ''' <summary>
    ''' A close that is not an abort and did not come through the buttons is cancelled and replaced
    ''' by the cancel button's flow, which asks about unsaved edits first. The buttons raise
    ''' FormCloseMode to 1 before Me.Close so that their own close reaches WindowChenge.
    ''' </summary>
    Private Sub frmRosenItiran_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If (FormCloseMode = 0) _
            AndAlso (Not isAbort) Then

            If Me.Visible = False Then Me.Visible = True
            Me.btnキャンセル.PerformClick()
            e.Cancel = True

        Else

            Call WindowChenge(Me)

        End If

    End Sub
    ''' <summary>
    ''' Before the grid switches to another road type, the current row must be either fully empty or
    ''' have both route number and name; a half-filled row blocks the switch.
    ''' </summary>
    Private Sub cbo道路種別_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cbo道路種別.SelectionChangeCommitted

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '空行チェック
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If (isInputDbNullOrEmpty(Me.TDBGrid.Columns(1).Text) = True And
            isInputDbNullOrEmpty(Me.TDBGrid.Columns(2).Text) = True) Then
            '空行の場合、以降処理なし
        Else
            'データの片方が空白の場合、以降処理なし
            If (isInputDbNullOrEmpty(Me.TDBGrid.Columns(1).Text) = True Or
            isInputDbNullOrEmpty(Me.TDBGrid.Columns(2).Text) = True) Then
                MessageBox.Show("項目に入力がありません。確認してください。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Restores the previous selection from Tag, relying on the item with Number n
                ' sitting at index n - 1: Tag 1 selects index 0.
                Me.cbo道路種別.SelectedIndex = CInt(Me.cbo道路種別.Tag) - 1
                Me.TDBGrid.Focus()
                Exit Sub
            End If
        End If

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '追加されたデータをDataTableにマージさせる
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If IsNothing(loDT) = False Then
            ' Tag still holds the type the grid shows, so the grid is merged under that old type
            ' before loDispGrid redraws for the new selection; Tag changes only after this.
            Call loDataMerge(Me.cbo道路種別.Tag)
            Call loDispGrid()

        End If

        Me.cbo道路種別.Tag = CType(Me.cbo道路種別.SelectedItem, sdmCommon3.gb_ComboItem).Number

        Me.TDBGrid.Col = 1
        Me.TDBGrid.Focus()

    End Sub
    ''' <summary>
    ''' Removes the current grid row and its counterpart in loDT; a row with an empty route number
    ''' is left alone.
    ''' </summary>
    Private Sub btn行削除_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn行削除.Click
        ''''''''''''''''''''''''''''
        '明細を削除する
        ''''''''''''''''''''''''''''
        Dim wkRow As Integer = Me.TDBGrid.Row
        'データの有無
        If isInputDbNullOrEmpty(Me.TDBGrid.Item(wkRow, 1)) = True Then
            Me.TDBGrid.Focus()
            Exit Sub
        End If

        If vbYes = MsgBox("カーソル位置の行を削除(クリア)します。よろしいですか？", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) Then

            Dim wk道路種別 As Byte
            Dim wk路線番号 As Integer

            ' The road type comes from the combo selection, which is the type of every row the
            ' grid shows.
            wk道路種別 = CType(Me.cbo道路種別.SelectedItem, gb_ComboItem).Number
            wk路線番号 = Me.TDBGrid.Item(wkRow, 1)

            ' Only the first loDT row with the same road type and route number is removed. A row
            ' added in the grid since the last merge may have no match, and then only the grid row
            ' goes.
            For i = 0 To Me.loDT.Rows.Count - 1

                If CType(Me.loDT.Rows(i)("bytRoadKubun"), Byte) = wk道路種別 And CType(Me.loDT.Rows(i)("intRosenNo"), Integer) = wk路線番号 Then
                    loDT.Rows.RemoveAt(i)
                    Exit For
                End If
            Next

            Me.TDBGrid.Rows.RemoveAt(wkRow)

        End If
        Me.TDBGrid.Focus()

    End Sub

    ''' <summary>
    ''' Edit mode allows adding and editing, unlocks the split, disables printing and makes Enter
    ''' move right with wrapping. MoveLast and Col = 1 then put the cursor on the route number of
    ''' the last row.
    ''' </summary>
    Private Sub chk追加修正_CheckedChanged(sender As Object, e As EventArgs) Handles chk追加修正.CheckedChanged
        If Me.chk追加修正.Checked = True Then
            Me.TDBGrid.AllowAddNew = True ''''''''''''''''''''''''''''''''''''''''''''''追加
            Me.TDBGrid.AllowUpdate = True ''''''''''''''''''''''''''''''''''''''''''''''変更
            Me.TDBGrid.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRowRaiseCell
            Me.TDBGrid.Splits(0).Locked = False
            Me.btn印刷.Enabled = False
            Me.TDBGrid.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveRight
            Me.TDBGrid.WrapCellPointer = True ''''''''''''''''''''''''''''''''''''''''''''方向キーの挙動（True:行移動）

            ''''''''''''''''''''''''''''''''''''''''
            '明細のMoveLastが発生する
            ''''''''''''''''''''''''''''''''''''''''
            Me.TDBGrid.MoveLast()
            ''''''''''''''''''''''''''''''''''''''''''''
            '追加が押された場合、1カラム目にカーソル移動
            ''''''''''''''''''''''''''''''''''''''''''''
            Me.TDBGrid.Col = 1
        Else
            Me.TDBGrid.AllowAddNew = False ''''''''''''''''''''''''''''''''''''''''''''''追加
            Me.TDBGrid.AllowUpdate = False ''''''''''''''''''''''''''''''''''''''''''''''変更
            Me.TDBGrid.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
            Me.TDBGrid.Splits(0).Locked = True
            Me.btn印刷.Enabled = True


            Me.TDBGrid.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown ''''''''''''''''''移動方向（0:Down)
            Me.TDBGrid.WrapCellPointer = False ''''''''''''''''''''''''''''''''''''''''''''方向キーの挙動（False:セル移動）

        End If
        Me.TDBGrid.Focus()

    End Sub
    ''' <summary>
    ''' While SaveMode is True, printing goes ahead only if the user answers Yes; PrintID selects
    ''' the report that the shared frmPrint produces.
    ''' </summary>
    Private Sub btn印刷_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn印刷.Click
        'Modified frmPrintにて帳票選択用にフラグ導入  2013/08/21

        '編集中で未保存状態の場合、強制的に保存を促すためクロスチェック機能を実装する
        If SaveMode = True _
            AndAlso MessageBox.Show("変更が保存されていません。" & ControlChars.CrLf & "印刷を実行しますか？", My.Application.Info.Title, _
            MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then

            Me.TDBGrid.Focus()
            Exit Sub
        End If

        With frmPrint
            .PrintID = "登録路線名一覧"
            .ShowDialog()
            .Dispose()
        End With

        Me.Focus()
        Me.TDBGrid.Focus()

    End Sub
    ''' <summary>
    ''' Saves and closes. The current row gets the same empty-or-complete check used on a road-type
    ''' switch. After confirmation, the grid is merged into loDT, every loDT row goes into the
    ''' emptied mst_Rosen_Tmp, mst_Rosen is emptied and refilled from it, and the form returns to
    ''' the main menu.
    ''' </summary>
    Private Sub btn終了_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn終了.Click

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'データ確定
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '空行チェック
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If (isInputDbNullOrEmpty(Me.TDBGrid.Columns(1).Text) = True And
            isInputDbNullOrEmpty(Me.TDBGrid.Columns(2).Text) = True) Then
            '空行の場合、以降処理なし
        Else
            'データの片方が空白の場合、以降処理なし
            If (isInputDbNullOrEmpty(Me.TDBGrid.Columns(1).Text) = True Or
            isInputDbNullOrEmpty(Me.TDBGrid.Columns(2).Text) = True) Then
                MessageBox.Show("項目に入力がありません。確認してください。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.TDBGrid.Focus()
                Exit Sub
            End If
        End If

        If MsgBoxResult.Yes = MsgBox("登録路線名一覧を（更新）保存し終了します。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) Then

            ''''''''''''''''''''''''''''
            'データ更新
            ''''''''''''''''''''''''''''
            Dim cnC As New OleDbConnection
            Dim cmC As New OleDbCommand
            Dim i As Integer
            Dim j As Integer
            Dim Sqlstr As String

            j = 0

            ' The wait cursor covers the whole save; the Catch below restores it before
            ' rethrowing.
            Cursor.Current = Cursors.WaitCursor

            ''''''''''''''''''''''''''''''''''''''''''
            'データの更新
            ''''''''''''''''''''''''''''''''''''''''''
            cnC = New OleDbConnection(makeConnDBStr(DBSysVer, GPath))
            ' Errors reset the cursor and propagate, and Finally disposes the command and
            ' connection either way; the copy back to mst_Rosen below runs only when no exception
            ' occurred.
            Try
            cnC.Open()
            cmC = cnC.CreateCommand()

            ''''''''''''''''''''''''''''''''''''''''
            '１）データ展開する
            ''''''''''''''''''''''''''''''''''''''
            Dim schemaTable As DataTable = cnC.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, _
                Nothing, Nothing, "TABLE"})


            ''''''''''''''''''''''''''''''''''''''''''''''''''
            '対象テーブルが存在する場合は削除
            ''''''''''''''''''''''''''''''''''''''''''''''''''
            For j = 0 To schemaTable.Rows.Count - 1

                ' The work table is cleared rather than dropped, because its rows are about to be
                ' inserted again.
                If schemaTable.Rows(j)("TABLE_NAME") = "mst_Rosen_Tmp" Then
                    Call loDeleteTable("mst_Rosen_Tmp")
                    Exit For
                End If

            Next

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '編集中の道路種別のデータを展開(マージ)する
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Call loDataMerge(CType(Me.cbo道路種別.SelectedItem, gb_ComboItem).Number)

            ' loDT holds every road type loaded at start plus the just-merged current type, so the
            ' work table receives the whole master and not only the edited type.
            For i = 0 To Me.loDT.Rows.Count - 1

                ' The command is reused for each row, so the previous row's parameters must be
                ' dropped before new ones are added.
                cmC.Parameters.Clear()

                ' Rows without a dtmSelected (routes added in the grid) take this form and leave
                ' the column out.
                If IsDBNull(Me.loDT.Rows(i)("dtmSelected")) = True OrElse Me.loDT.Rows(i)("dtmSelected").ToString = "" Then

                    ' OleDb binds ? placeholders by position and does not match parameter names,
                    ' so the Add order must follow the column list.
                    Sqlstr = "INSERT INTO mst_Rosen_Tmp " &
                             "( bytRoadKubun, intRosenNo, strRosenMei ) " &
                             "VALUES ( ?, ?, ? );"
                    cmC.Parameters.AddWithValue("@bytRoadKubun", CType(Me.loDT.Rows(i)("bytRoadKubun"), Byte))
                    cmC.Parameters.AddWithValue("@intRosenNo", CType(Me.loDT.Rows(i)("intRosenNo"), Integer))
                    cmC.Parameters.AddWithValue("@strRosenMei", CType(Me.loDT.Rows(i)("strRosenMei"), String))

                Else

                    Sqlstr = "INSERT INTO mst_Rosen_Tmp " &
                        "( bytRoadKubun, intRosenNo, strRosenMei, dtmSelected ) " &
                        "VALUES ( ?, ?, ?, ? );"
                    cmC.Parameters.AddWithValue("@bytRoadKubun", CType(Me.loDT.Rows(i)("bytRoadKubun"), Byte))
                    cmC.Parameters.AddWithValue("@intRosenNo", CType(Me.loDT.Rows(i)("intRosenNo"), Integer))
                    cmC.Parameters.AddWithValue("@strRosenMei", CType(Me.loDT.Rows(i)("strRosenMei"), String))
                    cmC.Parameters.Add("@dtmSelected", OleDbType.Date).Value = CType(Me.loDT.Rows(i)("dtmSelected"), Date)

                End If

                cmC.CommandText = Sqlstr

                ''''''''''''''''''''''''''''''''''''''''
                ' SQL文を実行する
                ''''''''''''''''''''''''''''''''''''''''
                cmC.ExecuteNonQuery()

            Next

            ''''''''''''''''''''''''''''''''''
            '一旦、mst_Rosenテーブルを削除する
            ''''''''''''''''''''''''''''''''''
            For j = 0 To schemaTable.Rows.Count - 1

                ' mst_Rosen is emptied only after every row has reached mst_Rosen_Tmp; an
                ' exception in the insert loop leaves mst_Rosen as it was.
                If schemaTable.Rows(j)("TABLE_NAME") = "mst_Rosen" Then

                    Call loDeleteTable("mst_Rosen")
                    Exit For
                End If

            Next
            Catch
                Cursor.Current = Cursors.Default
                Throw
            Finally
                cmC.Dispose()
                cnC.Dispose()
            End Try

            ''''''''''''''''''''''''''''''''''
            'テンポラリーからレコードコピー
            ''''''''''''''''''''''''''''''''''
            Call loRowInsert("mst_Rosen_Tmp", "mst_Rosen")

            ' TableDefs_Del2 runs on the work table once its rows are back in mst_Rosen; the
            ' cancel flow calls it as well.
            Call sdmCommon.TableDefs_Del2("mst_Rosen_Tmp")

            ' FormCloseMode is 1 only for this Close, so FormClosing lets it through instead of
            ' re-entering the cancel flow.
            FormCloseMode = 1
            Me.Close()
            FormCloseMode = 0
            frmMainmenu.Show()

        End If

    End Sub

    ''' <summary>
    ''' Cancel writes nothing to mst_Rosen; when SaveMode is True, answering No keeps the form open.
    ''' </summary>
    Private Sub btnキャンセル_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnキャンセル.Click

        If SaveMode = True AndAlso MsgBoxResult.No = MsgBox("登録路線名一覧の変更をキャンセルします。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) Then
            Me.TDBGrid.Focus()
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor '砂時計

        Call sdmCommon.TableDefs_Del2("mst_Rosen_Tmp")

        FormCloseMode = 1
        Me.Close()
        FormCloseMode = 0
        frmMainmenu.Show()

    End Sub
    ''' <summary>
    ''' 一覧表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub loDispGrid()

        ' wkRow counts grid rows separately from i because only the selected type is copied. With
        ' loDT types [1, 2, 1] and type 1 selected, loDT rows 0 and 2 become grid rows 0 and 1.
        Dim wkRow As Integer = 0

        ' Clearing first leaves the grid holding only the selected type's rows.
        Me.TDBGrid.Rows.Clear()

        For i = 0 To Me.loDT.Rows.Count - 1

            If Me.loDT.Rows(i)("bytRoadKubun") = CType(Me.cbo道路種別.SelectedItem, gb_ComboItem).Number Then
                Me.TDBGrid.Rows.Add()
                Me.TDBGrid.Item(wkRow, "道路種別") = Me.loDT.Rows(i)("bytRoadKubun")
                Me.TDBGrid.Item(wkRow, 1) = Me.loDT.Rows(i)("intRosenNo")
                Me.TDBGrid.Item(wkRow, "路線名") = Me.loDT.Rows(i)("strRosenMei")
                ' The hidden 更新日付 column keeps dtmSelected so that loDataMerge can carry it back
                ' into loDT.
                Me.TDBGrid.Item(wkRow, "更新日付") = Me.loDT.Rows(i)("dtmSelected")
                wkRow = wkRow + 1
            End If

        Next

    End Sub
    ''' <summary>
    ''' 編集中の道路種別のデータを一覧の内容で置き換える
    ''' </summary>
    ''' <param name="wk道路種別"></param>
    ''' <remarks></remarks>
    Private Sub loDataMerge(ByVal wk道路種別 As Byte)

        '編集中の道路種別のデータを一旦削除する
        For i = 0 To Me.loDT.Rows.Count - 1

            ' The For bound was fixed at the starting row count. After a removal, i steps back so
            ' that the row which slid into position i is checked next.
            If wk道路種別 = CType(Me.loDT.Rows(i)("bytRoadKubun"), Byte) Then
                Me.loDT.Rows.RemoveAt(i)
                i = i - 1
            End If

            ''''''''''''''''''''''''''''''''''''''''''
            '全削除される為、新規追加された行分のみ処理
            ''''''''''''''''''''''''''''''''''''''''''
            If i = Me.loDT.Rows.Count - 1 Then
                ' Stops once i reaches the last index of the shrunken table, so the loop never
                ' reads past its end. Example with types [1, 1, 2] and wk道路種別 1: two removals at i
                ' = 0 leave [2], then i = 0 is the last index and the loop exits. An empty loDT
                ' skips the loop.
                Exit For
            End If
        Next

        '''''''''''''''''''''''''''''''''''''''''''''''
        '画面に表示されてる道路種別（wk道路種別）のデータを全て展開する
        '''''''''''''''''''''''''''''''''''''''''''''''
        For i = 0 To Me.TDBGrid.RowCount - 1

            ' Only rows with a route number are carried into loDT, with the hidden 更新日付 as their
            ' dtmSelected; rows added in the grid have none.
            If IsDBNull(Me.TDBGrid.Item(i, 1)) = False AndAlso Me.TDBGrid.Item(i, 1).ToString <> "" Then

                ' Merged rows are appended at the end of loDT, so after a merge the edited type's
                ' rows sit behind the others, in grid order.
                Me.loDT.Rows.Add()
                Me.loDT.Rows(Me.loDT.Rows.Count - 1)("bytRoadKubun") = wk道路種別
                Me.loDT.Rows(Me.loDT.Rows.Count - 1)("intRosenNo") = Me.TDBGrid.Item(i, 1)
                Me.loDT.Rows(Me.loDT.Rows.Count - 1)("strRosenMei") = Me.TDBGrid.Item(i, "路線名")
                If IsDBNull(Me.TDBGrid.Item(i, "更新日付")) = False Then Me.loDT.Rows(Me.loDT.Rows.Count - 1)("dtmSelected") = Me.TDBGrid.Item(i, "更新日付")

            End If
        Next

    End Sub

    ''' <summary>
    ''' Marks unsaved changes once the grid commits a row edit.
    ''' </summary>
    Private Sub TDBGrid_AfterUpdate(sender As Object, e As EventArgs) Handles TDBGrid.AfterUpdate
        Me.SaveMode = True
    End Sub

    ''' <summary>
    ''' Validates a cell before it is committed. Column 1 must be at most 4 by LenB, numeric, and
    ''' not used on another grid row; column 2 must be at most 40 by LenB. Other columns get iByte 0
    ''' and skip the length check, and any failure warns and cancels the update.
    ''' </summary>
    Private Sub TDBGrid_BeforeColUpdate(sender As Object, e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles TDBGrid.BeforeColUpdate
        Dim iByte As Integer = 0

        Select Case e.ColIndex

            Case 1
                iByte = 4
            Case 2
                iByte = 40

        End Select

        'チェック(桁数)
        If iByte > 0 AndAlso LenB(TDBGrid.Columns(e.ColIndex).Text) > iByte Then
            MessageBox.Show("入力データに誤りがあります。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            e.Cancel = True
            Exit Sub
        End If

        Select Case e.ColIndex

            Case 1
                '半角数字はここに入力
                If Not isInputNumeric(TDBGrid.Columns(e.ColIndex).Text) Then
                    MessageBox.Show("入力データに誤りがあります。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    e.Cancel = True
                    Exit Sub

                Else

                    ' The row being edited is skipped, so re-entering a row's own route number is
                    ' allowed, and empty values on either side never count as duplicates.
                    For i As Integer = 0 To Me.TDBGrid.Rows.Count - 1

                        If i <> Me.TDBGrid.Row Then

                            ''''''''''''''''''''''''''''''''''''
                            '一部上書き用に修正後チェックから除外
                            ''''''''''''''''''''''''''''''''''''
                            If isInputDbNullOrEmpty(Me.TDBGrid(i, e.ColIndex)) = False And
                            isInputDbNullOrEmpty(TDBGrid.Columns(e.ColIndex).Text) = False Then
                                If Me.TDBGrid(i, e.ColIndex) = Me.TDBGrid.Columns(e.ColIndex).Text Then
                                    MessageBox.Show("既にこの路線番号は存在しています。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    e.Cancel = True
                                    Exit Sub
                                End If
                            End If
                        End If

                    Next
                End If

        End Select
    End Sub
    'Modified 2013/06/01 通し行の空行チェック
    Private Sub TDBGrid_RowColChange(sender As Object, e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles TDBGrid.RowColChange

        ' When the cursor leaves a row, that row must be fully empty or fully filled; otherwise
        ' the warning is shown and the cursor goes back to the previous row and column.
        If Me.TDBGrid.RowCount > 0 Then

            If Me.TDBGrid.Row <> e.LastRow Then
                If (isInputDbNullOrEmpty(Me.TDBGrid.Item(e.LastRow, 1)) = True And
                    isInputDbNullOrEmpty(Me.TDBGrid.Item(e.LastRow, 2)) = True) Then
                    '空行の場合、以降処理なし
                Else
                    'データの片方が空白の場合、以降処理なし
                    If (isInputDbNullOrEmpty(Me.TDBGrid.Item(e.LastRow, 1)) = True Or
                        isInputDbNullOrEmpty(Me.TDBGrid.Item(e.LastRow, 2)) = True) Then
                        MessageBox.Show("項目に入力がありません。確認してください。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Me.TDBGrid.Row = e.LastRow
                        Me.TDBGrid.Col = e.LastCol
                        Exit Sub
                    End If
                End If
            End If

        End If

    End Sub


End Class
