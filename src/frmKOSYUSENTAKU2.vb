' Lists work types from the mst_Kosyu master in TDBGrid and copies the chosen one into the
' selection grid on frmKOSYUSENTAKU. Load reads a calculation flag from dat_KeisanJyoken and the
' registered soil IDs from dat_Doshitu for the current planMode. From these it builds one query
' that returns a fixed set of columns plus seven soil columns, and fills the grid row by row. The
' 選択 button and a double-click both copy the current row into the other form's grid at that grid's
' cursor row. FetchRowStyle colours rows whose number is already in that grid.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Friend Class frmKOSYUSENTAKU2
	Inherits System.Windows.Forms.Form
   ''' <summary>
   ''' Set by HeadClick and read and reset by DoubleClick, so a double-click on a column heading
   ''' does not add a work type.
   ''' </summary>
   Dim loCheckHead As Boolean = False

	Private Sub frmKOSYUSENTAKU2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Runs on every close; WindowPOsi is its counterpart at the end of Load.
        Call WindowChenge(Me)
	End Sub

    Private Sub frmKOSYUSENTAKU2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim iRow, i, j As Integer
		Dim cnDB As New OleDbConnection()
		Dim cnDB2 As New OleDbConnection()
		Dim cmCmd As New OleDbCommand
		Dim dr As OleDbDataReader
		Dim dt As New DataTable
		Dim sql As String
        Dim blnDosekiKeisan As Boolean = False

		Dim SQLWhere As String

		Dim cnt_iRow As Integer = 0

		Dim i18mei(10) As String

		'配列に項目名を登録
		i18mei(1) = "砂" & vbCrLf & " " & vbCrLf & " " & vbCrLf & " "
		i18mei(2) = "砂" & vbCrLf & "質" & vbCrLf & "土" & vbCrLf & " "
		i18mei(3) = "粘" & vbCrLf & "性" & vbCrLf & "土" & vbCrLf & " "
		i18mei(4) = "礫" & vbCrLf & "質" & vbCrLf & "土" & vbCrLf & " "
		i18mei(5) = "岩" & vbCrLf & "玉" & vbCrLf & "混" & vbCrLf & "り"
		i18mei(6) = "　" & vbCrLf & "　" & vbCrLf & "　" & vbCrLf & "　"
		i18mei(7) = "軟" & vbCrLf & "岩" & vbCrLf & "１" & vbCrLf & " "
		i18mei(8) = "軟" & vbCrLf & "岩" & vbCrLf & "２" & vbCrLf & " "
        i18mei(9) = "中" & vbCrLf & "硬" & vbCrLf & "岩" & vbCrLf & " "
        i18mei(10) = "硬" & vbCrLf & "岩" & vbCrLf & "１" & vbCrLf & " "

        ' Only dataMode 0 reads blnDosekiKeisan, from the first dat_KeisanJyoken row for planMode;
        ' with no row, or dataMode 1 or any other value, it stays False.
        Select Case dataMode

            Case 0
                'DBオープン
                cnDB = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
                cnDB.Open()
                cmCmd = cnDB.CreateCommand

                sql = "SELECT dat_KeisanJyoken.* From dat_KeisanJyoken " & "WHERE (((dat_KeisanJyoken.bytSekkeijyotai)=" & planMode & "));"

                cmCmd.CommandText = sql
                dr = cmCmd.ExecuteReader(CommandBehavior.SingleResult)
                If dr.HasRows = True Then
                    dr.Read()
                    blnDosekiKeisan = dr("blnDosekiKeisan")
                    dr.Close()
                End If

                cnDB.Close()
                cnDB.Dispose()
            Case 1
                blnDosekiKeisan = False
        End Select

        'バージョン表示
        Dim OptExist As String = ""
		Call findOptionValue(2, OptExist)
        lblVar.Text = "Ver." + OptExist


		cnDB2 = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
		cnDB2.Open()
		cmCmd = cnDB2.CreateCommand

		' The soil IDs come back ordered by bytDkbn then bytDoshituJyun. That order decides which
		' of the grid's positional columns 8 to 14 each soil type fills.
		sql = "SELECT dat_Doshitu.* From dat_Doshitu " & "Where (((dat_Doshitu.bytSekkeijyotai) = " & planMode & ")) ORDER BY dat_Doshitu.bytDkbn , dat_Doshitu.bytDoshituJyun;"

		cmCmd.CommandText = sql
		' This reader stays open on cnDB2 while the SysConf320 connection is opened, and is
		' consumed by the loop further down.
		dr = cmCmd.ExecuteReader(CommandBehavior.SingleResult) '（9）SQL文実行

		cnDB = New OleDbConnection(makeConnDBStr("SysConf320.ewj", GPath))
		cnDB.Open()
		cmCmd = cnDB.CreateCommand

		SQLWhere = ""
		sql = "SELECT mst_Kosyu.intKosyuID, mst_Kosyu.strCyoshoBunrui, mst_Kosyu.strKosyuName, mst_Kosyu.strKosyuShort1, mst_Kosyu.strKosyuShort2, mst_Kosyu.strKosyuShort3, mst_Kosyu.strTanni, mst_Kosyu.strSeido, "

		' i counts select-list columns, with eight fixed ones before the soil slots, and the soil
		' slots are padded up to position 17. With three soil IDs, i reaches 13 and four "0, "
		' columns are added, so seven soil values always sit at indexes 8 to 14. j marks that at
		' least one soil row was read.
		i = 10
		j = 0

		If dr.HasRows = True Then
			Do While dr.Read() = True
				' A work type is listed if any registered soil column holds '1' or '2'. IDs 2 and
				' 5 give "mst_Kosyu.strS2='1' OR mst_Kosyu.strS2='2' OR mst_Kosyu.strS5='1' OR
				' mst_Kosyu.strS5='2' OR ".
				SQLWhere = SQLWhere & "mst_Kosyu.strS" & dr("bytDoshituID") & "='1' OR " & "mst_Kosyu" & ".strS" & dr("bytDoshituID") & "='2' OR "
				sql = sql & "mst_Kosyu.strS" & dr("bytDoshituID") & ", "
				i = i + 1
				j = 1 'ヘッダー後、レコードがあった場合のフラグ
			Loop

			Do While i < 17
				sql = sql & "0, "
				i = i + 1
			Loop

			sql = sql & "mst_Kosyu.intSeqNo, mst_Kosyu.blnHenshinFlg, mst_Kosyu.strSekisanBunrui, mst_Kosyu.strSCode, mst_Kosyu.memGaiyou FROM mst_Kosyu WHERE "
		End If

		If SQLWhere <> "" Then
			' Drops the trailing "OR " (three characters) so the clause ends cleanly.
			SQLWhere = Mid(SQLWhere, 1, Len(SQLWhere) - 3)
            ' When blnDosekiKeisan is set, work types 284 to 287 are excluded on top of the soil
            ' filter.
            If blnDosekiKeisan = True Then
                SQLWhere = "(" & SQLWhere & ")" & " AND " & "((Not (mst_Kosyu.intKosyuID)=(284)) AND (Not (mst_Kosyu.intKosyuID)=(285)) AND (Not (mst_Kosyu.intKosyuID)=(286)) AND (Not (mst_Kosyu.intKosyuID)=(287)))"
            End If
		Else
            If blnDosekiKeisan = True Then
                SQLWhere = "((Not (mst_Kosyu.intKosyuID)=(284)) AND (Not (mst_Kosyu.intKosyuID)=(285)) AND (Not (mst_Kosyu.intKosyuID)=(286)) AND (Not (mst_Kosyu.intKosyuID)=(287)))"
            End If
		End If

		sql = sql & SQLWhere & " ORDER BY mst_Kosyu.intSeqNo;"
		' With no soil rows, the select list built above has no FROM clause, so the query is
		' rebuilt with seven zero columns. It then always excludes 284 to 287, whatever
		' blnDosekiKeisan holds.
		If j = 0 Then
			sql = "SELECT mst_Kosyu.intKosyuID, mst_Kosyu.strCyoshoBunrui, mst_Kosyu.strKosyuName, mst_Kosyu.strKosyuShort1, mst_Kosyu.strKosyuShort2, mst_Kosyu.strKosyuShort3, mst_Kosyu.strTanni, mst_Kosyu.strSeido, "
			sql = sql & "0 ,0 ,0 ,0 ,0 ,0 ,0 , mst_Kosyu.intSeqNo, mst_Kosyu.blnHenshinFlg, mst_Kosyu.strSekisanBunrui, mst_Kosyu.strSCode, mst_Kosyu.memGaiyou FROM mst_Kosyu WHERE "
			SQLWhere = "((Not (mst_Kosyu.intKosyuID)=(284)) AND (Not (mst_Kosyu.intKosyuID)=(285)) AND (Not (mst_Kosyu.intKosyuID)=(286)) AND (Not (mst_Kosyu.intKosyuID)=(287)))"
			sql = sql & SQLWhere & " ORDER BY mst_Kosyu.intSeqNo;"
		End If


		cmCmd.CommandText = sql
		dr = cmCmd.ExecuteReader(CommandBehavior.SingleResult) '（9）SQL文実行

		' Rows are added by hand rather than bound, with binding suspended while they are filled.
		TDBGrid.SetDataBinding()
		TDBGrid.SuspendBinding()


		If dr.HasRows = True Then
			Do While dr.Read() = True
				TDBGrid.Rows.Add()
				TDBGrid(cnt_iRow, "工種番号") = dr("intKosyuID")
				TDBGrid(cnt_iRow, "土積調書") = dr("strCyoshoBunrui")
				TDBGrid(cnt_iRow, "工種名") = dr("strKosyuName")
				TDBGrid(cnt_iRow, "上段名称") = dr("strKosyuShort1")
				TDBGrid(cnt_iRow, "中段名称") = dr("strKosyuShort2")
				TDBGrid(cnt_iRow, "下段名称") = dr("strKosyuShort3")
				TDBGrid(cnt_iRow, "単位") = dr("strTanni")
				TDBGrid(cnt_iRow, "精度") = dr("strSeido")
				' Soil columns are copied by position because their names (strS plus the soil ID)
				' change with the registered soils.
				TDBGrid(cnt_iRow, 8) = dr(8)
				TDBGrid(cnt_iRow, 9) = dr(9)
				TDBGrid(cnt_iRow, 10) = dr(10)
				TDBGrid(cnt_iRow, 11) = dr(11)
				TDBGrid(cnt_iRow, 12) = dr(12)
				TDBGrid(cnt_iRow, 13) = dr(13)
				TDBGrid(cnt_iRow, 14) = dr(14)
				TDBGrid(cnt_iRow, "順") = dr("intSeqNo")
				TDBGrid(cnt_iRow, "偏心距離") = dr("blnHenshinFlg")
				TDBGrid(cnt_iRow, "積算分類") = dr("strSekisanBunrui")
				TDBGrid(cnt_iRow, "施工単価ｺｰﾄﾞ") = dr("strSCode")
				cnt_iRow = cnt_iRow + 1
			Loop

			dr.Close()
		End If
		TDBGrid.ResumeBinding()

		tdbgSetCommonProperty_referenceGrid(TDBGrid, 0)

		'*****************************************
		'* Gridの幅とか属性なんかをセットします
		'*****************************************

		TDBGrid.AllowSort = False
		' Only the headings of the first three display columns are centred.
		For iRow = 0 To 2
			TDBGrid.Splits(0).DisplayColumns(iRow).HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
			TDBGrid.Splits(0).DisplayColumns(iRow).HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Center
		Next

		TDBGrid.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None

		' cmCmd belongs to cnDB, so it is disposed before that connection closes.
		cmCmd.Dispose()
		cnDB.Close()
		cnDB.Dispose()

		cnDB2.Close()
		cnDB2.Dispose()

		Call WindowPOsi(Me)

	End Sub

    ''' <summary>
    ''' isUpdate on the other form is set before any check, so even a refused selection marks it as
    ''' updated.
    ''' </summary>
    Private Sub btn選択_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn選択.Click
        My.Forms.frmKOSYUSENTAKU.isUpdate = True
        Dim iRow As Integer
        Dim grid2 As New C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Dim gRow1, gRow2 As Integer
        grid2 = My.Forms.frmKOSYUSENTAKU.TDBGrid工種名選択
        gRow1 = TDBGrid.Row
        gRow2 = grid2.Row

        ' Refuses a work type whose number, compared as text, is already in the selection grid.
        For iRow = 0 To grid2.RowCount
            If grid2(iRow, "工種番号").ToString() = TDBGrid(gRow1, "工種番号").ToString() Then
                MsgBox("この工種は、既に選択しています。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
        Next
        ' The target row must have an empty number. An occupied cursor row is never overwritten;
        ' the user has to delete or insert a row first.
        If Not IsDBNull(grid2(gRow2, "工種番号")) Then
            If Not grid2(gRow2, "工種番号").ToString() = "" Then
                MsgBox("行削除か行挿入を行った後、追加してください。", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If
        End If

        grid2.SuspendBinding()
        ' When the cursor is on the position past the last row, a new row is appended. The row is
        ' numbered from 1 either way, as a row left by a refused number has none: gRow2 = 4 gives 順番 5.
        If grid2.RowCount = gRow2 Then
            grid2.Rows.Add()
        End If
        grid2(gRow2, "順番") = gRow2 + 1
        grid2(gRow2, "設計状態") = planMode
        grid2(gRow2, "工種番号") = TDBGrid(gRow1, 0) '工種番号は数字型で、出てくると困る
        grid2(gRow2, "土積調書") = TDBGrid(gRow1, 1)
        grid2(gRow2, "工種名") = TDBGrid(gRow1, 2)
        grid2(gRow2, "上段名称") = TDBGrid(gRow1, 3)
        grid2(gRow2, "中段名称") = TDBGrid(gRow1, 4)
        grid2(gRow2, "下段名称") = TDBGrid(gRow1, 5)
        grid2(gRow2, "単位") = TDBGrid(gRow1, 6)
        grid2(gRow2, "精度") = TDBGrid(gRow1, 7)
        ' Soil columns shift by two between the grids: source column 8 goes to target column 10,
        ' and 14 goes to 16.
        grid2(gRow2, 10) = TDBGrid(gRow1, 8)
        grid2(gRow2, 11) = TDBGrid(gRow1, 9)
        grid2(gRow2, 12) = TDBGrid(gRow1, 10)
        grid2(gRow2, 13) = TDBGrid(gRow1, 11)
        grid2(gRow2, 14) = TDBGrid(gRow1, 12)
        grid2(gRow2, 15) = TDBGrid(gRow1, 13)
        grid2(gRow2, 16) = TDBGrid(gRow1, 14)
        grid2(gRow2, "順") = TDBGrid(gRow1, 15)
        grid2(gRow2, "偏心距離") = TDBGrid(gRow1, 16)
        grid2(gRow2, "積算分類") = TDBGrid(gRow1, 17)
        grid2(gRow2, "施工単価ｺｰﾄﾞ") = TDBGrid(gRow1, 18)
        grid2.ResumeBinding()
        ' Moves the selection grid's cursor one row down, so repeated selections fill consecutive
        ' rows. Refresh repaints this grid so FetchRowStyle can colour the row just chosen.
        grid2.Row = gRow2 + 1
        TDBGrid.Row = gRow1
        TDBGrid.Refresh()
    End Sub

    ''' <summary>
    ''' A double-click outside the headings runs the same path as the 選択 button. The heading flag is
    ''' cleared on every double-click, so it affects only one.
    ''' </summary>
    Private Sub TDBGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TDBGrid.DoubleClick
        My.Forms.frmKOSYUSENTAKU.isUpdate = True
        If Not loCheckHead Then
            btn選択.PerformClick()
        End If
        loCheckHead = False
    End Sub

    ''' <summary>
    ''' Each row being painted (e.Row) has its number text compared with every non-null 工種番号 in the
    ''' selection grid. A match paints it Aquamarine, which marks work types already chosen.
    ''' </summary>
    Private Sub TDBGrid_FetchRowStyle(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.FetchRowStyleEventArgs) Handles TDBGrid.FetchRowStyle
        For index As Integer = 0 To TDBGrid.RowCount - 1
            For iRow As Integer = 0 To My.Forms.frmKOSYUSENTAKU.TDBGrid工種名選択.RowCount() - 1
                Dim code As String = TDBGrid.Columns("工種番号").CellText(e.Row).ToString()
                If Not IsDBNull(My.Forms.frmKOSYUSENTAKU.TDBGrid工種名選択(iRow, "工種番号")) Then
                    If code = My.Forms.frmKOSYUSENTAKU.TDBGrid工種名選択(iRow, "工種番号") Then

                        e.CellStyle.BackColor = Color.Aquamarine
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Marks that the click was on a heading, so the double-click that follows does nothing but
    ''' reset the flag.
    ''' </summary>
    Private Sub TDBGrid_HeadClick(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles TDBGrid.HeadClick
        loCheckHead = True
    End Sub
End Class
