' Lets the user build the ordered list of work types (工種) for the current design state (planMode),
' working on a scratch copy in Tmp.ewj. Load copies dat_Kosyu into dat_Kosyu_Tmp, fills the grid
' with this design state's rows, titles columns 10 to 16 with soil names from dat_Doshitu and
' shows frmKOSYUSENTAKU2, whose grid is the lookup that fills a row once its 工種番号 is typed. The
' insert and delete buttons and the unit and precision check boxes edit the grid, while
' RowColChange pins the current column to the one field the active mode allows. Saving rewrites
' this design state's rows in dat_Kosyu_Tmp from the grid and then copies the whole scratch table
' back over dat_Kosyu. Cancelling only empties the scratch table, so dat_Kosyu keeps its old
' contents. Both paths set FormCloseMode to 1 so that FormClosing lets the close through.
Option Strict Off
Option Explicit On
Friend Class frmKOSYUSENTAKU
	Inherits System.Windows.Forms.Form

	'////////////////////////////////////////////////////////////
	'   変   数
	'--------------------------------------------------------
	Dim loKoushuNo As String    '工種番号(変更前)
	''' <summary>
	''' ColEdit sets this when editing starts on the 精度 column, storing "" when the cell was null or
	''' empty.
	''' </summary>
	Dim loSeido As String       '精度
	''' <summary>
	''' Any edit, AfterUpdate and clicks on the row and mode controls set this to True. btnキャンセル
	''' asks for confirmation only when it is True. Because it is Friend, other forms of the project
	''' can also read or reset it.
	''' </summary>
	Friend isUpdate As Boolean = False     '更新があったか

	''' <summary>
	''' One soil entry read in Load. Names becomes the caption of grid column 10 plus the entry's
	''' index, and ID holds bytDoshituID.
	''' </summary>
	Private Structure StrDanmen1    'フォームデータ変数
		Dim Jyun As Short
		Dim ID As Short
		Dim Names As String
	End Structure

	''' <summary>
	''' ReDim Preserve grows this by one element per dat_Doshitu record, so its upper bound is the
	''' soil count minus one. Its order is bytDkbn, then bytDoshituJyun.
	''' </summary>
	Dim StrDoshitu() As StrDanmen1

	'------------------------------------------------------------------------------------
	'   終了処理用
	'   [　値　]　0：何もしない　1：非表示にする　2：終了
	'------------------------------------------------------------------------------------
	Dim FormCloseMode As Integer = 0

	'----------------------------------------------------------------
	'   ロード処理
	'	  引数     : (In)   sender  コントロール本体
	'             : (In)   e       継承イベント
	'************************************************************************************************
	Private Sub frmKOSYUSENTAKU_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Order matters in Load. The scratch table must be refreshed from dat_Kosyu before
		' loExtraction reads it, and StrDoshitu must be filled before the soil columns are titled
		' and hidden. Each database step opens its own connection to Tmp.ewj and closes it again,
		' including the helper calls made while this connection is still open.
		Dim wkPG As String = ""

		'------------------------------------------
		'   データ取得
		'------------------------------------------
		sdmCommon.findOptionValue(2, wkPG)          ' 環境設定の精度対応
		drowPlanMode(lblMode)                       ' 工種の設計状態

		'------------------------
		' Activex ADO
		'------------------------
		Dim wkCnn As New OleDb.OleDbConnection                      '   ActiveX Data Object Connection Instance
		Dim wkCmd As New OleDb.OleDbCommand                         '   ActiveX Data Object Command Instance
		Dim wkAdp As New OleDb.OleDbDataAdapter                     '   ActiveX Data Object Adapter Instance

		Dim wkRcds As OleDb.OleDbDataReader

		Dim wkQRY As String
		Dim lop As Integer
		'-------------------------------------------------
		'   レコードセット・オープン
		'-------------------------------------------------
		wkCnn = New OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
		wkCnn.Open()
		wkCmd = wkCnn.CreateCommand

		' 2008.8.8 古いテーブル削除
		Dim dt As DataTable = wkCnn.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
		' Scans the user tables of Tmp.ewj for dat_Kosyu_Tmp. On a hit, loDeleteTable empties its
		' rows but keeps the table, and Exit For leaves lop at the index of the hit.
		For lop = 0 To dt.Rows.Count - 1
			If dt.Rows(lop).Item("TABLE_NAME") = "dat_Kosyu_Tmp" Then
				'   データがある場合
				Call loDeleteTable("dat_Kosyu_Tmp")
				Exit For
			End If
		Next


		' 2008.8.8

		'   テーブルの存在チェック
		If lop = dt.Rows.Count Then
			' Reached only when the loop ran to its end, so lop equals the row count and no
			' dat_Kosyu_Tmp exists; SELECT INTO then creates it from dat_Kosyu. With zero tables
			' the loop body never runs and lop stays 0, which also equals the count.
			Call loTableInsert("dat_Kosyu", "dat_Kosyu_Tmp")        '   IF TMPファイルに dat_Kosyu_Tmpが無ければコピー
		Else
			' The table was found and emptied above, so appending every dat_Kosyu row rebuilds it
			' without doubling any rows.
			Call loRowInsert("dat_Kosyu", "dat_Kosyu_Tmp")          '   dat_Kosyu_TmpをdetKosyuに上書き
		End If

		'   後片付け
		dt.Dispose()                                '    スキーマテーブル
		wkCnn.Close()       '-------------------------
							' Activex ADO
							'------------------------
		wkCnn.Dispose()

		'   Grid 設定
		TDBGrid工種名選択.SetDataBinding()      '   ポインタを併せてセットする。！！
		' Binding stays paused while loExtraction adds rows one at a time, and resumes once all
		' records are in.
		TDBGrid工種名選択.SuspendBinding()      '   データコントロールとのバインドを一時的に中断します 
		Call loExtraction()
		TDBGrid工種名選択.ResumeBinding()       '   'データコントロールとのバインドを再開します

		tdbgSetCommonProperty_referenceGrid(TDBGrid工種名選択, 0)

		TDBGrid工種名選択.AllowAddNew = True    '行の追加を許可する

		TDBGrid工種名選択.AllowUpdate = True                    '　データベースを変更・更新します。
		' Column 1 is shaded grey. By the field order in loInsert it holds intKosyuJyun (順番),
		' which the code renumbers itself after inserts, deletes and lookups.
		TDBGrid工種名選択.Splits(0).DisplayColumns(1).Style.BackColor = EW_Gray2

		Dim wkCou As Integer = 0
		'////////////////////////////////////////////////////////////////////////////////
		'   土質名称の取得									//
		'////////////////////////////////////////////////////////////////////////////////
		'------------------------
		' Activex ADO
		'------------------------
		wkCnn = New OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
		' A second connection reads the soil list after the first one has been closed and
		' disposed.
		wkCnn.Open()
		wkCmd = wkCnn.CreateCommand

		'--------------------------------------------------------------
		'   土質の数の取得
		'--------------------------------------------------------------
		wkQRY = "SELECT dat_Doshitu.* From dat_Doshitu " & _
				"Where (((dat_Doshitu.bytSekkeijyotai) = " & planMode & ")) " & _
				"ORDER BY dat_Doshitu.bytDkbn , dat_Doshitu.bytDoshituJyun;"
		' Only soils of the current design state are read, ordered by bytDkbn then bytDoshituJyun.
		' This order decides which soil titles which grid column.
		wkCmd.CommandText = wkQRY
		wkRcds = wkCmd.ExecuteReader(Data.CommandBehavior.SingleResult)
		If wkRcds.HasRows Then
			Do While wkRcds.Read
				' ReDim Preserve keeps the entries already read and adds one slot for the current
				' record.
				ReDim Preserve StrDoshitu(wkCou)
				StrDoshitu(wkCou).Jyun = lop
				StrDoshitu(wkCou).ID = CShort(wkRcds.Item("bytDoshituID"))
				StrDoshitu(wkCou).Names = CStr(wkRcds.Item("strDoshituNameS"))
				wkCou = wkCou + 1
			Loop
			wkRcds.Close()
		End If
		'------------------------
		' Activex ADO
		'------------------------
		wkCnn.Close()
		wkCnn.Dispose()


		'---------------------------------------------------------------
		'	Col 名 = 土質名
		'---------------------------------------------------------------
		For lop = 0 To UBound(StrDoshitu)
			' Soil i titles column 10 + i, the same column where loExtraction writes strS(i+1).
			' For example, three soils give UBound 2 and put titles on columns 10, 11 and 12.
			TDBGrid工種名選択.Columns(lop + 10).Caption = StrDoshitu(lop).Names
		Next
		' Hides the unused soil columns up to 16. In the three-soil example lop runs from 13 to 16
		' and all four columns are hidden. With seven soils the range 17 to 16 is empty, so
		' nothing is hidden.
		For lop = 10 + UBound(StrDoshitu) + 1 To 16
			If 10 + UBound(StrDoshitu) <> 16 Then
				TDBGrid工種名選択.Splits(0).DisplayColumns(lop).Visible = False
			End If
		Next
		' Locks every one of columns 0 to 20 except column 2, which by loInsert's field order
		' holds intKosyuID (工種番号). The unit and precision modes later unlock 単位 or 精度 for as long
		' as the mode is on.
		For lop = 0 To 20
			If lop <> 2 Then
				TDBGrid工種名選択.Splits(0).DisplayColumns(lop).Locked = True
			End If
		Next
		TDBGrid工種名選択.AllowSort = False

		'-------------------------------------------------------
		'   Grid のデータタイプの設定
		'       Columns :   工種C
		'                   : 単位   Col = 8
		'                   : 精度   Col = 9
		'-------------------------------------------------------
		TDBGrid工種名選択.Splits(0).DisplayColumns("工種番号").DataColumn.DataWidth = 4
		' DataWidth caps how many characters can be typed into a cell: 6 for 単位 and 1 for 精度.
		' Together with BeforeColUpdate, this leaves 1 or 2 as the only accepted precision.
		TDBGrid工種名選択.Splits(0).DisplayColumns("単位").DataColumn.DataWidth = 6
		TDBGrid工種名選択.Splits(0).DisplayColumns("精度").DataColumn.DataWidth = 1

		TDBGrid工種名選択.Splits(0).DisplayColumns("土積調書").Style.ForeColor = Color.FromArgb(0, 192, 0)

		'-------------------------------------------------------
		'   Grid ColHeading Style Center
		'-------------------------------------------------------
		For lop = 0 To 20
			TDBGrid工種名選択.Splits(0).DisplayColumns(lop).HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
			TDBGrid工種名選択.Splits(0).DisplayColumns(lop).HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Center
		Next
		' The soil headings are top-aligned, while all other headings stay centred.
		TDBGrid工種名選択.Splits(0).DisplayColumns(10).HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Top
		TDBGrid工種名選択.Splits(0).DisplayColumns(11).HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Top
		TDBGrid工種名選択.Splits(0).DisplayColumns(12).HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Top
		TDBGrid工種名選択.Splits(0).DisplayColumns(13).HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Top
		TDBGrid工種名選択.Splits(0).DisplayColumns(14).HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Top
		TDBGrid工種名選択.Splits(0).DisplayColumns(15).HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Top
		TDBGrid工種名選択.Splits(0).DisplayColumns(16).HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Top

		For lop = 0 To 20
			Select Case lop
				' By loInsert's field order these columns hold bytSekkeijyotai, strKosyuShort1 to
				' 3, intSeqNo, blnHenshinFlg, strSekisanBunrui and strSCode. They are kept in the
				' grid so they can be saved, but they are never shown.
				Case 0, 5, 6, 7, 17, 18, 19, 20
					TDBGrid工種名選択.Splits(0).DisplayColumns(lop).Visible = False
			End Select
		Next

		'-------------------------------------------------------
		'  Mode  = 移動の場合
		'-------------------------------------------------------
		TDBGrid工種名選択.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None

		' 2008.8.11
		If dataMode = 1 Then '普通土なら
			' When dataMode is 1, the 土積調書 column is hidden together with its labels and panel.
			lblMaru.Visible = False
			lblコメント.Visible = False
			Panel1.Visible = False
			TDBGrid工種名選択.Splits(0).DisplayColumns("土積調書").Visible = False
		End If

		'------------------------------------------------
		'   'フォーカスを移動させる方向を決定します
		'------------------------------------------------
		TDBGrid工種名選択.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown

		'------------------------------------------------
		'   'セルの区画線の種類を設定します
		'------------------------------------------------
		TDBGrid工種名選択.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRowRaiseCell

		'-------------------------
		'   ウィンドウ表示位置の移動
		'-------------------------
		'// 2015/02/10 ==============================================================start
		Call WindowPOsi(Me)
		'// 2015/02/10 ==============================================================end

		frmKOSYUSENTAKU2.Show()     '   テーブル定義一覧

	End Sub

	'----------------------------------------------------------------
	'   ロールアウトシーケンス番号の更新
	'［　戻り値　］　　なし
	'	  引数     : (In)   wk設計状態, wk工種順番, wkSeqNo
	'*******************************************************************
	Private Sub loUpdate(ByVal wk設計状態 As Integer, ByVal wk工種順番 As Integer, ByVal wkSeqNo As Integer)
		'------------------------
		' Activex ADO
		'------------------------
		Dim wkCnn As New OleDb.OleDbConnection                      '   ActiveX Data Object Connection Instance
		' Sets intSeqNo on every dat_Kosyu_Tmp row that matches both the design state and the
		' work-type order, through its own connection. Any number of rows may match, and a match
		' of zero rows changes nothing.
		Dim wkCmd As New OleDb.OleDbCommand                         '   ActiveX Data Object Command Instance

		wkCnn = New OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
		wkCnn.Open()
		wkCmd = wkCnn.CreateCommand
		Dim wkStr As String = ""
		wkStr = "UPDATE dat_Kosyu_Tmp " & _
				"SET intSeqNo = " & wkSeqNo & " " & _
				"WHERE bytSekkeijyotai = " & wk設計状態 & " " & _
				"AND intKosyuJyun = " & wk工種順番
		wkCmd.CommandText = wkStr
		Call wkCmd.ExecuteNonQuery()
		'------------------------
		' Activex ADO
		'------------------------
		wkCnn.Close()
		wkCnn.Dispose()
	End Sub


	'----------------------------------------------------------------
	'   既存の工種データ抽出
	'［　戻り値　］　　なし
	'	  引数     : (In)   なし
	'*******************************************************************
	Private Sub loExtraction()
		'------------------------
		' Activex ADO
		'------------------------
		Dim wkCnn As New OleDb.OleDbConnection                      '   ActiveX Data Object Connection Instance
		' Fills the grid from the scratch table for the current design state, so Load must refresh
		' dat_Kosyu_Tmp before calling it. The grid row index wkCou counts records from 0, so rows
		' appear in intKosyuJyun order whatever values that field holds.
		Dim wkCmd As New OleDb.OleDbCommand                         '   ActiveX Data Object Command Instance
		Dim wkRcds As OleDb.OleDbDataReader
		Dim wkStr As String
		Dim wkCou As Integer = 0
		'------------------------
		' Activex ADO
		'------------------------
		wkCnn = New OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
		wkCnn.Open()
		wkCmd = wkCnn.CreateCommand
		wkStr = "SELECT dat_Kosyu_Tmp.* From dat_Kosyu_Tmp " & _
				"WHERE dat_Kosyu_Tmp.bytSekkeijyotai = " & planMode & " " & _
				"ORDER BY dat_Kosyu_Tmp.intKosyuJyun;"
		wkCmd.CommandText = wkStr
		wkRcds = wkCmd.ExecuteReader(Data.CommandBehavior.SingleResult)         ' データレコードの読み込み

		If wkRcds.HasRows Then
			Do While wkRcds.Read
				' Each record first appends an empty grid row, and wkCou then addresses that row.
				TDBGrid工種名選択.Rows.Add()                                                    ' Row挿入
				TDBGrid工種名選択.Item(wkCou, "設計状態") = wkRcds.Item("bytSekkeijyotai")   ' 設計状態設定
				TDBGrid工種名選択.Item(wkCou, "順番") = wkRcds.Item("intKosyuJyun")          ' 工種順番の設定
				TDBGrid工種名選択.Item(wkCou, "工種番号") = wkRcds.Item("intKosyuID")        ' 工種番号の設定  1      
				TDBGrid工種名選択.Item(wkCou, "土積調書") = wkRcds("strCyoshoBunrui")
				TDBGrid工種名選択.Item(wkCou, "工種名") = wkRcds.Item("strKosyuName") ' 工種名
				TDBGrid工種名選択.Item(wkCou, "上段名称") = wkRcds.Item("strKosyuShort1")        ' 工種名の設定
				TDBGrid工種名選択.Item(wkCou, "中段名称") = wkRcds.Item("strKosyuShort2")        ' 工種名の設定
				TDBGrid工種名選択.Item(wkCou, "下段名称") = wkRcds.Item("strKosyuShort3")        ' 工種名の設定
				TDBGrid工種名選択.Item(wkCou, "単位") = wkRcds.Item("strTanni")              ' 単位
				TDBGrid工種名選択.Item(wkCou, "精度") = wkRcds.Item("strSeido")              ' 精度

				' strS1 to strS7 go to columns 10 to 16 by index, the same columns that Load
				' titles with the soil names in order.
				TDBGrid工種名選択.Item(wkCou, 10) = wkRcds.Item("strS1")
				TDBGrid工種名選択.Item(wkCou, 11) = wkRcds.Item("strS2")
				TDBGrid工種名選択.Item(wkCou, 12) = wkRcds.Item("strS3")
				TDBGrid工種名選択.Item(wkCou, 13) = wkRcds.Item("strS4")
				TDBGrid工種名選択.Item(wkCou, 14) = wkRcds.Item("strS5")
				TDBGrid工種名選択.Item(wkCou, 15) = wkRcds.Item("strS6")
				TDBGrid工種名選択.Item(wkCou, 16) = wkRcds.Item("strS7")
				TDBGrid工種名選択.Item(wkCou, "順") = wkRcds.Item("intSeqNo")     'シーケンス番号
				TDBGrid工種名選択.Item(wkCou, "偏心距離") = wkRcds.Item("blnHenshinFlg")
				TDBGrid工種名選択.Item(wkCou, "積算分類") = wkRcds.Item("strSekisanBunrui")
				TDBGrid工種名選択.Item(wkCou, "施工単価ｺｰﾄﾞ") = wkRcds.Item("strSCode")
				wkCou = wkCou + 1
			Loop
			wkRcds.Close()
		End If
		'------------------------
		' Activex ADO
		'------------------------
		wkCnn.Close()
		wkCnn.Dispose()
	End Sub

	'----------------------------------------------------------------
	'   表の削除
	'［　戻り値　］　　なし
	'	  引数     : (In)   wkTblNM:         表名
	'*******************************************************************
	Private Sub loDeleteTable(ByVal wkTblNM As String)
		'------------------------
		' Activex ADO
		'------------------------
		Dim wkCnn As New OleDb.OleDbConnection                      '   ActiveX Data Object Connection Instance
		' Removes every row of the named table but keeps its definition. The name is joined into
		' the SQL text, and every caller here passes a literal table name.
		Dim wkCmd As New OleDb.OleDbCommand                         '   ActiveX Data Object Command Instance

		wkCnn = New OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))            '   ActiveX データオブジェクト接続文字列
		wkCnn.Open()
		wkCmd = wkCnn.CreateCommand
		Dim wkStr As String = "DELETE FROM " & wkTblNM & ";"
		wkCmd.CommandText = wkStr
		Call wkCmd.ExecuteNonQuery()   ' データの削除

		'****************
		' Activex ADO
		'****************
		wkCnn.Close()
		wkCnn.Dispose()
	End Sub
	'----------------------------------------------------------------
	'   表の挿入    既存テーブルが無い場合
	'［　戻り値　］　　なし
	'	  引数     : (In)   wkTblNM:     元の表データ
	'	         : (In)   wkTblNM_IN:  テーブル保存先
	'*******************************************************************
	Private Sub loTableInsert(ByVal wkTblNM As String, ByVal wkTblNM_IN As String)
		'------------------------
		' Activex ADO
		'------------------------
		Dim wkCnn As New OleDb.OleDbConnection                      '   ActiveX Data Object Connection Instance
		' SELECT ... INTO creates wkTblNM_IN as a new table holding a copy of wkTblNM's rows. For
		' that reason Load calls it only after finding that the target table is missing.
		Dim wkCmd As New OleDb.OleDbCommand                         '   ActiveX Data Object Command Instance

		wkCnn = New OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))            '   ActiveX データオブジェクト接続文字列
		wkCnn.Open()
		wkCmd = wkCnn.CreateCommand
		Dim wkStr As String = "SELECT " & wkTblNM & ".* INTO " & wkTblNM_IN & " FROM " & wkTblNM & ";"
		wkCmd.CommandText = wkStr
		Call wkCmd.ExecuteNonQuery()   ' データの挿入

		'****************
		' Activex ADO
		'****************
		wkCnn.Close()
		wkCnn.Dispose()
	End Sub


	'----------------------------------------------------------------
	'   表の挿入    既存テーブルがある場合
	'［　戻り値　］　　なし
	'	  引数     : (In)   wkTblNM:     元の表データ
	'	         : (In)   wkTblNM_IN:  挿入先の表名
	'*******************************************************************
	Private Sub loRowInsert(ByVal wkTblNM As String, ByVal wkTblNM_IN As String)
		'------------------------
		' Activex ADO
		'------------------------
		Dim wkCnn As New OleDb.OleDbConnection                      '   ActiveX Data Object Connection Instance
		' Appends every row of wkTblNM to the existing table wkTblNM_IN, which must have matching
		' columns; DISTINCTROW is the Jet/Access keyword. Both callers here empty the target just
		' before, so rows are not doubled.
		Dim wkCmd As New OleDb.OleDbCommand                         '   ActiveX Data Object Command Instance

		wkCnn = New OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))                             '   ActiveX データオブジェクト接続文字列
		wkCnn.Open()
		wkCmd = wkCnn.CreateCommand
		Dim wkStr As String = "INSERT INTO " & wkTblNM_IN & " SELECT DISTINCTROW " & wkTblNM & ".* FROM " & wkTblNM & ";"
		wkCmd.CommandText = wkStr
		Call wkCmd.ExecuteNonQuery()                               ' データの挿入

		'****************
		' Activex ADO
		'****************
		wkCnn.Close()
		wkCnn.Dispose()
	End Sub

	'----------------------------------------------------------------
	'   新規行の挿入
	'［　戻り値　］　　なし
	'	  引数     : (In)   sender  コントロール本体
	'             : (In)   e       継承イベント
	'*******************************************************************
	Private Sub btn行挿入_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn行挿入.Click
		' Inserts a blank row above the current row after confirmation, then renumbers 順番.
		' btn_Click also handles this click and sets isUpdate, even when a guard below returns
		' early.
		Dim wkRow As Short
		Dim wkCou_1 As Short

		' A first cell that is empty while AllowAddNew is False is the state
		' KosyuSentaku_AllowAddNew sets for a grid holding a single empty row. In that state
		' nothing is inserted.
		If TDBGrid工種名選択.AllowAddNew = False And isInputDbNullOrEmpty(TDBGrid工種名選択.Item(0, 0)) Then
			'   最終行で挿入ボタンを押した場合
			TDBGrid工種名選択.Focus()                               '   フォーカスのセット処理
			Exit Sub
		End If
		' Nothing is inserted while the grid is adding a new row, when the grid is empty, or when
		' the current row has no 工種番号 (column 2).
		If TDBGrid工種名選択.AddNewMode <> C1.Win.C1TrueDBGrid.AddNewModeEnum.NoAddNew Then
			TDBGrid工種名選択.Focus()                               '   フォーカスのセット処理
			Exit Sub
		ElseIf TDBGrid工種名選択.RowCount = 0 Or isInputDbNullOrEmpty((TDBGrid工種名選択.Columns(2).Text)) Then
			TDBGrid工種名選択.Focus()                               '   フォーカスのセット処理
			Exit Sub
		ElseIf MsgBoxResult.Yes <> MsgBox("新規行を挿入します。よろしいですか？", _
		 MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) Then
			Exit Sub
		End If
		TDBGrid工種名選択.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee  'MarqueeStyle 

		If TDBGrid工種名選択.AddNewMode = C1.Win.C1TrueDBGrid.AddNewModeEnum.NoAddNew Then

			wkRow = TDBGrid工種名選択.FirstRow                        ' コントロールで最初の行の行インデックスを Long データ型として返したり、設定します。

			wkRow = TDBGrid工種名選択.Row                             ' コントロールの行インデックスを返したり、設定します。  

			' The new DataRow goes in at the current row index, which pushes that row and every
			' row below it down by one.
			Dim newRow As DataRow = TDBGrid工種名選択.NewRow()

			TDBGrid工種名選択.Rows.InsertAt(newRow, wkRow)
			TDBGrid工種名選択.Update()
			' Renumbers 順番 from 1 to n by grid position. For example, with rows 1, 2, 3 and the
			' cursor on the second row, the blank row lands at index 1 and the four rows become 1,
			' 2, 3, 4; the old second row is now 3.
			For wkCou_1 = 0 To TDBGrid工種名選択.RowCount - 1              '//  2009.01.14
				TDBGrid工種名選択.Item(wkCou_1, "順番") = wkCou_1 + 1
			Next
			TDBGrid工種名選択.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRowRaiseCell       'MarqueeStyle 

			TDBGrid工種名選択.Focus()                               '   フォーカスのセット処理
			TDBGrid工種名選択.Col = 1
			TDBGrid工種名選択.Row = wkRow
		End If

	End Sub

	'----------------------------------------------------------------
	'   コントロール制御
	'［　戻り値　］　　工種データの行数
	'	  引数     : (In)   なし
	'*******************************************************************
	Public Function KosyuSentaku_AllowAddNew()

		' Adding rows is switched off only when the grid holds exactly one row whose first cell is
		' "", and that row then becomes current. The function is declared without As, so under
		' Option Strict Off it returns Object.
		If TDBGrid工種名選択.Item(0, 0) = "" And TDBGrid工種名選択.RowCount = 1 Then
			TDBGrid工種名選択.AllowAddNew = False
			TDBGrid工種名選択.Bookmark = 0
		Else
			TDBGrid工種名選択.AllowAddNew = True
		End If

		' Returns 0 when the first cell is "", otherwise RowCount. For example, four rows with a
		' design state in row 0 return 4.
		If TDBGrid工種名選択.Item(0, 0) = "" Then
			KosyuSentaku_AllowAddNew = 0
		Else
			KosyuSentaku_AllowAddNew = TDBGrid工種名選択.RowCount
		End If
	End Function
	'----------------------------------------------------------------
	'   行移動チェック処理
	'［　戻り値　］　　なし
	'	  引数     : (In)   sender  コントロール本体
	'             : (In)   e       継承イベント
	'*******************************************************************
	Private Sub opt行移動_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk行移動.CheckedChanged
		' With one row or none there is nothing to move, so the box is cleared again. That
		' re-fires this handler, which finds the same count and clears a box that is already
		' clear, so no further event is raised.
		If TDBGrid工種名選択.RowCount <= 1 Then                          '  空行を除いて、行が全くない場合（あとどちらかの変更は可）
			chk行移動.Checked = False
			TDBGrid工種名選択.Focus()                               '   フォーカスのセット処理
		Else
			Select Case chk行移動.Checked
				Case True
					With frmKOSYUSENTAKU2
						.Visible = False
					End With
					' This form stays disabled and frmKOSYUSENTAKU2 stays hidden while
					' frmKOSYUSENTAKU3 is shown for the move.
					Me.Enabled = False                  ' 2008.8.8
					frmKOSYUSENTAKU3.Show()
				Case False
					TDBGrid工種名選択.Focus()                           '   フォーカスのセット処理
			End Select
		End If
	End Sub

	'----------------------------------------------------------------
	'   追加ボタンON
	'［　戻り値　］　　なし
	'	  引数     : (In)   sender  コントロール本体
	'             : (In)   e       継承イベント
	'*******************************************************************
	Private Sub btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk行移動.Click, btn行削除.Click, btn行挿入.Click, chk精度変更.Click, chk単位変更.Click
		' Shares its Click events with the row and mode handlers. Any of these clicks therefore
		' marks the data as changed, even when the matching handler later returns early or the
		' user declines its prompt.
		isUpdate = True
	End Sub

	'----------------------------------------------------------------
	'   行削除ボタン処理
	'［　戻り値　］　　なし
	'	  引数     : (In)   sender  コントロール本体
	'             : (In)   e       継承イベント
	'*******************************************************************
	Private Sub btn行削除_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn行削除.Click
		' Deletes the current row after one prompt, or after two prompts when the row has a 工種番号.
		' It then renumbers 順番 and refreshes frmKOSYUSENTAKU2's grid.
		Dim wkRow As Short
		Dim wkCou_2 As Short

		If TDBGrid工種名選択.RowCount = 0 Then
			TDBGrid工種名選択.Focus()                           'フォーカスのセット処理
			Exit Sub
		ElseIf IsDBNull(TDBGrid工種名選択.Bookmark) Then
			TDBGrid工種名選択.Focus()                           'フォーカスのセット処理
			Exit Sub
		Else
			' Ends any cell edit before the row checks and the removal.
			TDBGrid工種名選択.EditActive = False
			If TDBGrid工種名選択.AllowAddNew = False And TDBGrid工種名選択.Item(0, 0).ToString = "" Then          '  最終行で削除ボタンを押した場合
				TDBGrid工種名選択.Focus()                               '   フォーカスのセット処理
				Exit Sub
			ElseIf TDBGrid工種名選択.AddNewMode <> C1.Win.C1TrueDBGrid.AddNewModeEnum.NoAddNew Then               '  追加のイベントの変更（挿入ボタン操作中の場合）
				TDBGrid工種名選択.Focus()
				Exit Sub
			ElseIf MsgBoxResult.No <> MsgBox("行を削除します。よろしいですか？", _
			 MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) Then
				' The test on the line above, MsgBoxResult.No <> ..., means Yes was chosen. OrElse
				' skips the second prompt for a row without a 工種番号, so an empty row is removed
				' after a single Yes.
				If isInputDbNullOrEmpty(TDBGrid工種名選択.Columns(2).Text) OrElse MsgBoxResult.No <> MsgBox("データも削除されます。よろしいですか？", _
				 MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) Then
					wkRow = TDBGrid工種名選択.Row                               ' コントロールの行インデックスを返したり、設定します。  
					TDBGrid工種名選択.Rows.RemoveAt(wkRow)
					' Renumbers 順番 after the removal. For example, deleting the second of rows 1,
					' 2, 3, 4 leaves rows numbered 1, 2, 3.
					For wkCou_2 = 0 To TDBGrid工種名選択.RowCount - 1              '//  2009.01.14
						TDBGrid工種名選択.Item(wkCou_2, "順番") = wkCou_2 + 1
					Next
					frmKOSYUSENTAKU2.TDBGrid.Refresh()


					TDBGrid工種名選択.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRowRaiseCell 'MarqueeStyle
					TDBGrid工種名選択.Focus()                           'フォーカスのセット処理
				End If
			End If

		End If
	End Sub

	'----------------------------------------------------------------
	'   単位変更チェックボックス処理
	'［　戻り値　］　　なし
	'	  引数     : (In)   sender  コントロール本体
	'             : (In)   e       継承イベント
	'*******************************************************************
	Private Sub opt単位変換_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk単位変更.CheckedChanged

		' Turns unit-edit mode on or off. In this mode only 単位 is unlocked, the other buttons and
		' modes are disabled, frmKOSYUSENTAKU2 is hidden, and RowColChange keeps the cursor on 単位.
		' That last point is what lets the Col test below tell entering the mode from leaving it.
		If TDBGrid工種名選択.RowCount = 0 Then
			chk単位変更.Checked = False
			TDBGrid工種名選択.Focus()                           'フォーカスのセット処理
			Exit Sub
		ElseIf TDBGrid工種名選択.Col <> tdbgCellColKoshuAddCheckbox.Tanni Then
			If TDBGrid工種名選択.AllowAddNew = False And TDBGrid工種名選択.Item(0, 0).ToString = "" Then          '  最終行で削除ボタンを押した場合
				chk行移動.Enabled = True
				chk精度変更.Enabled = True
				' Clearing the box re-fires this handler, which finds it unchecked with Col still
				' not 単位 and does nothing.
				chk単位変更.Checked = False
				TDBGrid工種名選択.Focus()                               '   フォーカスのセット処理
				Exit Sub
			ElseIf chk単位変更.Checked = True Then
				If MsgBoxResult.Yes = MsgBox("単位の変更を行いますか？", _
				 MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) Then
					With frmKOSYUSENTAKU2
						.Visible = False
					End With

					TDBGrid工種名選択.Splits(0).DisplayColumns("単位").Locked = False
					TDBGrid工種名選択.Splits(0).DisplayColumns("工種番号").Locked = True

					TDBGrid工種名選択.Col = tdbgCellColKoshuAddCheckbox.Tanni       '単位に移動

					' When the current row's 単位 is null or empty, for example on the blank add-new
					' row, the cursor moves up one row.
					If IsDBNull(TDBGrid工種名選択.Item(TDBGrid工種名選択.Row, TDBGrid工種名選択.Col)) Then         ' 現セルの内容がNULLの場合
						TDBGrid工種名選択.Row = TDBGrid工種名選択.Row - 1
					ElseIf TDBGrid工種名選択.Item(TDBGrid工種名選択.Row, TDBGrid工種名選択.Col).ToString = "" Then  '現セルが空白の場合
						TDBGrid工種名選択.Row = TDBGrid工種名選択.Row - 1
					End If

					' New rows cannot be added while the mode is on; leaving the mode allows them
					' again.
					TDBGrid工種名選択.AllowAddNew = False
					TDBGrid工種名選択.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow 'MarqueeStyle
					TDBGrid工種名選択.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRowRaiseCell               'MarqueeStyle
					TDBGrid工種名選択.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
					btn行挿入.Enabled = False
					btn行削除.Enabled = False
					btn終了.Enabled = False
					btnキャンセル.Enabled = False
					chk行移動.Enabled = False
					chk精度変更.Enabled = False
				Else
					' Declining unchecks the box. The re-fired handler lands in this same branch
					' with the box clear and does nothing.
					chk単位変更.Checked = False
				End If

			End If
		ElseIf chk単位変更.Checked = False Then
			'"****Grid修正****"
			If MsgBoxResult.Yes = MsgBox("単位の変更を終了します。よろしいですか？", _
			 MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) Then
				' Reached only when the column is 単位 (mode on) and the box was just cleared. Any
				' pending cell changes are written before 単位 is locked again.
				If TDBGrid工種名選択.DataChanged = True Then
					TDBGrid工種名選択.Update()
				End If
				TDBGrid工種名選択.Splits(0).DisplayColumns("単位").Locked = True
				TDBGrid工種名選択.Splits(0).DisplayColumns("工種番号").Locked = False
				TDBGrid工種名選択.Col = tdbgCellColKoshuAddCheckbox.Koshu
				TDBGrid工種名選択.AllowAddNew = True
				TDBGrid工種名選択.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRowRaiseCell               'MarqueeStyle
				' Enter now moves right, unlike the MoveDown that Load sets and that was used
				' while the mode was on.
				TDBGrid工種名選択.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveRight
				btn行挿入.Enabled = True
				btn行削除.Enabled = True
				btn終了.Enabled = True
				btnキャンセル.Enabled = True
				chk行移動.Enabled = True
				chk精度変更.Enabled = True
				frmKOSYUSENTAKU2.Visible = True
			Else
				' Declining re-checks the box. The re-fired handler sees Col = 単位 with the box
				' checked, matches no branch and only refocuses the grid.
				chk単位変更.Checked = True
			End If
		End If
		TDBGrid工種名選択.Focus()                         'フォーカスのセット処理
	End Sub
	'----------------------------------------------------------------
	'   精度変更チェックボックス処理
	'［　戻り値　］　　なし
	'	  引数     : (In)   sender  コントロール本体
	'             : (In)   e       継承イベント
	'*******************************************************************
	Private Sub opt精度変更_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk精度変更.CheckedChanged

		' Follows the same pattern as the unit mode, but for the 精度 column. Entering unlocks 精度,
		' locks 工種番号, disables the other controls and hides frmKOSYUSENTAKU2. Clearing the box
		' while the cursor sits on 精度 undoes all of it.
		If TDBGrid工種名選択.RowCount = 0 Then
			chk精度変更.Checked = False
			TDBGrid工種名選択.Focus()                           'フォーカスのセット処理
			Exit Sub
		ElseIf TDBGrid工種名選択.Col <> tdbgCellColKoshuAddCheckbox.Seido Then
			If TDBGrid工種名選択.AllowAddNew = False And TDBGrid工種名選択.Item(0, 0).ToString = "" Then          '  最終行で削除ボタンを押した場合
				chk精度変更.Checked = False
				TDBGrid工種名選択.Focus()                               '   フォーカスのセット処理
				Exit Sub
			ElseIf chk精度変更.Checked = True Then
				If MsgBoxResult.Yes = MsgBox("精度の変更を行いますか？", _
				 MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) Then

					With frmKOSYUSENTAKU2
						.Visible = False
					End With

					TDBGrid工種名選択.Splits(0).DisplayColumns("精度").Locked = False
					TDBGrid工種名選択.Splits(0).DisplayColumns("工種番号").Locked = True

					TDBGrid工種名選択.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow    'MarqueeStyle
					TDBGrid工種名選択.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRowRaiseCell                   'MarqueeStyle

					' An empty cell in the current row moves the cursor up one row before the
					' cursor is moved to 精度.
					If IsDBNull(TDBGrid工種名選択.Item(TDBGrid工種名選択.Row, TDBGrid工種名選択.Col)) Then                               ' 現セルの内容がNULLの場合
						TDBGrid工種名選択.Row = TDBGrid工種名選択.Row - 1
					ElseIf TDBGrid工種名選択.Item(TDBGrid工種名選択.Row, TDBGrid工種名選択.Col).ToString = "" Then                      '  現セルが空白の場合
						TDBGrid工種名選択.Row = TDBGrid工種名選択.Row - 1
					End If

					TDBGrid工種名選択.Col = tdbgCellColKoshuAddCheckbox.Seido                    '精度に移動

					TDBGrid工種名選択.AllowAddNew = False
					TDBGrid工種名選択.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
					btn行挿入.Enabled = False
					btn行削除.Enabled = False
					btn終了.Enabled = False
					btnキャンセル.Enabled = False
					chk行移動.Enabled = False
					chk単位変更.Enabled = False
				Else
					chk精度変更.Checked = False
				End If

			End If
		ElseIf chk精度変更.Checked = False Then
			'精度の場合
			If MsgBoxResult.Yes = MsgBox("精度の変更を終了します。よろしいですか？", _
			 MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) Then
				' Reached only with the cursor on 精度 and the box just cleared. Pending edits are
				' written before the column is locked again.
				If TDBGrid工種名選択.DataChanged = True Then                                       '  データ内容に変更があった場合
					TDBGrid工種名選択.Update()                                                            '  表示を保持するためにコント－ロールを更新します。
				End If

				TDBGrid工種名選択.Splits(0).DisplayColumns("精度").Locked = True
				TDBGrid工種名選択.Splits(0).DisplayColumns("工種番号").Locked = False

				TDBGrid工種名選択.Col = tdbgCellColKoshuAddCheckbox.Koshu                            '工種番号に移動
				TDBGrid工種名選択.AllowAddNew = True
				TDBGrid工種名選択.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveRight
				btn行挿入.Enabled = True
				btn行削除.Enabled = True
				btn終了.Enabled = True
				btnキャンセル.Enabled = True
				chk行移動.Enabled = True
				chk単位変更.Enabled = True
				' frmKOSYUSENTAKU2 becomes visible again, serving as the lookup for new 工種番号
				' entries.
				frmKOSYUSENTAKU2.Visible = True
			Else
				chk精度変更.Checked = True
			End If
		End If
		TDBGrid工種名選択.Focus()       'フォーカスのセット処理
	End Sub

	'----------------------------------------------------------------
	'   終了処理
	'［　戻り値　］　　なし
	'	  引数     : (In)   sender  コントロール本体
	'             : (In)   e       継承イベント
	'*******************************************************************
	Private Sub btn終了_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn終了.Click
		' Saves after validation and then closes. The grid is written into dat_Kosyu_Tmp, and the
		' whole scratch table then replaces dat_Kosyu. Every early Exit Sub happens before any
		' database write.
		Dim wkCou_3 As Integer
		Dim wkCou_1 As Integer
		Dim lop As Integer

		If MsgBoxResult.Yes = MsgBox("工種名データを（更新）保存し終了します。よろしいですか？", _
		 MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) Then

			' wkCou_3 picks grid rows 0 and 1 for this test: a row with a design state but no 工種番号
			' stops the save.
			For wkCou_3 = 0 To 1
				For lop = 0 To TDBGrid工種名選択.RowCount - 1
					If TDBGrid工種名選択.Item(wkCou_3, "設計状態").ToString <> "" And TDBGrid工種名選択.Item(wkCou_3, "工種番号").ToString = "" Then
						MsgBox("データが正しく入力されていません。確認してください。", _
						 MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, My.Application.Info.Title)
						Exit Sub
					End If
				Next
			Next
			System.Windows.Forms.Cursor.Current = Cursors.WaitCursor   '   砂時計

			' At least the first row must hold a 工種番号.
			If IsDBNull(TDBGrid工種名選択.Item(0, "工種番号")) OrElse (TDBGrid工種名選択.Item(0, "工種番号").ToString = "") Then
				MsgBox("保存終了のためには、工種データを１つ以上選択する必要があります。", _
				 MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, My.Application.Info.Title)
				Exit Sub
			End If


			' Every row must hold a 工種番号. The first row without one becomes the current cell so
			' the user can fix it.
			For lop = 0 To TDBGrid工種名選択.RowCount - 1
				If IsDBNull(TDBGrid工種名選択.Item(lop, "工種番号")) OrElse TDBGrid工種名選択.Item(lop, "工種番号").ToString = "" Then
					MsgBox("データが正しく入力されていません。確認してください。", _
					 MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, My.Application.Info.Title)
					TDBGrid工種名選択.Col = tdbgCellColKoshuAddCheckbox.Koshu                '   入力時に変更セル位置の移動
					TDBGrid工種名選択.Row = lop
					TDBGrid工種名選択.Focus()
					Exit Sub
				End If
			Next


			'------------------------
			' Activex ADO
			'------------------------
			Dim wkCnn As New OleDb.OleDbConnection                      ' ActiveX Data Object Connection Instance
			Dim wkCmd As New OleDb.OleDbCommand                         ' ActiveX Data Object Command Instance
			Dim wkStr As String


			'-----------------------------------------------------------------
			'   レコードの有無のチェック
			'-----------------------------------------------------------------
			wkCnn = New OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))        '   ActiveX データオブジェクト接続文字列
			wkCnn.Open()
			wkCmd = wkCnn.CreateCommand

			' dat_Kosyu_Tmp may hold rows of other design states. Only this state's rows are
			' cleared and rewritten, so the other states' rows pass unchanged into dat_Kosyu.
			wkStr = "SELECT dat_Kosyu_Tmp.* From dat_Kosyu_Tmp " & _
					"WHERE (((dat_Kosyu_Tmp.bytSekkeijyotai)=" & planMode & "));"
			wkCmd.CommandText = wkStr
			' A reader is opened here only to test HasRows. loDelete performs the deletion through
			' its own connection.
			If wkCmd.ExecuteReader(Data.CommandBehavior.SingleResult).HasRows Then
				Call loDelete()
			End If
			wkCnn.Close()
			wkCnn.Dispose()

			'------------------------
			' Activex ADO
			'------------------------
			wkCnn = New OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))          '   ActiveX データオブジェクト接続文字列
			wkCnn.Open()
			'------------------------------------------------------------------
			'	データの書き込み
			'------------------------------------------------------------------
			wkCmd = wkCnn.CreateCommand

			' Each grid row becomes one INSERT through loInsert, in grid order. The 工種番号 test
			' repeats the validation above.
			For wkCou_1 = 0 To TDBGrid工種名選択.RowCount - 1
				If TDBGrid工種名選択.Item(wkCou_1, "工種番号").ToString <> "" Then
					Call loInsert(wkCou_1)
				End If
			Next

			' 2008.8.8 古いテーブル削除
			Dim dt As DataTable = wkCnn.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
			' Empties dat_Kosyu when it exists. The append below then copies every scratch row
			' into it, all design states included.
			For lop = 0 To dt.Rows.Count - 1
				If dt.Rows(lop).Item("TABLE_NAME") = "dat_Kosyu" Then
					'   データがある場合
					Call loDeleteTable("dat_Kosyu")
					Exit For
				End If
			Next

			Call loRowInsert("dat_Kosyu_Tmp", "dat_Kosyu")  '   dat_Kosyu_Tmp　を　detKosyuに上書き

			'------------------------
			' Activex ADO
			'------------------------
			wkCnn.Close()
			wkCnn.Dispose()
			'------------------------
			'   後片付け
			'------------------------
			Select Case dataMode                           ' 施工・検測
				' Marks the process step as done for this design state. The step number depends on
				' dataMode, 4 for 0 and 23 for 1, and any other dataMode value records nothing.
				Case 0
					Call setProcState(planMode, 4, 1)       ' プロセス状態の更新
				Case 1
					Call setProcState(planMode, 23, 1)       ' プロセス状態の更新
			End Select

			TableDefs_Del("dat_Kosyu_Tmp")

			'------------
			' 終了処理
			'------------
			frmKOSYUSENTAKU2.Close()

			' FormCloseMode 1 makes FormClosing let this Close through instead of sending it to
			' the cancel logic. It is reset straight afterwards.
			FormCloseMode = 1
			Me.Close()
			FormCloseMode = 0

			frmMainmenu.Show()  '   メインメニュー
		End If

	End Sub

	'// ****************************************************************************************
	'	機能：	工種データ(dat_Kousyu)の削除	
	'	引数：	なし
	'	戻値：	なし	
	'// ****************************************************************************************
	Private Sub loDelete()
		'//-----------------------------------------------------------------
		'//	データの削除
		'//-----------------------------------------------------------------
		Dim wkCnn As New OleDb.OleDbConnection                                  ' ActiveX Data Object Connection Instance
		' Removes only the rows of the current planMode from dat_Kosyu_Tmp; rows of other design
		' states stay in place.
		Dim wkCmd As New OleDb.OleDbCommand                                     ' ActiveX Data Object Command Instance
		Dim wkStr As String

		wkCnn = New OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))           '   ActiveX データオブジェクト接続文字列
		wkCnn.Open()
		wkCmd = wkCnn.CreateCommand

		wkStr = "DELETE dat_Kosyu_Tmp.* From dat_Kosyu_Tmp " & _
				"WHERE (((dat_Kosyu_Tmp.bytSekkeijyotai)=" & planMode & "));"
		wkCmd.CommandText = wkStr
		Call wkCmd.ExecuteNonQuery()

		wkCnn.Close()
		wkCnn.Dispose()

	End Sub


	'// ****************************************************************************************
	'	機能：	工種データ(dat_Kousyu)の新規挿入	
	'	引数：	wkLop	：行位置
	'	戻値：	なし	
	'// ****************************************************************************************
	Private Sub loInsert(ByVal wkLop As Integer)
		' Writes grid row wkLop as one record of dat_Kosyu_Tmp. Grid column i feeds the i-th field
		' of the list below, so the grid's column order must match it: 0 bytSekkeijyotai, 1
		' intKosyuJyun, 2 intKosyuID, 8 strTanni, 9 strSeido, 10 to 16 strS1 to strS7, 17
		' intSeqNo, 18 blnHenshinFlg.
		Dim lokCOU As Integer
		'//-----------------------------------------------------------------
		'//	データの挿入
		'//-----------------------------------------------------------------
		Dim wkCnn As New OleDb.OleDbConnection                                  ' ActiveX Data Object Connection Instance
		Dim wkCmd As New OleDb.OleDbCommand                                     ' ActiveX Data Object Command Instance
		Dim wkStr As String                                                     '   文字列

		wkCnn = New OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
		wkCnn.Open()
		wkCmd = wkCnn.CreateCommand

		' INSERT ... SELECT with placeholders and no FROM inserts a single row of values. OLE DB
		' binds ? parameters by position, not by name, so the order in which they are added is
		' what counts.
		wkStr = "INSERT INTO dat_Kosyu_Tmp ( bytSekkeijyotai, intKosyuJyun, intKosyuID, strCyoshoBunrui, strKosyuName, " & _
				"strKosyuShort1, strKosyuShort2, strKosyuShort3, strTanni, strSeido, strS1, strS2, strS3, strS4, strS5, " & _
				"strS6, strS7, intSeqNo, blnHenshinFlg, strSekisanBunrui, strSCode ) " & _
				"SELECT DISTINCTROW ?"
		' p0 passes the design-state cell unchanged.
		wkCmd.Parameters.AddWithValue("p0", TDBGrid工種名選択.Item(wkLop, 0))

		' Adds p1 to p20 and one matching ", ?" for each, giving 21 placeholders for the 21
		' fields.
		For lokCOU = 1 To 20
			Select Case lokCOU
				' Columns 1, 2, 17 and 18 (intKosyuJyun, intKosyuID, intSeqNo, blnHenshinFlg) keep
				' their cell values. Every other column is sent through ToString, so a DBNull cell
				' becomes an empty string.
				Case 1, 2, 17, 18 : wkCmd.Parameters.AddWithValue("p" & lokCOU, TDBGrid工種名選択.Item(wkLop, lokCOU))
				Case Else : wkCmd.Parameters.AddWithValue("p" & lokCOU, TDBGrid工種名選択.Item(wkLop, lokCOU).ToString)
			End Select
			wkStr = wkStr & ", ?"
		Next

		wkStr = wkStr & ";"

		wkCmd.CommandText = wkStr
		Call wkCmd.ExecuteNonQuery()

		wkCnn.Close()
		wkCnn.Dispose()

	End Sub

	'----------------------------------------------------------------
	'   キャンセルボタン処理
	'［　戻り値　］　　なし
	'	  引数     : (In)   sender  コントロール本体
	'             : (In)   e       継承イベント
	'*******************************************************************
	Private Sub btnキャンセル_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnキャンセル.Click
		'------------------------
		' Activex ADO
		'------------------------
		Dim wkCnn As New OleDb.OleDbConnection                      '   ActiveX Data Object Connection Instance
		' Discards the session. dat_Kosyu is never written here, so every edit made since Load is
		' lost. When isUpdate is False there is no prompt.
		Dim wkCmd As New OleDb.OleDbCommand                         '   ActiveX Data Object Command Instance
		Dim lop As Integer = 0

		'---------------------------------------------------------------------------
		'   挿入・変更がない場合はダイアログ確認無し、キャンセル処理して戻る
		'---------------------------------------------------------------------------
		If isUpdate = True Then
			If MsgBoxResult.Yes <> MsgBox("工種名データの変更をキャンセルします。よろしいですか？", _
			 MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) Then
				Exit Sub
			End If
		End If

		System.Windows.Forms.Cursor.Current = Cursors.WaitCursor   '   砂時計

		'----------------------------------------------------------------------------
		'   掘削工事データにテーブルがある場合削除
		'----------------------------------------------------------------------------
		wkCnn = New OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
		wkCnn.Open()
		wkCmd = wkCnn.CreateCommand


		' 2008.8.8 古いテーブル削除
		Dim dt As DataTable = wkCnn.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
		' Same existence check as in Load. Only the rows are deleted here; the table definition is
		' left to TableDefs_Del.
		For lop = 0 To dt.Rows.Count - 1
			If dt.Rows(lop).Item("TABLE_NAME") = "dat_Kosyu_Tmp" Then
				'   データがある場合
				Call loDeleteTable("dat_Kosyu_Tmp")
				Exit For
			End If
		Next
		dt.Dispose()
		wkCnn.Close()
		wkCnn.Dispose()

		TableDefs_Del("dat_Kosyu_Tmp")            ' クイックレポートのためのテーブルの削除

		'----------------------------------------------------------------------------
		'   工種選択2のフォーム消去
		'----------------------------------------------------------------------------
		frmKOSYUSENTAKU2.Close()
		' FormCloseMode 1 lets this Close pass through FormClosing. Without it, the close would be
		' routed back into this handler.
		FormCloseMode = 1
		Me.Close()
		FormCloseMode = 0

		frmMainmenu.Show()  '   メインメニュー
	End Sub

	'------------------------------------------------------------------------------------
	'   フォームの非表示化
	'------------------------------------------------------------------------------------
	Private Sub frmKOSYUSENTAKU_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

		'------------------------------------------------------------------------------------
		'   処理分岐
		'------------------------------------------------------------------------------------
		If FormCloseMode = 0 AndAlso isAbort = False Then
			'   フォーム終了ではない場合
			If Me.Visible = False Then
				'   終了ではなく、ただの非表示の場合
				Me.Visible = True
			End If
			' A close not started by save or cancel (FormCloseMode 0 and isAbort False), such as
			' the title-bar close button, runs the cancel logic with its prompt instead. A hidden
			' form is made visible again first, and e.Cancel then stops this close attempt.
			btnキャンセル.PerformClick()
			e.Cancel = True
		Else
			' Closes started by save or cancel (FormCloseMode 1), or with isAbort set, go through
			' WindowChenge and then close normally.
			WindowChenge(Me)
		End If

	End Sub
	'----------------------------------------------------------------
	'   セルに入力(更新)された後処理
	'［　戻り値　］　　なし
	'	  引数     : (In)   sender  コントロール本体
	'             : (In)   e       継承イベント
	'*******************************************************************

	Private Sub TDBGrid工種名選択_AfterColEdit(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles TDBGrid工種名選択.AfterColEdit
		'-------------------------
		'   変数宣言
		'-------------------------
		Dim wk列 As Integer = TDBGrid工種名選択.Col
		' After a 工種番号 edit, compares the new number with loKoushuNo saved by ColEdit; an
		' unchanged number does nothing.
		Dim wk行 As Integer = TDBGrid工種名選択.Row
		Dim wk順 As Integer = 0

		isUpdate = True

		'-------------------------
		'   工種番号のセル
		'-------------------------
		If wk列 = tdbgCellColKoshuAddCheckbox.Koshu Then
			If TDBGrid工種名選択.Item(wk行, "工種番号").ToString = loKoushuNo Then
			Else
				' A row without 工種名 is new. Its number is looked up as text in frmKOSYUSENTAKU2's
				' grid, and the first match fills every field of the row, design state included.
				If IsDBNull(TDBGrid工種名選択.Item(wk行, "工種名")) OrElse TDBGrid工種名選択.Item(wk行, "工種名").ToString = "" Then
					For lop As Integer = 0 To (frmKOSYUSENTAKU2.TDBGrid.RowCount - 1)
						If TDBGrid工種名選択.Item(wk行, "工種番号").ToString = frmKOSYUSENTAKU2.TDBGrid.Item(lop, "工種番号").ToString Then
							TDBGrid工種名選択.Item(wk行, "設計状態") = planMode
							TDBGrid工種名選択.Item(wk行, "工種番号") = frmKOSYUSENTAKU2.TDBGrid.Item(lop, tdbgCellCol.Koshu)
							TDBGrid工種名選択.Item(wk行, "土積調書") = frmKOSYUSENTAKU2.TDBGrid.Item(lop, tdbgCellCol.cyoshoBunrui)
							TDBGrid工種名選択.Item(wk行, "工種名") = frmKOSYUSENTAKU2.TDBGrid.Item(lop, tdbgCellCol.KoshuName)
							TDBGrid工種名選択.Item(wk行, "上段名称") = frmKOSYUSENTAKU2.TDBGrid.Item(lop, tdbgCellCol.Short3段1)
							TDBGrid工種名選択.Item(wk行, "中段名称") = frmKOSYUSENTAKU2.TDBGrid.Item(lop, tdbgCellCol.Short3段2)
							TDBGrid工種名選択.Item(wk行, "下段名称") = frmKOSYUSENTAKU2.TDBGrid.Item(lop, tdbgCellCol.Short3段3)
							TDBGrid工種名選択.Item(wk行, "単位") = frmKOSYUSENTAKU2.TDBGrid.Item(lop, tdbgCellCol.Tanni)
							TDBGrid工種名選択.Item(wk行, "精度") = frmKOSYUSENTAKU2.TDBGrid.Item(lop, tdbgCellCol.Seido)
							TDBGrid工種名選択.Item(wk行, 10) = frmKOSYUSENTAKU2.TDBGrid.Item(lop, tdbgCellCol.Doshitu1)
							TDBGrid工種名選択.Item(wk行, 11) = frmKOSYUSENTAKU2.TDBGrid.Item(lop, tdbgCellCol.Doshitu2)
							TDBGrid工種名選択.Item(wk行, 12) = frmKOSYUSENTAKU2.TDBGrid.Item(lop, tdbgCellCol.Doshitu3)
							TDBGrid工種名選択.Item(wk行, 13) = frmKOSYUSENTAKU2.TDBGrid.Item(lop, tdbgCellCol.Doshitu4)
							TDBGrid工種名選択.Item(wk行, 14) = frmKOSYUSENTAKU2.TDBGrid.Item(lop, tdbgCellCol.Doshitu5)
							TDBGrid工種名選択.Item(wk行, 15) = frmKOSYUSENTAKU2.TDBGrid.Item(lop, tdbgCellCol.Doshitu6)
							TDBGrid工種名選択.Item(wk行, 16) = frmKOSYUSENTAKU2.TDBGrid.Item(lop, tdbgCellCol.Doshitu7)
							TDBGrid工種名選択.Item(wk行, "順") = frmKOSYUSENTAKU2.TDBGrid.Item(lop, tdbgCellCol.JyunNo)                'シーケンス番号
							TDBGrid工種名選択.Item(wk行, "偏心距離") = frmKOSYUSENTAKU2.TDBGrid.Item(lop, tdbgCellCol.DistFlg)
							TDBGrid工種名選択.Item(wk行, "積算分類") = frmKOSYUSENTAKU2.TDBGrid.Item(lop, tdbgCellCol.SekisanBunrui)
							TDBGrid工種名選択.Item(wk行, "施工単価ｺｰﾄﾞ") = frmKOSYUSENTAKU2.TDBGrid.Item(lop, tdbgCellCol.SCode)

							' 順番 is renumbered by grid position after each fill.
							For wk順 = 0 To TDBGrid工種名選択.RowCount - 1              '//  2009.01.14
								TDBGrid工種名選択.Item(wk順, "順番") = wk順 + 1        ' 20081106
							Next

							frmKOSYUSENTAKU2.TDBGrid.Refresh()


							Exit Sub
						End If
					Next
					' When no lookup row matches, the user gets a message and the number is
					' cleared.
					MsgBox("この工種番号はありません。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, My.Application.Info.Title)
					TDBGrid工種名選択.Item(wk行, "工種番号") = ""
					TDBGrid工種名選択.Col = wk列
				Else
					' A row that already has a 工種名 cannot change its work type, so the number
					' saved in loKoushuNo is put back. For example, a filled row edited from 12 to
					' 15 returns to 12.
					MsgBox("この工種の変更はできません！ 削除後、追加してください。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, My.Application.Info.Title)
					TDBGrid工種名選択.Item(wk行, "工種番号") = loKoushuNo
					TDBGrid工種名選択.Col = wk列
				End If
			End If
		End If
	End Sub
	'----------------------------------------------------------------
	'   内部データの実体データベースへの書込み
	'   GRID をクリックした時内部データ (Item) に書き込まれるが、
	'   Update メソッドを発行した時始めて内部データ(Item)のデータが
	'   データベースに書き込まれます。
	'［　戻り値　］　　なし
	'	  引数     : (In)   sender  コントロール本体
	'             : (In)   e       継承イベント
	'*******************************************************************
	Private Sub TDBGrid工種名選択_AfterUpdate(ByVal sender As Object, ByVal e As System.EventArgs) Handles TDBGrid工種名選択.AfterUpdate

		' Any row write to the grid's data marks the session as changed, so cancel will ask before
		' discarding it.
		isUpdate = True
	End Sub
	'----------------------------------------------------------------
	'   セルの内容が変更された後
	'［　戻り値　］　　なし
	'	  引数     : (In)   sender  コントロール本体
	'             : (In)   e       継承イベント
	'            : Cancel : ( 整数型の通常渡し )を設定すると、編集モードから抜け
	'       るときにセルは「ダーティ」マークされず、そのデータは保存されませ
	'       ん。
	'*******************************************************************
	Private Sub TDBGrid工種名選択_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles TDBGrid工種名選択.BeforeColUpdate
		' Validates an edit before it is stored; setting e.Cancel = 1 rejects the edit. A 精度 value
		' must be numeric and, when not empty, must be 1 or 2. For example, "2" passes and "3" is
		' rejected.
		If e.ColIndex = tdbgCellColKoshuAddCheckbox.Seido Then
			If isInputNumeric(TDBGrid工種名選択.Columns(e.ColIndex).Text) = False Then
				MsgBox("入力データに誤りがあります。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, My.Application.Info.Title)
				e.Cancel = 1
				Exit Sub
			ElseIf isInputDbNullOrEmpty(TDBGrid工種名選択.Columns(e.ColIndex).Text) = False And isInputNumeric(TDBGrid工種名選択.Columns(e.ColIndex).Text) = True Then
				' The text is converted to Integer implicitly under Option Strict Off.
				Dim lokSeido As Integer = TDBGrid工種名選択.Columns(e.ColIndex).Text
				Select Case lokSeido
					Case 1, 2
					Case Else
						MsgBox("入力データに誤りがあります。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, My.Application.Info.Title)
						e.Cancel = 1
						Exit Sub
				End Select
			End If
		End If
		'//---単位
		If e.ColIndex = tdbgCellColKoshuAddCheckbox.Tanni Or e.ColIndex = tdbgCellColKoshuAddCheckbox.Seido Then
			' Neither 単位 nor 精度 may be left empty.
			If isInputDbNullOrEmpty(TDBGrid工種名選択.Columns(e.ColIndex).Text) = True Then            '  Nullか・空文字、数字でないものの場合
				MsgBox("入力データに誤りがあります。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, My.Application.Info.Title)
				e.Cancel = 1
				Exit Sub
			End If
			'//---工種番号のセル（重複チェック）
		ElseIf e.ColIndex = tdbgCellColKoshuAddCheckbox.Koshu Then
			' Only a 工種番号 that is not empty and is numeric is checked for duplicates.
			If isInputDbNullOrEmpty(TDBGrid工種名選択.Columns(tdbgCellColKoshuAddCheckbox.Koshu).Text) = False And isInputNumeric(TDBGrid工種名選択.Columns(tdbgCellColKoshuAddCheckbox.Koshu).Text) = True Then
				Dim wk行 As Integer = TDBGrid工種名選択.Row
				For lop As Integer = 0 To TDBGrid工種名選択.RowCount - 1
					' The row being edited is skipped, so re-entering its own number is allowed.
					' For example, with rows holding 3 and 7, typing 7 into the row holding 3 is
					' rejected.
					If lop = wk行 Then
					ElseIf TDBGrid工種名選択.Columns(tdbgCellColKoshuAddCheckbox.Koshu).Text = TDBGrid工種名選択.Item(lop, tdbgCellColKoshuAddCheckbox.Koshu) Then
						MsgBox("この工種は、既に選択しています。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, My.Application.Info.Title)
						e.Cancel = 1
						Exit Sub
					End If
				Next
			End If
		End If
	End Sub
	'----------------------------------------------------------------
	'   セルの内容が編集されたとき
	'   仮想ディスプレーによりセルに入力された後、
	'   実データベースに反映する前に発生する
	'［　戻り値　］　　なし
	'	  引数     : (In)   sender  コントロール本体
	'             : (In)   e       継承イベント
	'*******************************************************************
	Private Sub TDBGrid工種名選択_ColEdit(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles TDBGrid工種名選択.ColEdit
		' Records the value still stored in the cell before the edit replaces it: loSeido for 精度
		' and loKoushuNo for 工種番号, with "" for null or empty. AfterColEdit compares against
		' loKoushuNo.
		Dim wkColIX As Integer = TDBGrid工種名選択.Col
		Dim wkRowIX As Integer = TDBGrid工種名選択.Row

		If wkColIX = tdbgCellColKoshuAddCheckbox.Seido Then
			If IsDBNull(TDBGrid工種名選択.Item(wkRowIX, tdbgCellColKoshuAddCheckbox.Seido)) = True OrElse TDBGrid工種名選択.Item(wkRowIX, tdbgCellColKoshuAddCheckbox.Seido).ToString = "" Then
				loSeido = ""
			Else
				loSeido = TDBGrid工種名選択.Item(wkRowIX, tdbgCellColKoshuAddCheckbox.Seido).ToString
			End If
		End If

		'//-----現セルが工種番号のセルの場合
		If wkColIX = tdbgCellColKoshuAddCheckbox.Koshu Then
			'//-----現セルが工種番号のセルの場合・工種データ無しの場合
			If IsDBNull(TDBGrid工種名選択.Item(wkRowIX, "工種番号")) = True OrElse TDBGrid工種名選択.Item(wkRowIX, "工種番号").ToString = "" Then
				' An empty number is saved as "", so AfterColEdit treats any number typed into
				' that cell as a change.
				loKoushuNo = ""
				Exit Sub
				'//----工種データ有りの場合
			Else
				loKoushuNo = TDBGrid工種名選択.Item(wkRowIX, "工種番号").ToString
			End If
		End If
	End Sub
	'----------------------------------------------------------------
	'   行・列表示位置が変わるとき
	'   カレント セルが移動する時を除き、行・列の移動やカレントセルのリサイズ
	'   時に発生
	'［　戻り値　］　　なし
	'	  引数     : (In)   sender  コントロール本体
	'             : (In)   e       継承イベント
	'*******************************************************************
	Private Sub TDBGrid工種名選択_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles TDBGrid工種名選択.RowColChange
		' Pins the current column after every move: 精度 while precision mode is on, otherwise 単位
		' while unit mode is on, otherwise 工種番号. The mode handlers rely on this, because the
		' column they find tells them whether their mode is active. opt is always True, so each
		' test simply reads whether that box is checked.
		Dim opt As Boolean = True
		'================================与えられたタイプに一致するかどうかの判定
		If opt = chk精度変更.Checked Then                                                   '  精度変更True or False
			If TDBGrid工種名選択.Col <> tdbgCellColKoshuAddCheckbox.Seido Then
				TDBGrid工種名選択.Col = tdbgCellColKoshuAddCheckbox.Seido                    '精度に移動
			End If
		ElseIf opt = chk単位変更.Checked Then                                                '  単位変更ない場合
			If TDBGrid工種名選択.Col <> tdbgCellColKoshuAddCheckbox.Tanni Then
				TDBGrid工種名選択.Col = tdbgCellColKoshuAddCheckbox.Tanni                       '単位に移動
			End If
		Else
			If TDBGrid工種名選択.Col <> tdbgCellColKoshuAddCheckbox.Koshu Then                '  上記以外項目（精度・単位変更ない場合）
				TDBGrid工種名選択.Col = tdbgCellColKoshuAddCheckbox.Koshu                       '工種番号移動
			End If
		End If
	End Sub
End Class
