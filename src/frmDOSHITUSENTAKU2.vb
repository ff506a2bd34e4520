' Lets the user pick soil types from the master table mst_Doshitu and copy them into the grids of
' frmDOSHITUSENTAKU. On load, two queries fill TDBGrid_普通土2 with the bytDkbn = 1 rows and
' TDBGrid_岩2 with the bytDkbn = 2 rows, each in bytDoshituID order, and losubInitialize then
' formats both grids by column name and position. Clicking one of these grids sets the shared flag
' frmDOSHITUSENTAKU.loActiveTDB to 0 or 1. The select button, or a double-click that did not
' follow a header click, uses that flag to send the picked row to frmDOSHITUSENTAKU.TDBGrid_普通土
' (four rows) or TDBGrid_岩 (three rows). After each copy, loGetJyunban renumbers the 順番 column of
' that target grid and rebinds it, while the FetchRowStyle handlers shade rows here whose ID
' already sits in the target grid.
Option Strict Off
Option Explicit On 

Imports System.Data.OleDb
Imports C1.Win.C1TrueDBGrid

Public Class frmDOSHITUSENTAKU2
    '*******************************************************************************
    '　機能：定数設定の土質名と変化率を追加する
    '　引数：なし
    '　戻値：
    '
    '　備考：並びが土質区分毎であることが前提
    '*******************************************************************************

    Dim loDT2_Hut As New DataTable
    Dim loDT2_Iwa As New DataTable
    Dim intHeadClickSw As Int16
    ''' <summary>
    ''' Zero-based index of the last row loaded by lo_Extraction_普通 (row count minus one, so -1 when
    ''' the query returns nothing); both FetchRowStyle handlers use it as their outer loop bound.
    ''' </summary>
    Dim loRoeCount_Hut As Integer
    Dim loRoeCount_Iwa As Integer
    ''' <summary>
    ''' Each flag is set by a header click on its grid and cleared by the next double-click on that
    ''' grid, so a double-click that lands on a column header does not pick a row.
    ''' </summary>
    Dim loCheckHead_Iwa As Boolean = False
    Dim loCheckHead_Hut As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first so the controls exist; the form then takes frmMother as
    ''' its MDI parent and shows that window, so this form opens inside it.
    ''' </summary>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        Me.MdiParent = frmMother
        frmMother.Show()
    End Sub

    Private Sub frmDOSHITUSENTAKU2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call sdmCommon.WindowChenge(Me)
    End Sub
    ''' <summary>
    ''' Order matters here: both grids must be bound by the two extraction calls before the common
    ''' settings and losubInitialize run, because those address columns by the names and positions
    ''' the queries produce. Focus is handed back at the end to the ordinary-soil grid on
    ''' frmDOSHITUSENTAKU, the form that receives the picks.
    ''' </summary>
    Private Sub frmDOSHITUSENTAKU2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.TDBGrid_普通土2.RowHeight = 16

        Call lo_Extraction_普通()                 '普通土既定レコードの抽出
        Call lo_Extraction_岩()                   '岩既定レコードの抽出

        '共通設定()
        Call tdbgSetCommonProperty_referenceGrid(Me.TDBGrid_普通土2, 0)
        Call tdbgSetCommonProperty_referenceGrid(Me.TDBGrid_岩2, 0)

        Call losubInitialize()
        Call WindowPOsi(CType(Me, System.Windows.Forms.Form))

        frmDOSHITUSENTAKU.TDBGrid_普通土.Focus()
    End Sub

    ''' <summary>
    ''' Reads every ordinary-soil master row (bytDkbn = 1) in ascending bytDoshituID order and binds
    ''' it to TDBGrid_普通土2. The SELECT aliases give the grid its Japanese column names, and the
    ''' seven columns it returns are the ones losubInitialize and loSentaku_Htu address by name and
    ''' by position 0 to 6. A copy of the table is kept in loDT2_Hut.
    ''' </summary>
    Private Sub lo_Extraction_普通()

        Dim con As New OleDbConnection                              'コネクションオブジェクト
        Dim cmd As New OleDbCommand                                 'コマンドオブジェクト
        Dim da As New OleDbDataAdapter                              'データアダプタークラス
        Dim strSQL As String                                        'SQL文
        Dim DtTable As New DataTable

        '----------------------------------------
        'SQL文の実行
        '----------------------------------------
        'DB接続
        con = New OleDbConnection(sdmCommon2.makeConnDBStr("SysConf320.ewj", GPath))
        'コネクションオープン
        con.Open()
        'オブジェクトの生成
        cmd = con.CreateCommand

        ' The SQL is built only from fixed text. Each piece after a keyword starts with spaces or
        ' a comma and the clauses are split by vbCr, so the joined words never run together.
        strSQL = ""
        strSQL = strSQL & "SELECT"
        strSQL = strSQL & "     bytDoshituID     AS 土質番号"
        strSQL = strSQL & "    ,strDoshituName   AS 土質名"
        strSQL = strSQL & "    ,strDoshituNameS  AS 土質名S"
        strSQL = strSQL & "    ,strHenkaL        AS 変化率L"
        strSQL = strSQL & "    ,strHenkaC        AS 変化率C"
        strSQL = strSQL & "    ,bytDkbn          AS 土質区分"
        strSQL = strSQL & "    ,bytRyuyoJyun2    AS 経済性優先順位"
        strSQL = strSQL & vbCr
        strSQL = strSQL & "FROM"
        strSQL = strSQL & "     mst_Doshitu"
        strSQL = strSQL & vbCr
        strSQL = strSQL & "WHERE"
        strSQL = strSQL & "     bytDkbn = 1" & vbCr
        strSQL = strSQL & vbCr
        strSQL = strSQL & "ORDER BY "
        strSQL = strSQL & "     bytDoshituID"

        cmd.CommandText = strSQL

        'コマンド実行
        da = New OleDbDataAdapter(cmd)
        'テーブルデータをクリア
        DtTable.Clear()
        'テーブルに値を取り込む
        da.Fill(DtTable)
        'DB切断
        da.Dispose()
        Me.TDBGrid_普通土2.DataSource = DtTable
        DtTable.Dispose()
        ' Example: five master rows give 4; an empty result gives -1, which makes the
        ' FetchRowStyle outer loop run no times.
        loRoeCount_Hut = DtTable.Rows.Count - 1

        Me.TDBGrid_普通土2.SetDataBinding(DtTable, "", True)
        '普通土用データテーブル作成
        loDT2_Hut = DtTable.Copy

        'コネクションクローズ
        con.Close()
        'オブジェクト消去
        con.Dispose()

    End Sub

    ''' <summary>
    ''' Same query and binding as lo_Extraction_普通 but for bytDkbn = 2 rows, bound to TDBGrid_岩2;
    ''' its last-row index goes to loRoeCount_Iwa and no copy of the table is kept.
    ''' </summary>
    Private Sub lo_Extraction_岩()

        Dim con As New OleDbConnection                              'コネクションオブジェクト
        Dim cmd As New OleDbCommand                                 'コマンドオブジェクト
        Dim da As New OleDbDataAdapter                              'データアダプタークラス
        Dim strSQL As String                                        'SQL文
        Dim DtTable As New DataTable

        '----------------------------------------
        'SQL文の実行
        '----------------------------------------
        'DB接続
        con = New OleDbConnection(sdmCommon2.makeConnDBStr("SysConf320.ewj", GPath))
        'コネクションオープン
        con.Open()
        'オブジェクトの生成
        cmd = con.CreateCommand

        strSQL = ""
        strSQL = strSQL & "SELECT"
        strSQL = strSQL & "     bytDoshituID     AS 土質番号"
        strSQL = strSQL & "    ,strDoshituName   AS 土質名"
        strSQL = strSQL & "    ,strDoshituNameS  AS 土質名S"
        strSQL = strSQL & "    ,strHenkaL        AS 変化率L"
        strSQL = strSQL & "    ,strHenkaC        AS 変化率C"
        strSQL = strSQL & "    ,bytDkbn          AS 土質区分"
        strSQL = strSQL & "    ,bytRyuyoJyun2    AS 経済性優先順位"
        strSQL = strSQL & vbCr
        strSQL = strSQL & "FROM"
        strSQL = strSQL & "     mst_Doshitu"
        strSQL = strSQL & vbCr
        strSQL = strSQL & "WHERE"
        ' This filter value is the only difference from the ordinary-soil query, so both grids
        ' share one column layout.
        strSQL = strSQL & "     bytDkbn = 2" & vbCr
        strSQL = strSQL & vbCr
        strSQL = strSQL & "ORDER BY "
        strSQL = strSQL & "     bytDoshituID"

        cmd.CommandText = strSQL

        'コマンド実行
        da = New OleDbDataAdapter(cmd)
        'テーブルデータをクリア
        DtTable.Clear()
        'テーブルに値を取り込む
        da.Fill(DtTable)
        'DB切断
        da.Dispose()
        loRoeCount_Iwa = DtTable.Rows.Count - 1
        Me.TDBGrid_岩2.DataSource = DtTable
        DtTable.Dispose()

        Me.TDBGrid_岩2.SetDataBinding(DtTable, "", True)

        'コネクションクローズ
        con.Close()
        'オブジェクト消去
        con.Dispose()

    End Sub

    ''' <summary>
    ''' Applies the same layout to both grids. This covers fixed row and caption heights, Silver
    ''' headers, and no sorting, column moving or resizing. It hides three columns and fixes widths
    ''' and alignments for the four visible ones. It relies on the seven query columns already being
    ''' bound, because it indexes them both by position and by name.
    ''' </summary>
    Private Sub losubInitialize()

        'カラムキャプションの行数、固定
        TDBGrid_普通土2.Splits(0).ColumnCaptionHeight = 35
        ' A caption height of 35 leaves room for the two-line caption 土質 / 番号 that is built below
        ' with a vbCr.
        TDBGrid_岩2.Splits(0).ColumnCaptionHeight = 35
        Me.TDBGrid_普通土2.RowHeight = 16
        Me.TDBGrid_岩2.RowHeight = 16

        '行サイズを固定
        Me.TDBGrid_普通土2.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.TDBGrid_岩2.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        'カーソル設定
        Me.TDBGrid_普通土2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        ' FetchRowStyles must be True for the FetchRowStyle handlers at the end of this form to
        ' run and shade soils already chosen.
        Me.TDBGrid_普通土2.FetchRowStyles = True
        ' Only the ordinary grid shows the row highlight at start; the Click handlers swap the two
        ' MarqueeStyles so the highlighted grid is the one loActiveTDB points at.
        Me.TDBGrid_岩2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
        Me.TDBGrid_岩2.FetchRowStyles = True

        'ヘッダーの背景色を設定
        Me.TDBGrid_普通土2.HeadingStyle.BackColor = Color.Silver
        'ヘッダーの背景色を設定
        Me.TDBGrid_岩2.HeadingStyle.BackColor = Color.Silver
        Me.TDBGrid_普通土2.AllowSort = False
        Me.TDBGrid_岩2.AllowSort = False
        Me.TDBGrid_岩2.AllowColMove = False
        Me.TDBGrid_普通土2.AllowColMove = False
        'タイトルの設定
        TDBGrid_普通土2.Columns(0).Caption = "土質" & vbCr & "番号"
        TDBGrid_普通土2.Columns(1).Caption = "土質名"
        TDBGrid_普通土2.Columns(2).Caption = "土質名S"
        ' The rate captions use full-width Ｌ and Ｃ, and every later lookup, here and in loSentaku
        ' and loGetDataTable, uses those full-width names, while the SQL aliases use half-width L
        ' and C. The ID column is looked up by its alias 土質番号 even though its caption holds a
        ' vbCr.
        TDBGrid_普通土2.Columns(3).Caption = "変化率Ｌ"
        TDBGrid_普通土2.Columns(4).Caption = "変化率Ｃ"
        TDBGrid_普通土2.Columns(5).Caption = "土質区分"
        TDBGrid_普通土2.Columns(6).Caption = "経済性優先順位"
        'タイトル
        TDBGrid_普通土2.Splits(0).DisplayColumns("土質番号").HeadingStyle.HorizontalAlignment = AlignHorzEnum.Center
        TDBGrid_普通土2.Splits(0).DisplayColumns("土質番号").HeadingStyle.VerticalAlignment = AlignVertEnum.Center
        TDBGrid_普通土2.Splits(0).DisplayColumns("土質名").HeadingStyle.HorizontalAlignment = AlignHorzEnum.Center
        TDBGrid_普通土2.Splits(0).DisplayColumns("土質名").HeadingStyle.VerticalAlignment = AlignVertEnum.Center
        TDBGrid_普通土2.Splits(0).DisplayColumns("土質名S").HeadingStyle.HorizontalAlignment = AlignHorzEnum.Center
        TDBGrid_普通土2.Splits(0).DisplayColumns("土質名S").HeadingStyle.VerticalAlignment = AlignVertEnum.Center
        TDBGrid_普通土2.Splits(0).DisplayColumns("変化率Ｌ").HeadingStyle.HorizontalAlignment = AlignHorzEnum.Center
        TDBGrid_普通土2.Splits(0).DisplayColumns("変化率Ｌ").HeadingStyle.VerticalAlignment = AlignVertEnum.Center
        TDBGrid_普通土2.Splits(0).DisplayColumns("変化率Ｃ").HeadingStyle.HorizontalAlignment = AlignHorzEnum.Center
        TDBGrid_普通土2.Splits(0).DisplayColumns("変化率Ｃ").HeadingStyle.VerticalAlignment = AlignVertEnum.Center
        TDBGrid_普通土2.Splits(0).DisplayColumns("土質区分").HeadingStyle.HorizontalAlignment = AlignHorzEnum.Center
        TDBGrid_普通土2.Splits(0).DisplayColumns("土質区分").HeadingStyle.VerticalAlignment = AlignVertEnum.Center
        TDBGrid_普通土2.Splits(0).DisplayColumns("経済性優先順位").HeadingStyle.HorizontalAlignment = AlignHorzEnum.Center
        TDBGrid_普通土2.Splits(0).DisplayColumns("経済性優先順位").HeadingStyle.VerticalAlignment = AlignVertEnum.Center

        '高さの設定
        TDBGrid_普通土2.Splits(0).DisplayColumns("土質番号").Height = CInt(20)
        TDBGrid_普通土2.Splits(0).DisplayColumns("土質名").Height = CInt(20)
        TDBGrid_普通土2.Splits(0).DisplayColumns("変化率Ｌ").Height = CInt(20)
        TDBGrid_普通土2.Splits(0).DisplayColumns("変化率Ｃ").Height = CInt(20)

        With Me.TDBGrid_普通土2
            '幅の設定
            .Splits(0).DisplayColumns("土質番号").Width = CInt(30)
            .Splits(0).DisplayColumns("土質名").Width = CInt(146)
            .Splits(0).DisplayColumns("変化率Ｌ").Width = CInt(50)
            .Splits(0).DisplayColumns("変化率Ｃ").Width = CInt(52)
            .VScrollBar.Width = 0
            '幅変更不可に設定
            .Splits(0).DisplayColumns("土質番号").AllowSizing = False
            .Splits(0).DisplayColumns("土質名").AllowSizing = False
            .Splits(0).DisplayColumns("変化率Ｌ").AllowSizing = False
            .Splits(0).DisplayColumns("変化率Ｃ").AllowSizing = False
            '非表示設定
            Me.TDBGrid_普通土2.Splits(0).DisplayColumns("土質名S").Visible = False
            Me.TDBGrid_普通土2.Splits(0).DisplayColumns("土質区分").Visible = False
            Me.TDBGrid_普通土2.Splits(0).DisplayColumns("経済性優先順位").Visible = False
            'データ表示
            Me.TDBGrid_普通土2.Splits(0).DisplayColumns("土質番号").Style.HorizontalAlignment = AlignHorzEnum.Center
            Me.TDBGrid_普通土2.Splits(0).DisplayColumns("土質名").Style.HorizontalAlignment = AlignHorzEnum.Near
            Me.TDBGrid_普通土2.Splits(0).DisplayColumns("変化率Ｌ").Style.HorizontalAlignment = AlignHorzEnum.Far
            Me.TDBGrid_普通土2.Splits(0).DisplayColumns("変化率Ｃ").Style.HorizontalAlignment = AlignHorzEnum.Far
        End With

        'タイトルの設定
        TDBGrid_岩2.Columns(0).Caption = "土質" & vbCr & "番号"
        TDBGrid_岩2.Columns(1).Caption = "土質名"
        TDBGrid_岩2.Columns(2).Caption = "土質名S"
        TDBGrid_岩2.Columns(3).Caption = "変化率Ｌ"
        TDBGrid_岩2.Columns(4).Caption = "変化率Ｃ"
        TDBGrid_岩2.Columns(5).Caption = "土質区分"
        TDBGrid_岩2.Columns(6).Caption = "経済性優先順位"
        'タイトル
        TDBGrid_岩2.Splits(0).DisplayColumns("土質番号").HeadingStyle.HorizontalAlignment = AlignHorzEnum.Center
        TDBGrid_岩2.Splits(0).DisplayColumns("土質番号").HeadingStyle.VerticalAlignment = AlignVertEnum.Center
        TDBGrid_岩2.Splits(0).DisplayColumns("土質名").HeadingStyle.HorizontalAlignment = AlignHorzEnum.Center
        TDBGrid_岩2.Splits(0).DisplayColumns("土質名").HeadingStyle.VerticalAlignment = AlignVertEnum.Center
        TDBGrid_岩2.Splits(0).DisplayColumns("土質名S").HeadingStyle.HorizontalAlignment = AlignHorzEnum.Center
        TDBGrid_岩2.Splits(0).DisplayColumns("土質名S").HeadingStyle.VerticalAlignment = AlignVertEnum.Center
        TDBGrid_岩2.Splits(0).DisplayColumns("変化率Ｌ").HeadingStyle.HorizontalAlignment = AlignHorzEnum.Center
        TDBGrid_岩2.Splits(0).DisplayColumns("変化率Ｌ").HeadingStyle.VerticalAlignment = AlignVertEnum.Center
        TDBGrid_岩2.Splits(0).DisplayColumns("変化率Ｃ").HeadingStyle.HorizontalAlignment = AlignHorzEnum.Center
        TDBGrid_岩2.Splits(0).DisplayColumns("変化率Ｃ").HeadingStyle.VerticalAlignment = AlignVertEnum.Center
        TDBGrid_岩2.Splits(0).DisplayColumns("土質区分").HeadingStyle.HorizontalAlignment = AlignHorzEnum.Center
        TDBGrid_岩2.Splits(0).DisplayColumns("土質区分").HeadingStyle.VerticalAlignment = AlignVertEnum.Center
        TDBGrid_岩2.Splits(0).DisplayColumns("経済性優先順位").HeadingStyle.HorizontalAlignment = AlignHorzEnum.Center
        TDBGrid_岩2.Splits(0).DisplayColumns("経済性優先順位").HeadingStyle.VerticalAlignment = AlignVertEnum.Center

        '高さの設定
        TDBGrid_岩2.Splits(0).DisplayColumns("土質番号").Height = CInt(20)
        TDBGrid_岩2.Splits(0).DisplayColumns("土質名").Height = CInt(20)
        TDBGrid_岩2.Splits(0).DisplayColumns("変化率Ｌ").Height = CInt(20)
        TDBGrid_岩2.Splits(0).DisplayColumns("変化率Ｃ").Height = CInt(20)

        With Me.TDBGrid_岩2
            '幅の設定
            .Splits(0).DisplayColumns("土質番号").Width = CInt(30)
            .Splits(0).DisplayColumns("土質名").Width = CInt(146)
            .Splits(0).DisplayColumns("変化率Ｌ").Width = CInt(50)
            .Splits(0).DisplayColumns("変化率Ｃ").Width = CInt(52)
            .VScrollBar.Width = 0
            '幅変更不可に設定
            .Splits(0).DisplayColumns("土質番号").AllowSizing = False
            .Splits(0).DisplayColumns("土質名").AllowSizing = False
            .Splits(0).DisplayColumns("変化率Ｌ").AllowSizing = False
            .Splits(0).DisplayColumns("変化率Ｃ").AllowSizing = False
            '非表示設定
            Me.TDBGrid_岩2.Splits(0).DisplayColumns("土質名S").Visible = False
            Me.TDBGrid_岩2.Splits(0).DisplayColumns("土質区分").Visible = False
            Me.TDBGrid_岩2.Splits(0).DisplayColumns("経済性優先順位").Visible = False
            'データ表示
            Me.TDBGrid_岩2.Splits(0).DisplayColumns("土質番号").Style.HorizontalAlignment = AlignHorzEnum.Center
            Me.TDBGrid_岩2.Splits(0).DisplayColumns("土質名").Style.HorizontalAlignment = AlignHorzEnum.Near
            Me.TDBGrid_岩2.Splits(0).DisplayColumns("変化率Ｌ").Style.HorizontalAlignment = AlignHorzEnum.Far
            Me.TDBGrid_岩2.Splits(0).DisplayColumns("変化率Ｃ").Style.HorizontalAlignment = AlignHorzEnum.Far
        End With


        '行サイズを固定
        Me.TDBGrid_普通土2.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Me.TDBGrid_岩2.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        Dim i As Integer

        ' The range 0 to 6 covers the seven columns the query returns, hidden ones included, so a
        ' change to the SELECT list must keep this bound in step.
        For i = 0 To 6
            '各行幅変更不可に設定
            Me.TDBGrid_普通土2.Splits(0).DisplayColumns(i).AllowSizing = False
            Me.TDBGrid_岩2.Splits(0).DisplayColumns(i).AllowSizing = False
        Next i

        Me.TDBGrid_普通土2.RecordSelectors = False
        Me.TDBGrid_岩2.RecordSelectors = False

        'Enterキー押下時の動きを設定
        Me.TDBGrid_普通土2.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
        Me.TDBGrid_岩2.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown

    End Sub

    ''' <summary>
    ''' isUpdate on frmDOSHITUSENTAKU is set before any check, so it is True even when the pick is
    ''' then refused as a duplicate or because the target row is occupied. loActiveTDB chooses the
    ''' target: 0 sends the pick to the ordinary-soil grid, any other value to the rock grid.
    ''' </summary>
    Private Sub btn選択_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn選択.Click

        frmDOSHITUSENTAKU.isUpdate = True

        If frmDOSHITUSENTAKU.loActiveTDB = 0 Then
            Call loSentaku_Htu()
        Else
            Call loSentaku_Iwa()
        End If

    End Sub

    ''' <summary>
    ''' Copies the row under the cursor in TDBGrid_普通土2 into the current row of
    ''' frmDOSHITUSENTAKU.TDBGrid_普通土. The copy is refused when the same 土質番号 already appears in any
    ''' of that grid's rows 0 to 3, or when the current target row already holds an ID. Otherwise
    ''' the row is filled, loGetJyunban renumbers the grid and the target cursor moves down.
    ''' </summary>
    Private Sub loSentaku_Htu()
        Dim i As Integer
        Dim strWkDoshituID As String = ""
        Dim strWkDoshituName As String = ""
        Dim strWkDoshituNameS As String = ""
        Dim strWkHenkaL As String = ""
        Dim strWkHenkaC As String = ""
        Dim strWkDkbn As String = ""
        Dim strWkRyuyoJyun2 As String = ""

        i = TDBGrid_普通土2.Row

        strWkDoshituID = CStr(TDBGrid_普通土2.Item(i, "土質番号"))
        strWkDoshituName = CStr(TDBGrid_普通土2.Item(i, "土質名"))
        strWkDoshituNameS = CStr(TDBGrid_普通土2.Item(i, "土質名S"))
        strWkHenkaL = CStr(TDBGrid_普通土2.Item(i, "変化率Ｌ"))
        strWkHenkaC = CStr(TDBGrid_普通土2.Item(i, "変化率Ｃ"))
        strWkDkbn = CStr(TDBGrid_普通土2.Item(i, "土質区分"))
        strWkRyuyoJyun2 = CStr(TDBGrid_普通土2.Item(i, "経済性優先順位"))

        Dim ii As Integer
        Dim wkId As Integer

        wkId = frmDOSHITUSENTAKU.TDBGrid_普通土.Row
        ' Rows 0 to 3 are the four fixed rows of the target grid, so it must have at least that
        ' many rows. Blank (DBNull) IDs are skipped. With Option Strict Off, the Object cell is
        ' compared to the string ID by late binding, so a numeric 5 in the grid matches the picked
        ' "5".
        For ii = 0 To 3
            If Not IsDBNull(frmDOSHITUSENTAKU.TDBGrid_普通土.Item(ii, "土質番号")) Then
                If frmDOSHITUSENTAKU.TDBGrid_普通土.Item(ii, "土質番号") = strWkDoshituID Then
                    MsgBox("この土質は、既に選択しています。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Sub
                End If
            End If
        Next ii

        ' A target row counts as free when its ID is DBNull or empty text; any other content
        ' blocks the copy, so an existing pick is never overwritten and the user is told to delete
        ' or insert a row first.
        If IsDBNull(frmDOSHITUSENTAKU.TDBGrid_普通土.Item(wkId, "土質番号")) OrElse (frmDOSHITUSENTAKU.TDBGrid_普通土.Item(wkId, "土質番号")).ToString = "" Then
            frmDOSHITUSENTAKU.TDBGrid_普通土.Item(wkId, "土質番号") = strWkDoshituID
            frmDOSHITUSENTAKU.TDBGrid_普通土.Item(wkId, "土質名") = strWkDoshituName
            frmDOSHITUSENTAKU.TDBGrid_普通土.Item(wkId, "土質名S") = strWkDoshituNameS
            frmDOSHITUSENTAKU.TDBGrid_普通土.Item(wkId, "変化率Ｌ") = strWkHenkaL
            frmDOSHITUSENTAKU.TDBGrid_普通土.Item(wkId, "変化率Ｃ") = strWkHenkaC
            frmDOSHITUSENTAKU.TDBGrid_普通土.Item(wkId, "土質区分") = strWkDkbn
            frmDOSHITUSENTAKU.TDBGrid_普通土.Item(wkId, "経済性優先順位") = strWkRyuyoJyun2
            ' Every row filled by a pick from this form gets 盛土 = -1.
            frmDOSHITUSENTAKU.TDBGrid_普通土.Item(wkId, "盛土") = -1
        Else
            System.Windows.Forms.Application.DoEvents()
            MsgBox("行削除か行挿入を行った後、追加してください。", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Exit Sub
        End If

        ' Renumbering rebinds the target grid to a new table, so it has to follow the cell writes
        ' above, and the cursor is set only after it.
        Call loGetJyunban()

        ' Moves the target cursor one row down so repeated picks fill rows in order. For example,
        ' a pick into row 1 leaves the cursor on row 2. Row 3 is the last of the four rows, so a
        ' pick there leaves the cursor in place.
        If wkId = 3 Then
            frmDOSHITUSENTAKU.TDBGrid_普通土.Row = wkId
        Else
            frmDOSHITUSENTAKU.TDBGrid_普通土.Row = wkId + 1
        End If

    End Sub

    ''' <summary>
    ''' Same steps as loSentaku_Htu for the rock grids, except that the target
    ''' frmDOSHITUSENTAKU.TDBGrid_岩 has three rows, so the duplicate scan covers rows 0 to 2 and row
    ''' 2 is where the cursor stops.
    ''' </summary>
    Private Sub loSentaku_Iwa()
        Dim i As Integer
        Dim strWkDoshituID As String = ""
        Dim strWkDoshituName As String = ""
        Dim strWkDoshituNameS As String = ""
        Dim strWkHenkaL As String = ""
        Dim strWkHenkaC As String = ""
        Dim strWkDkbn As String = ""
        Dim strWkRyuyoJyun2 As String = ""

        i = TDBGrid_岩2.Row

        strWkDoshituID = CStr(TDBGrid_岩2.Item(i, "土質番号"))
        strWkDoshituName = CStr(TDBGrid_岩2.Item(i, "土質名"))
        strWkDoshituNameS = CStr(TDBGrid_岩2.Item(i, "土質名S"))
        strWkHenkaL = CStr(TDBGrid_岩2.Item(i, "変化率Ｌ"))
        strWkHenkaC = CStr(TDBGrid_岩2.Item(i, "変化率Ｃ"))
        strWkDkbn = CStr(TDBGrid_岩2.Item(i, "土質区分"))
        strWkRyuyoJyun2 = CStr(TDBGrid_岩2.Item(i, "経済性優先順位"))

        Dim ii As Integer
        Dim wkId As Integer

        wkId = frmDOSHITUSENTAKU.TDBGrid_岩.Row
        For ii = 0 To 2
            If Not IsDBNull(frmDOSHITUSENTAKU.TDBGrid_岩.Item(ii, "土質番号")) Then
                If frmDOSHITUSENTAKU.TDBGrid_岩.Item(ii, "土質番号") = strWkDoshituID Then
                    MsgBox("この土質は、既に選択しています。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Exit Sub
                End If
            End If
        Next ii

        If IsDBNull(frmDOSHITUSENTAKU.TDBGrid_岩.Item(wkId, "土質番号")) OrElse (frmDOSHITUSENTAKU.TDBGrid_岩.Item(wkId, "土質番号")).ToString = "" Then
            frmDOSHITUSENTAKU.TDBGrid_岩.Item(wkId, "土質番号") = strWkDoshituID
            frmDOSHITUSENTAKU.TDBGrid_岩.Item(wkId, "土質名") = strWkDoshituName
            frmDOSHITUSENTAKU.TDBGrid_岩.Item(wkId, "土質名S") = strWkDoshituNameS
            frmDOSHITUSENTAKU.TDBGrid_岩.Item(wkId, "変化率Ｌ") = strWkHenkaL
            frmDOSHITUSENTAKU.TDBGrid_岩.Item(wkId, "変化率Ｃ") = strWkHenkaC
            frmDOSHITUSENTAKU.TDBGrid_岩.Item(wkId, "土質区分") = strWkDkbn
            frmDOSHITUSENTAKU.TDBGrid_岩.Item(wkId, "経済性優先順位") = strWkRyuyoJyun2
            frmDOSHITUSENTAKU.TDBGrid_岩.Item(wkId, "盛土") = -1
        Else
            System.Windows.Forms.Application.DoEvents()
            MsgBox("行削除か行挿入を行った後、追加してください。", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Exit Sub
        End If

        Call loGetJyunban()

        If wkId = 2 Then
            frmDOSHITUSENTAKU.TDBGrid_岩.Row = wkId
        Else
            frmDOSHITUSENTAKU.TDBGrid_岩.Row = wkId + 1
        End If

    End Sub

    ''' <summary>
    ''' A double-click picks the row just as the select button does, unless a header click came
    ''' first; the flag is cleared either way so the next double-click on a data row works.
    ''' </summary>
    Private Sub TDBGrid_普通土_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TDBGrid_普通土2.DoubleClick
        If Me.loCheckHead_Hut = False Then
            btn選択.PerformClick()
        End If
        Me.loCheckHead_Hut = False
    End Sub
    Private Sub TDBGrid_岩_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TDBGrid_岩2.DoubleClick
        If loCheckHead_Iwa = False Then
            btn選択.PerformClick()
        End If
        Me.loCheckHead_Iwa = False
    End Sub

    ''' <summary>
    ''' Marks the ordinary-soil grids as active on both forms. loActiveTDB = 0 routes the next pick
    ''' and the renumbering to frmDOSHITUSENTAKU.TDBGrid_普通土, and the row highlight moves onto that
    ''' pair of grids and off the rock pair, so the user can see which target is live.
    ''' </summary>
    Private Sub TDBGrid_普通土_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TDBGrid_普通土2.Click
        frmDOSHITUSENTAKU.loActiveTDB = 0
        Me.TDBGrid_普通土2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        Me.TDBGrid_岩2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee

        frmDOSHITUSENTAKU.TDBGrid_普通土.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        frmDOSHITUSENTAKU.TDBGrid_岩.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
    End Sub
    ''' <summary>
    ''' Mirror of the ordinary-soil click handler, with loActiveTDB = 1 and the highlight moved onto
    ''' the rock grids of both forms.
    ''' </summary>
    Private Sub TDBGrid_岩_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TDBGrid_岩2.Click
        frmDOSHITUSENTAKU.loActiveTDB = 1
        Me.TDBGrid_普通土2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
        Me.TDBGrid_岩2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow

        frmDOSHITUSENTAKU.TDBGrid_普通土.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee
        frmDOSHITUSENTAKU.TDBGrid_岩.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
    End Sub

    ''' <summary>
    ''' Snapshots the active target grid into a new table of nine String columns and hands a copy
    ''' back through the ByRef argument. loActiveTDB chooses the source: four rows from the
    ''' ordinary-soil grid or three from the rock grid. Each cell goes through ToString, so a DBNull
    ''' cell becomes an empty string and numbers become text.
    ''' </summary>
    Private Sub loGetDataTable(ByRef wkHenDT As DataTable)
        Dim loDT As New DataTable
        Dim loDR As DataRow
        Dim i As Integer

        loDT.Select("")

        loDT.Columns.Add("順番", Type.GetType("System.String"))
        loDT.Columns.Add("土質番号", Type.GetType("System.String"))
        loDT.Columns.Add("土質名", Type.GetType("System.String"))
        loDT.Columns.Add("土質名S", Type.GetType("System.String"))
        loDT.Columns.Add("変化率Ｌ", Type.GetType("System.String"))
        loDT.Columns.Add("変化率Ｃ", Type.GetType("System.String"))
        loDT.Columns.Add("土質区分", Type.GetType("System.String"))
        loDT.Columns.Add("経済性優先順位", Type.GetType("System.String"))
        loDT.Columns.Add("盛土", Type.GetType("System.String"))

        If frmDOSHITUSENTAKU.loActiveTDB = 0 Then
            For i = 0 To 3
                loDR = loDT.NewRow
                loDR.Item("順番") = (frmDOSHITUSENTAKU.TDBGrid_普通土.Item(i, "順番")).ToString
                loDR.Item("土質番号") = (frmDOSHITUSENTAKU.TDBGrid_普通土.Item(i, "土質番号")).ToString
                loDR.Item("土質名") = (frmDOSHITUSENTAKU.TDBGrid_普通土.Item(i, "土質名")).ToString
                loDR.Item("土質名S") = (frmDOSHITUSENTAKU.TDBGrid_普通土.Item(i, "土質名S")).ToString
                loDR.Item("変化率Ｌ") = (frmDOSHITUSENTAKU.TDBGrid_普通土.Item(i, "変化率Ｌ")).ToString
                loDR.Item("変化率Ｃ") = (frmDOSHITUSENTAKU.TDBGrid_普通土.Item(i, "変化率Ｃ")).ToString
                loDR.Item("土質区分") = (frmDOSHITUSENTAKU.TDBGrid_普通土.Item(i, "土質区分")).ToString
                loDR.Item("経済性優先順位") = (frmDOSHITUSENTAKU.TDBGrid_普通土.Item(i, "経済性優先順位")).ToString
                loDR.Item("盛土") = (frmDOSHITUSENTAKU.TDBGrid_普通土.Item(i, "盛土")).ToString
                loDT.Rows.Add(loDR)
            Next i
        Else
            For i = 0 To 2
                loDR = loDT.NewRow
                loDR.Item("順番") = (frmDOSHITUSENTAKU.TDBGrid_岩.Item(i, "順番")).ToString
                loDR.Item("土質番号") = (frmDOSHITUSENTAKU.TDBGrid_岩.Item(i, "土質番号")).ToString
                loDR.Item("土質名") = (frmDOSHITUSENTAKU.TDBGrid_岩.Item(i, "土質名")).ToString
                loDR.Item("土質名S") = (frmDOSHITUSENTAKU.TDBGrid_岩.Item(i, "土質名S")).ToString
                loDR.Item("変化率Ｌ") = (frmDOSHITUSENTAKU.TDBGrid_岩.Item(i, "変化率Ｌ")).ToString
                loDR.Item("変化率Ｃ") = (frmDOSHITUSENTAKU.TDBGrid_岩.Item(i, "変化率Ｃ")).ToString
                loDR.Item("土質区分") = (frmDOSHITUSENTAKU.TDBGrid_岩.Item(i, "土質区分")).ToString
                loDR.Item("経済性優先順位") = (frmDOSHITUSENTAKU.TDBGrid_岩.Item(i, "経済性優先順位")).ToString
                loDR.Item("盛土") = (frmDOSHITUSENTAKU.TDBGrid_岩.Item(i, "盛土")).ToString
                loDT.Rows.Add(loDR)
            Next i
        End If

        'データを格納
        wkHenDT = loDT.Copy

    End Sub

    ''' <summary>
    ''' Renumbers the 順番 column of the active target grid. It finds the last row index whose 土質番号 is
    ''' non-empty, then writes 1, 2, 3 … into rows 0 up to that index, with empty rows in between
    ''' included; rows below keep their old 順番 text. Example: IDs "3", "", "7", "" give last index
    ''' 2, so 順番 becomes 1, 2, 3 and row 3 is left as it was. If no row has an ID, flgSearch stays 0
    ''' and row 0 still gets 1.
    ''' </summary>
    Private Sub loGetJyunban()
        Dim loDT As New DataTable
        Dim loDT_Sort As New DataTable
        Dim i As Integer
        Dim flgSearch As Integer
        Dim flgCount As Integer

        flgSearch = 0
        flgCount = 0

        Call loGetDataTable(loDT)
        'データを格納
        loDT_Sort = loDT.Copy

        For i = 0 To loDT_Sort.Rows.Count - 1
            If Not IsDBNull(loDT_Sort.Rows(i).Item("土質番号")) Then
                If loDT_Sort.Rows(i).Item("土質番号").ToString <> "" Then
                    flgSearch = i
                End If
            End If
        Next i

        For i = 0 To flgSearch
            flgCount = flgCount + 1
            loDT_Sort.Rows(i).Item("順番") = flgCount.ToString
        Next i

        ' Binding the renumbered copy replaces the target grid's data source, which is why the
        ' loSentaku methods write their cells first and set Row afterwards.
        If frmDOSHITUSENTAKU.loActiveTDB = 0 Then
            frmDOSHITUSENTAKU.TDBGrid_普通土.SetDataBinding(loDT_Sort, "", True)
        Else
            frmDOSHITUSENTAKU.TDBGrid_岩.SetDataBinding(loDT_Sort, "", True)
        End If
    End Sub

    ''' <summary>
    ''' Runs as each row of TDBGrid_普通土2 is drawn and paints it Aquamarine when its 土質番号 text equals
    ''' the ID in any of rows 0 to 3 of frmDOSHITUSENTAKU.TDBGrid_普通土, so soils already picked stand
    ''' out. The test does not use loRow. When loRoeCount_Hut is -1, the loop body never runs and
    ''' nothing is shaded.
    ''' </summary>
    Private Sub TDBGrid_普通土2_FetchRowStyle(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.FetchRowStyleEventArgs) Handles TDBGrid_普通土2.FetchRowStyle

        Dim loRow As Integer
        Dim IntI As Integer

        For loRow = 0 To loRoeCount_Hut

            For IntI = 0 To 3

                If Not IsDBNull(frmDOSHITUSENTAKU.TDBGrid_普通土.Item(IntI, "土質番号")) _
                    AndAlso TDBGrid_普通土2.Columns("土質番号").CellText(e.Row).ToString = frmDOSHITUSENTAKU.TDBGrid_普通土.Item(IntI, "土質番号") Then
                    e.CellStyle.BackColor = Color.Aquamarine
                End If

            Next IntI
        Next loRow

    End Sub

    ''' <summary>
    ''' Same shading for TDBGrid_岩2, matched against rows 0 to 2 of frmDOSHITUSENTAKU.TDBGrid_岩.
    ''' </summary>
    Private Sub TDBGrid_岩2_FetchRowStyle(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.FetchRowStyleEventArgs) Handles TDBGrid_岩2.FetchRowStyle

        Dim loRow As Integer
        Dim IntI As Integer

        For loRow = 0 To loRoeCount_Hut

            For IntI = 0 To 2

                If Not IsDBNull(frmDOSHITUSENTAKU.TDBGrid_岩.Item(IntI, "土質番号")) _
                    AndAlso TDBGrid_岩2.Columns("土質番号").CellText(e.Row).ToString = frmDOSHITUSENTAKU.TDBGrid_岩.Item(IntI, "土質番号") Then

                    e.CellStyle.BackColor = Color.Aquamarine
                End If

            Next IntI
        Next loRow

    End Sub

    ''' <summary>
    ''' Records that a header was clicked, so the DoubleClick handler that follows skips the pick;
    ''' the rock grid's handler below does the same with its own flag.
    ''' </summary>
    Private Sub TDBGrid_普通土2_HeadClick(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles TDBGrid_普通土2.HeadClick
        Me.loCheckHead_Hut = True
    End Sub

    Private Sub TDBGrid_岩2_HeadClick(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles TDBGrid_岩2.HeadClick
        Me.loCheckHead_Iwa = True
    End Sub
End Class
