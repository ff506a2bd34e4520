' Saves or discards the calculation-condition settings when this form closes, working through the
' temporary tables in the database that makeConnDBStr builds from "Tmp.ewj" and GPath. On confirm,
' btn終了_Click first copies dat_RyuyoJyun_Tmp into dat_RyuyoJyun. It then writes the form's
' controls into the dat_KeisanJyoken row for planMode, pushes the per-entry flags held in Doshitu
' back into dat_Doshitu_Tmp, and copies that table into dat_Doshitu. On cancel, btnキャンセル_Click
' only drops the two Tmp tables. Changing the priority combo rebuilds Doshitu.List from a join of
' the two Tmp tables, and edits to the controls call lotouchCheckFlag.
Imports System.Data.OleDb


Partial Friend Class frmCalcCondition
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds a count plus a record array whose attribute records a fixed upper bound of 9. Until
    ''' Initialize runs, List is Nothing; Initialize allocates the matching 10 slots, indexes 0 to
    ''' 9.
    ''' </summary>
    Public Structure ListJ
        Public Count As Short
        <VBFixedArray(9)> Public List() As EmployeeRecord
        Public Sub Initialize()
            ReDim List(9)
        End Sub
    End Structure

    ''' <summary>
    ''' In this file, ID is matched against bytDoshituID, and RyuyoJyun1, RyuyoJyun2, Name and
    ''' Ryuyoh are filled from bytRyuyoJyun, bytRyuyoJyun2, strDoshituName and blnMoridoJyoken1.
    ''' </summary>
    Structure EmployeeRecord
        Dim ID As Short
        Dim RyuyoJyun1 As Byte
        Dim RyuyoJyun2 As Byte
        Dim Name As String
        Dim Ryuyoh As Boolean
    End Structure

    ''' <summary>
    ''' Mirrors the columns saved to dat_KeisanJyoken, plus a record list. Unlike ListJ, the list
    ''' has no fixed size and is grown one slot at a time with ReDim Preserve.
    ''' </summary>
    Public Structure ListV
        Public Count As Short
        'ドーザ土質流用
        Public Henshin As Boolean       '偏心距離 
        Public BDMax As Short           '無段変速(km)
        Public KussakuBH As Byte        '掘削機械の接地圧で決める(kg/cm2)
        Public KussakuBD As Byte        '掘削機械の接地圧で決める(kg/cm2)
        'ドーザ優先順位
        Public Yuusen As Byte           '土質流用方法 0:優先使用 1:流用
        'ブルドーザーの土積調査計算
        Public ShikigaiMorido As Boolean
        Public KiridoMorido As Boolean
        Public DosekiKeisan As Boolean
        Public ZandoBasyo1 As String
        Public ZandoMemo1 As String
        Public ZandoKyori1 As String
        Public ZandoBasyo2 As String
        Public ZandoMemo2 As String
        Public ZandoKyori2 As String
        Public Fusokudo As Boolean
        Public FusokudoKyori As String
        Public FusokudoMemo As String

        Public BDave As Short            '無段変速(km)
        Public List() As EmployeeRecord
    End Structure

    ''' <summary>
    ''' Runs loKeisan_TextSave before asking, so that call happens even when the user answers No.
    ''' The reader rst and the schema snapshot dt are shared across the later steps, and the steps
    ''' must stay in order: the priority table is copied first, then the condition row is written,
    ''' then the entry flags are written into dat_Doshitu_Tmp before that table is copied out and
    ''' dropped.
    ''' </summary>
    Private Sub btn終了_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn終了.Click
        Dim Dcn As New OleDbConnection
        Dim Dcm As New OleDbCommand

        Dim rst As OleDbDataReader
        Dim Sql As String
        Dim i As Integer, j As Integer
        Dim cnJyun As New OleDbConnection
        Dim cmJyun As New OleDbCommand
        Dim strUpdate As String, strWhere As String
        Dim strInsert As String
        i = 0 : j = 0

        Call loKeisan_TextSave()
        Dim stMsg As String = ""
        ' With more than one entry in Doshitu, the prompt adds a line asking the user to check the
        ' priority order. With zero or one entry, it is the plain question.
        If Doshitu.Count <= 1 Then
            stMsg = "計算条件の設定を（更新）保存し終了します。よろしいですか？"
        Else
            stMsg = "計算条件の設定を（更新）保存し終了します。よろしいですか？" & vbNewLine & vbNewLine _
                        & "（土質流用順位に間違いはないですか？）"
        End If

        '計算条件の設定を（更新）保存し終了します。
        If vbYes = MsgBox(stMsg, vbQuestion + vbYesNo, My.Application.Info.Title) Then
            '縦断流用必須入力チェック
            If (txt縦断流用.Text = "" Or txt縦断流用.Text = "0") Then
                ' Only empty text and the exact string "0" are rejected. The form stays open with
                ' focus on the field, and nothing has been written yet. Other text goes on to CInt
                ' when the SQL is built.
                MsgBox("ブルドーザの最大運搬距離(縦断流用) を入力してください。", vbExclamation, My.Application.Info.Title)
                txt縦断流用.Focus()
                Exit Sub
            End If
            '横断流用必須入力チェック
            If (txt横断流用.Text = "" Or txt横断流用.Text = "0") Then
                MsgBox("ブルドーザの平均運搬距離(横断流用) を入力してください。", vbExclamation, My.Application.Info.Title)
                txt横断流用.Focus()
                Exit Sub
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dcn = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))

            ' Dat_RyuyoJyun_Tmp を Dat_RyuyoJyun にコピーする
            Dcn.Open()
            Dcm = Dcn.CreateCommand
            ' This table list is read once and reused at the dat_Doshitu step. It shows the tables
            ' as they were before TableDefs_Del runs below.
            Dim dt As DataTable = Dcn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
            ' データベース内のすべてのテーブルを取得する
            For i = 0 To dt.Rows.Count - 1
                ' The copy only happens when dat_RyuyoJyun_Tmp is present. If it is absent,
                ' dat_RyuyoJyun is left exactly as it was.
                If dt.Rows(i).Item("TABLE_NAME") = "dat_RyuyoJyun_Tmp" Then
                    ' ユーザーテーブルの存在チェック
                    For j = 0 To dt.Rows.Count - 1
                        If dt.Rows(j).Item("TABLE_NAME") = "dat_RyuyoJyun" Then
                            ' loDeleteTable empties the rows but keeps the table, so the insert
                            ' below appends into a clean table and does not double up rows.
                            Call loDeleteTable("dat_RyuyoJyun")
                            Exit For
                        End If
                    Next j
                    Call loRowInsert("dat_RyuyoJyun_Tmp", "dat_RyuyoJyun")

                    ' The Tmp table is dropped only after its rows have been copied, so the order
                    ' of these two calls matters.
                    Call TableDefs_Del("dat_RyuyoJyun_Tmp")
                    Exit For
                End If
            Next i
            Dcn.Close()
            Dcn.Dispose()

            Dcn = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
            Dcn.Open()
            Dcm = Dcn.CreateCommand
            ' Looks up the condition row for the current planMode. The reader is only used to
            ' choose between updating the row and inserting a new one.
            Sql = "SELECT dat_KeisanJyoken.* From dat_KeisanJyoken WHERE dat_KeisanJyoken.bytSekkeijyotai=" & planMode.ToString _
                & " ORDER BY dat_KeisanJyoken.bytSekkeijyotai;"
            Dcm.CommandText = Sql
            rst = Dcm.ExecuteReader(CommandBehavior.SingleResult)
            If rst.HasRows = True Then
                strUpdate = "bytYuusen = " & cbo土質流用優先方式.SelectedIndex
                If opt転圧工法する.Visible = True Then
                    ' CShort of a Boolean gives -1 for True and 0 for False, matching Jet's Yes/No
                    ' storage. When the option is hidden, the flag is forced to 0 whatever its
                    ' checked state.
                    strUpdate = strUpdate & " ,blnShikigaiMorido = " & CShort(opt転圧工法する.Checked)
                Else
                    strUpdate = strUpdate & " ,blnShikigaiMorido = 0"
                End If
                strUpdate = strUpdate & " ,blnDosekiKeisan = " & CShort(opt土積調査計算_する.Checked)
                strUpdate = strUpdate & " ,blnKiridoMorido = " & CShort(opt発生量入力_する.Checked)
                strUpdate = strUpdate & " ,blnHenshin = " & CShort(opt偏心距離_考慮する.Checked)
                ' CInt turns the validated text into a number. For example, "300" gives intBDmax =
                ' 300.
                strUpdate = strUpdate & " ,intBDmax = " & CInt(txt縦断流用.Text)
                strUpdate = strUpdate & " ,intBDave = " & CInt(txt横断流用.Text)
                ' Single quotes are doubled so the text stays one SQL literal. For example, a'b is
                ' written as 'a''b'.
                strUpdate = strUpdate & " ,strZandoBasyo1 = '" & Replace(txt第一捨土指定場所.Text, "'", "''") & "'"
                strUpdate = strUpdate & " ,strZandoKyori1 = '" & Replace(txt残土運搬距離1.Text, "'", "''") & "'"
                strUpdate = strUpdate & " ,strZandoMemo1 = '" & Replace(txt残土条件_コメント1.Text, "'", "''") & "'"
                strUpdate = strUpdate & " ,strZandoBasyo2 = '" & Replace(txt第二捨土指定場所.Text, "'", "''") & "'"
                strUpdate = strUpdate & " ,strZandoKyori2 = '" & Replace(txt残土運搬距離2.Text, "'", "''") & "'"
                strUpdate = strUpdate & " ,strZandoMemo2 = '" & Replace(txt残土条件_コメント2.Text, "'", "''") & "'"
                strUpdate = strUpdate & " ,blnFusokudo = " & CShort(opt不足土流用.Checked)
                strUpdate = strUpdate & " ,strFusokudoKyori = '" & Replace(txt不足土運搬距離.Text, "'", "''") & "'"
                strUpdate = strUpdate & " ,strFusokudoMemo = '" & Replace(txt不足土条件_コメント.Text, "'", "''") & "'"
                strWhere = "bytSekkeijyotai = " & planMode.ToString
                ' The strWhere key uses the same planMode as the lookup, so only the row found
                ' above is changed.
                Call loUpdateSet("dat_KeisanJyoken", strUpdate, strWhere)
            Else
                'レコードが存在しない場合
                cnJyun = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
                ' The insert runs on its own connection, cnJyun, while Dcn still holds the open
                ' reader rst.
                cnJyun.Open()
                cmJyun = cnJyun.CreateCommand

                ' The values below follow this column order one-for-one. bytYuusen takes the
                ' combo's SelectedIndex, which is -1 if nothing is selected.
                strInsert = "INSERT INTO dat_KeisanJyoken ( bytSekkeijyotai, "
                strInsert = strInsert & "bytYuusen, blnDosekiKeisan, blnShikigaiMorido, blnKiridoMorido, blnHenshin, "
                strInsert = strInsert & "intBDmax, intBDave,  strZandoBasyo1, strZandoKyori1, strZandoMemo1, strZandoBasyo2, "
                strInsert = strInsert & "strZandoKyori2, strZandoMemo2, blnFusokudo, strFusokudoKyori, strFusokudoMemo ) "
                strInsert = strInsert & "SELECT DISTINCTROW " & planMode & "," & cbo土質流用優先方式.SelectedIndex & ","
                strInsert = strInsert & CShort(opt土積調査計算_する.Checked) & ","
                If opt転圧工法する.Visible = True Then
                    strInsert = strInsert & CShort(opt転圧工法する.Checked) & ","
                Else
                    strInsert = strInsert & "0,"
                End If
                strInsert = strInsert & CShort(opt発生量入力_する.Checked) & "," & CShort(opt偏心距離_考慮する.Checked) & ","
                strInsert = strInsert & CInt(txt縦断流用.Text) & ", " & CInt(txt横断流用.Text) & ",'" & Replace(txt第一捨土指定場所.Text, "'", "''") & "','"
                strInsert = strInsert & Replace(txt残土運搬距離1.Text, "'", "''") & "','" & Replace(txt残土条件_コメント1.Text, "'", "''") & "','" & Replace(txt第二捨土指定場所.Text, "'", "''") & "','"
                strInsert = strInsert & Replace(txt残土運搬距離2.Text, "'", "''") & "','" & Replace(txt残土条件_コメント2.Text, "'", "''") & "',"
                strInsert = strInsert & CShort(opt不足土流用.Checked) & ",'" & Replace(txt不足土運搬距離.Text, "'", "''") & "','"
                strInsert = strInsert & Replace(txt不足土条件_コメント.Text, "'", "''") & "';"
                ' The text fields are escaped the same way as in the update branch, so both paths
                ' store identical values.
                cmJyun.CommandText = strInsert
                ' lotouchCheckFlag is called only on this insert path, not after the update above.
                cmJyun.ExecuteNonQuery()
                '***** 仮想コントロールのチェックフラグを初期化 *****
                Call lotouchCheckFlag()
                cnJyun.Close()
                cnJyun.Dispose()
            End If
            Dcn.Close()
            Dcn.Dispose()

            ' A fresh connection is opened to read dat_Doshitu_Tmp back, ordered by entry ID, for
            ' the current planMode.
            Dcn = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
            Dcn.Open()
            Dcm = Dcn.CreateCommand
            Sql = "SELECT dat_Doshitu_Tmp.* From dat_Doshitu_Tmp WHERE dat_Doshitu_Tmp.bytSekkeijyotai=" & planMode _
                & " ORDER BY dat_Doshitu_Tmp.bytDoshituID;"
            Dcm.CommandText = Sql
            rst = Dcm.ExecuteReader(CommandBehavior.SingleResult)
            If rst.HasRows Then
                While rst.Read
                    ' Each row is compared with every entry in Doshitu.List. If several entries
                    ' share an ID, each one issues its own update, and the last one written wins.
                    For i = 0 To Doshitu.Count - 1
                        If Doshitu.List(i).ID = rst.Item("bytDoshituID") Then
                            ' The RyuyoJyun1 order is written back only under combo index 1, the
                            ' ordered mode, and only for entries flagged Ryuyoh.
                            If cbo土質流用優先方式.SelectedIndex = 1 Then
                                If Doshitu.List(i).Ryuyoh = True Then
                                    strUpdate = "bytRyuyoJyun1 = " & Doshitu.List(i).RyuyoJyun1
                                    strWhere = "bytSekkeijyotai = " & planMode.ToString & " AND bytDoshituID = " & rst.Item("bytDoshituID")
                                    Call loUpdateSet("dat_Doshitu_Tmp", strUpdate, strWhere)
                                End If
                            End If
                            ' The Boolean is concatenated directly rather than through CShort, so
                            ' the SQL carries the text True or False. This update runs for every
                            ' matched entry, flagged or not.
                            strUpdate = "blnMoridoJyoken1 = " & Doshitu.List(i).Ryuyoh
                            strWhere = "bytSekkeijyotai = " & planMode.ToString & " AND bytDoshituID = " & rst.Item("bytDoshituID")
                            Call loUpdateSet("dat_Doshitu_Tmp", strUpdate, strWhere)
                        End If
                    Next i
                End While
            End If
            Dcn.Dispose()

            ' This checks the snapshot from before the RyuyoJyun step. If dat_Doshitu was listed,
            ' it is emptied; then the Tmp rows are appended and the Tmp table is dropped, the same
            ' pattern as above.
            For i = 0 To dt.Rows.Count - 1
                If dt.Rows(i).Item("TABLE_NAME") = "dat_Doshitu" Then
                    ' ユーザーテーブルの存在チェック
                    Call loDeleteTable("dat_Doshitu")
                    Exit For
                End If
            Next i
            dt.Dispose()
            Call loRowInsert("dat_Doshitu_Tmp", "dat_Doshitu")

            Call TableDefs_Del("dat_Doshitu_Tmp")

            ' GFlag and i_value start at 0 and are only read after getMenuState, so they differ
            ' from 0 only if that call sets them.
            Dim GFlag As Integer : Dim i_value As Integer
            Dim wkProcState As Short
            '***** Ｆ計算の道路管理メニューボタンカラーを設定する *****
            wkProcState = getMenuState(planMode, 3, GFlag, i_value)
            '*** ボタンカラーの設定（ProcState：処理状況）
            If wkProcState <> 0 Then
                '  ProcState = 0 :緑色ボタン
                '  ProcState = 1 :黄色ボタン
                '  ProcState = 2 :青色ボタン
                Call setProcState(planMode, 3, 1)
            Else
                '検収区分フラグ=1で道路計画区分が「１：仮定横断以外」の場合
                '     又：検収区分フラグ=1で道路計画区分が「２」の場合
                If GFlag = 1 And i_value <> 3 Then
                    ' setProcState(planMode, 3, 1) is called when the state is non-zero, when
                    ' GFlag is 1 and i_value is not 3, or when intTouch is 1. For example, state 0
                    ' with GFlag 1, i_value 3 and intTouch 0 leaves the state unchanged.
                    Call setProcState(planMode, 3, 1)
                ElseIf intTouch = 1 Then
                    Call setProcState(planMode, 3, 1)
                End If
            End If

            ' FormCloseMode is 1 only while Me.Close runs on this path, and it is reset to 0
            ' before the main menu is shown.
            FormCloseMode = 1
            Me.Close()
            FormCloseMode = 0
            frmMainmenu.Show()
        End If
    End Sub

    ''' <summary>
    ''' loKeisan_TextSave also runs here before the question, even if the user answers No.
    ''' </summary>
    Private Sub btnキャンセル_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnキャンセル.Click
        Call loKeisan_TextSave()
        If vbYes = MsgBox("計算条件の設定の変更をキャンセルします。よろしいですか？", vbQuestion + vbYesNo, My.Application.Info.Title) Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' Only the Tmp tables are dropped. dat_RyuyoJyun, dat_Doshitu and dat_KeisanJyoken
            ' keep the contents they had before the form's edits.
            Call TableDefs_Del("dat_RyuyoJyun_Tmp")
            Call TableDefs_Del("dat_Doshitu_Tmp")
            FormCloseMode = 1
            Me.Close()
            FormCloseMode = 0
            frmMainmenu.Show()
        End If
    End Sub

    ''' <summary>
    ''' Deletes every row but keeps the table and its columns, so loRowInsert can append into it
    ''' afterwards. The table name is spliced straight into the SQL text.
    ''' </summary>
    Private Sub loDeleteTable(ByVal wkTblNM As String)
        Dim Dcn As New OleDbConnection
        Dim Dcm As New OleDbCommand

        Dcn = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        Dcn.Open()
        Dcm = Dcn.CreateCommand

        Dim strSql As String                   'SQL文文字列（WHERE条件付き）格納用
        strSql = "DELETE FROM " & wkTblNM & ";"
        Dcm.CommandText = strSql
        Dcm.ExecuteNonQuery()
        Dcn.Close()
        Dcn.Dispose()

    End Sub

    ''' <summary>
    ''' SELECT ... INTO creates wkTblNM_IN as a new table holding all rows of wkTblNM. This differs
    ''' from loRowInsert, which appends into a table that already exists.
    ''' </summary>
    Private Sub loTableInsert(ByVal wkTblNM As String, ByVal wkTblNM_IN As String)
        Dim cn As New OleDbConnection
        Dim cm As New OleDbCommand

        cn = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        cn.Open()
        cm = cn.CreateCommand
        Dim strSql As String                   'SQL文文字列（WHERE条件付き）格納用
        strSql = "SELECT " & wkTblNM & ".* INTO " & wkTblNM_IN & " FROM " & wkTblNM & ";"
        cm.CommandText = strSql
        cm.ExecuteNonQuery()
        cn.Close()
        cn.Dispose()

    End Sub

    ''' <summary>
    ''' Appends all rows of wkTblNM into the existing table wkTblNM_IN. Both tables need matching
    ''' columns for the SELECT * copy to go through.
    ''' </summary>
    Private Sub loRowInsert(ByVal wkTblNM As String, ByVal wkTblNM_IN As String)
        Dim cn As New OleDbConnection
        Dim cm As New OleDbCommand

        cn = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        cn.Open()
        cm = cn.CreateCommand
        Dim strSql As String                   'SQL文文字列（WHERE条件付き）格納用
        strSql = "INSERT INTO " & wkTblNM_IN & " SELECT DISTINCTROW " & wkTblNM & ".* FROM " & wkTblNM & ";"
        cm.CommandText = strSql
        cm.ExecuteNonQuery()
        cn.Close()
        cn.Dispose()

    End Sub

    ''' <summary>
    ''' Each change of the combo marks the form as touched and rebuilds Doshitu.List and
    ''' Doshitu.Count from the Tmp tables. loKeisanDisp is then called on the rebuilt list.
    ''' </summary>
    Private Sub cbo土質流用優先方式_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo土質流用優先方式.SelectedIndexChanged
        Dim cn As New OleDbConnection              'dat_DoshitsuDBへの接続文字列
        Dim cm As New OleDbCommand                 'dat_DoshitsuDBへの接続コマンド

        'cbo土質流用優先方式_番号
        Call lotouchCheckFlag()
        ' Only index 1 sets Yuusen to 1 and shows the priority button. Every other index,
        ' including -1, sets Yuusen to 0 and hides it.
        If cbo土質流用優先方式.SelectedIndex = 1 Then
            Doshitu.Yuusen = 1
            '優先順位設定ボタンEnable
            btn優先順位.Visible = True
        Else
            Doshitu.Yuusen = 0
            '優先順位設定ボタンDisable()
            btn優先順位.Visible = False
        End If

        cn = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        cn.Open()
        cm = cn.CreateCommand

        Dim strSql As String                   'SQL文文字列（WHERE条件付き）格納用
        ' The query runs on one connection and is re-executed for each pass, because an
        ' OleDbDataReader only moves forward.
        Dim j As Short : Dim rst As OleDbDataReader
        If Doshitu.Yuusen = 0 Then
            ' Mode 0 joins on both entry ID and planMode, then orders by blnMoridoJyoken1 and
            ' bytRyuyoJyun2.
            strSql = "SELECT dat_Doshitu_Tmp.bytSekkeijyotai, dat_Doshitu_Tmp.bytDkbn, dat_Doshitu_Tmp.bytDoshituJyun,"
            strSql = strSql & " dat_Doshitu_Tmp.bytDoshituID, dat_Doshitu_Tmp.strDoshituName, dat_Doshitu_Tmp.strDoshituNameS,"
            strSql = strSql & " dat_Doshitu_Tmp.strHenkaL, dat_Doshitu_Tmp.strHenkaC, dat_Doshitu_Tmp.blnMoridoJyoken1,"
            strSql = strSql & " dat_RyuyoJyun_Tmp.bytRyuyoJyun, dat_Doshitu_Tmp.bytRyuyoJyun2"
            strSql = strSql & " FROM dat_Doshitu_Tmp INNER JOIN dat_RyuyoJyun_Tmp"
            strSql = strSql & " ON (dat_RyuyoJyun_Tmp.bytDoshituID = dat_Doshitu_Tmp.bytDoshituID)"
            strSql = strSql & " AND (dat_Doshitu_Tmp.bytSekkeijyotai = dat_RyuyoJyun_Tmp.bytSekkeijyotai)"
            strSql = strSql & " Where (((dat_Doshitu_Tmp.bytSekkeijyotai) = " & planMode & "))"
            strSql = strSql & " ORDER BY dat_Doshitu_Tmp.blnMoridoJyoken1, dat_Doshitu_Tmp.bytRyuyoJyun2;"
            cm.CommandText = strSql
            rst = cm.ExecuteReader(CommandBehavior.SingleResult)
            'Recordsetオブジェクトの作成
            j = 0
            ' With no rows, Doshitu.Count becomes 0.
            If rst.HasRows = True Then
                While rst.Read
                    ' The first pass takes only rows flagged True, and the second pass takes only
                    ' rows flagged False. Flagged entries therefore always come first, each in
                    ' query order.
                    If rst.Item("blnMoridoJyoken1") = True Then
                        ' The upper bound is raised to j for each row. After three rows the bounds
                        ' are 0 to 2 and Count is 3. If there are no rows, List is not resized and
                        ' keeps its previous contents.
                        ReDim Preserve Doshitu.List(j)                '配列のサイズ変更
                        Doshitu.List(j).Name = rst.Item("strDoshituName")
                        Doshitu.List(j).ID = rst.Item("bytDoshituID")
                        Doshitu.List(j).RyuyoJyun1 = rst.Item("bytRyuyoJyun")
                        Doshitu.List(j).RyuyoJyun2 = rst.Item("bytRyuyoJyun2")
                        Doshitu.List(j).Ryuyoh = rst.Item("blnMoridoJyoken1")
                        j = j + 1
                    End If
                End While
                rst.Close()
                ' The same command is run again to start the second pass from the first row.
                rst = cm.ExecuteReader(CommandBehavior.SingleResult)
                While rst.Read
                    If rst.Item("blnMoridoJyoken1") = False Then
                        ReDim Preserve Doshitu.List(j)                '配列のサイズ変更
                        Doshitu.List(j).Name = rst.Item("strDoshituName")
                        Doshitu.List(j).ID = rst.Item("bytDoshituID")
                        Doshitu.List(j).RyuyoJyun1 = rst.Item("bytRyuyoJyun")
                        Doshitu.List(j).RyuyoJyun2 = rst.Item("bytRyuyoJyun2")
                        Doshitu.List(j).Ryuyoh = rst.Item("blnMoridoJyoken1")
                        j = j + 1
                    End If
                End While
            End If
            ' Count is the only reliable length, because List is never shrunk when there are no
            ' rows.
            Doshitu.Count = j
        Else
            ' Mode 1 also orders by bytRyuyoJyun, so flagged rows come in priority order before
            ' bytRyuyoJyun2 is considered.
            strSql = "SELECT dat_Doshitu_Tmp.bytSekkeijyotai, dat_Doshitu_Tmp.bytDkbn, dat_Doshitu_Tmp.bytDoshituJyun,"
            strSql = strSql & " dat_Doshitu_Tmp.bytDoshituID, dat_Doshitu_Tmp.strDoshituName, dat_Doshitu_Tmp.strDoshituNameS,"
            strSql = strSql & " dat_Doshitu_Tmp.strHenkaL, dat_Doshitu_Tmp.strHenkaC, dat_Doshitu_Tmp.blnMoridoJyoken1,"
            strSql = strSql & " dat_RyuyoJyun_Tmp.bytRyuyoJyun, dat_Doshitu_Tmp.bytRyuyoJyun2"
            strSql = strSql & " FROM dat_Doshitu_Tmp INNER JOIN dat_RyuyoJyun_Tmp"
            strSql = strSql & " ON (dat_RyuyoJyun_Tmp.bytDoshituID = dat_Doshitu_Tmp.bytDoshituID)"
            strSql = strSql & " AND (dat_Doshitu_Tmp.bytSekkeijyotai = dat_RyuyoJyun_Tmp.bytSekkeijyotai)"
            strSql = strSql & " Where (((dat_Doshitu_Tmp.bytSekkeijyotai) = " & planMode & "))"
            strSql = strSql & " ORDER BY dat_Doshitu_Tmp.blnMoridoJyoken1, dat_RyuyoJyun_Tmp.bytRyuyoJyun, dat_Doshitu_Tmp.bytRyuyoJyun2;"
            cm.CommandText = strSql
            rst = cm.ExecuteReader(CommandBehavior.SingleResult)
            'Recordsetオブジェクトの作成
            j = 0
            If rst.HasRows = True Then
                While rst.Read
                    ' The three passes take flagged rows with a non-zero order, then flagged rows
                    ' with order 0, then unflagged rows. For example, flagged rows ordered 1, 2
                    ' and 0 plus one unflagged row become List = 1, 2, 0, unflagged.
                    If rst.Item("bytRyuyoJyun") <> 0 And rst.Item("blnMoridoJyoken1") = True Then
                        ReDim Preserve Doshitu.List(j)                '配列のサイズ変更
                        Doshitu.List(j).Name = rst.Item("strDoshituName")
                        Doshitu.List(j).ID = rst.Item("bytDoshituID")
                        Doshitu.List(j).RyuyoJyun1 = rst.Item("bytRyuyoJyun")
                        Doshitu.List(j).RyuyoJyun2 = rst.Item("bytRyuyoJyun2")
                        Doshitu.List(j).Ryuyoh = rst.Item("blnMoridoJyoken1")
                        j = j + 1
                    End If
                End While
                rst.Close()
                rst = cm.ExecuteReader(CommandBehavior.SingleResult)
                While rst.Read
                    If rst.Item("bytRyuyoJyun") = 0 And rst.Item("blnMoridoJyoken1") = True Then
                        ReDim Preserve Doshitu.List(j)                '配列のサイズ変更
                        Doshitu.List(j).Name = rst.Item("strDoshituName")
                        Doshitu.List(j).ID = rst.Item("bytDoshituID")
                        Doshitu.List(j).RyuyoJyun1 = rst.Item("bytRyuyoJyun")
                        Doshitu.List(j).RyuyoJyun2 = rst.Item("bytRyuyoJyun2")
                        Doshitu.List(j).Ryuyoh = rst.Item("blnMoridoJyoken1")
                        j = j + 1
                    End If
                End While
                ' The third pass needs another run of the query, because the second reader has
                ' already reached its end.
                rst.Close()
                rst = cm.ExecuteReader(CommandBehavior.SingleResult)
                While rst.Read
                    If rst.Item("blnMoridoJyoken1") = False Then
                        ReDim Preserve Doshitu.List(j)                '配列のサイズ変更
                        Doshitu.List(j).Name = rst.Item("strDoshituName")
                        Doshitu.List(j).ID = rst.Item("bytDoshituID")
                        Doshitu.List(j).RyuyoJyun1 = rst.Item("bytRyuyoJyun")
                        Doshitu.List(j).RyuyoJyun2 = rst.Item("bytRyuyoJyun2")
                        Doshitu.List(j).Ryuyoh = rst.Item("blnMoridoJyoken1")
                        j = j + 1
                    End If
                End While
            End If
            ' Count ends as the total of all three passes.
            Doshitu.Count = j
        End If
        ' Closing the connection also ends the last reader. loKeisanDisp then runs with the
        ' rebuilt list.
        cn.Close()
        cn.Dispose()
        Call loKeisanDisp()
    End Sub

    ''' <summary>
    ''' TextChanged also fires when the text is set from code, so such changes mark the form as
    ''' touched too.
    ''' </summary>
    Private Sub txt縦断流用_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt縦断流用.TextChanged
        Call lotouchCheckFlag()
    End Sub

    Private Sub txt横断流用_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt横断流用.TextChanged
        Call lotouchCheckFlag()
    End Sub


End Class
