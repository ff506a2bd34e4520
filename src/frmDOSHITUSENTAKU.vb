' Edits, for the current sdmCommon.planMode, the ordered mst_Doshitu entries kept in dat_Doshitu:
' TDBGrid_普通土 shows up to four bytDkbn = 1 rows and TDBGrid_岩 up to three bytDkbn = 2 rows. Load
' copies dat_Doshitu into the working table dat_Doshitu_Tmp and binds each grid to a padded
' DataTable read from it; typing a number in column 1 fills that row from mst_Doshitu. Row insert,
' row delete and renumbering take a snapshot of the grid that loActiveTDB names and rebind it.
' btn終了 writes the grids into dat_Doshitu_Tmp, copies the table back over an emptied dat_Doshitu
' and rebuilds dat_Kosyu, while btnキャンセル only drops the working table.
Option Strict Off
Option Explicit On

''' <summary>
''' Both grids carry the same nine columns in the order of the SELECT aliases in lo_Extraction_普通
''' and lo_Extraction_岩. Code throughout the form reaches them both by index (1 is 土質番号, 4 and 5 are
''' the two rates) and by alias name, so the alias order and spelling must stay as they are.
''' frmDOSHITUSENTAKU2 and frmDOSHITUSENTAKU3 are used through their default instances, except in
''' chk行移動_Click.
''' </summary>
Friend Class frmDOSHITUSENTAKU
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selects the grid that the shared routines act on: loGetDataTable, loGetJyunban,
    ''' loKensakuMas, the insert and delete buttons and chk行移動 all branch on it. Only 0 and 1 are
    ''' ever assigned, by Load, losubInitialize and the two grid Click handlers. The If/Else
    ''' branches treat any non-zero value as the 岩 grid.
    ''' </summary>
    Protected Friend loActiveTDB As Integer  '0-普通土　1-岩
    ''' <summary>
    ''' Holds the 普通土 grid's 土質番号 as it stood when editing of column 1 began, as text, with an empty
    ''' string for a blank cell. TDBGrid_普通土_ColEdit captures it. TDBGrid_普通土_AfterColEdit compares
    ''' against it to detect a real change, and writes it back when the user tries to overwrite a
    ''' row that is already filled.
    ''' </summary>
    Dim loDosituNo_Hut As String  '普通土
    ''' <summary>
    ''' Counterpart of loDosituNo_Hut for the 岩 grid, captured by TDBGrid_岩_ColEdit and used by
    ''' TDBGrid_岩_AfterColEdit.
    ''' </summary>
    Dim loDosituNo_Iwa As String  '岩

#Region "フォームの調整"

    ''' <summary>
    ''' A value of 0 means the user started the close, and FormClosing reroutes it through btnキャンセル.
    ''' btn終了 and btnキャンセル set the value to 1 only around their own Me.Close call, so that
    ''' FormClosing lets that close through, and they reset it to 0 straight afterwards.
    ''' </summary>
    Private FormCloseMode As Integer = 0

    ''' <summary>
    ''' Makes sure a close the user starts, for example from the title bar, never bypasses the
    ''' cleanup and confirmation in btnキャンセル_Click. A close made while FormCloseMode is 1, or while
    ''' sdmCommon2.isAbort is set, passes straight to sdmCommon.WindowChenge and goes ahead.
    ''' </summary>
    Private Sub frmDOSHITUSENTAKU_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        If FormCloseMode = 0 AndAlso Not sdmCommon2.isAbort Then
            '通常処理
            If Not Me.Visible Then Me.Visible = True
            ' Button.PerformClick raises Click only when the button can be selected, which is why
            ' the form is made visible first. If the user confirms, the cancel handler drops the
            ' working table and closes the form itself with FormCloseMode = 1. If the user answers
            ' No, or btnキャンセル is disabled because chk変化率 is on, nothing closes. In every case the
            ' original request is then cancelled.
            btnキャンセル.PerformClick()    ' キャンセル処理を行う。
            e.Cancel = True     ' 閉じる処理を中断する。（一度閉じようとしてるので、このフォームは処理を行わない）
        Else
            'FormCloseMode = 1 は、プログラムによる処理のため、全てこの状態で来る為、判別は常に通常処理へ
            sdmCommon.WindowChenge(Me)
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds the working table, fills and formats both grids and shows frmDOSHITUSENTAKU2. The
    ''' grids must be bound before losubInitialize runs, because it looks up columns by the alias
    ''' names that the extraction queries create.
    ''' </summary>
    Private Sub frmDOSHITUSENTAKU_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Ocn As System.Data.OleDb.OleDbConnection
        Dim Cmd As System.Data.OleDb.OleDbCommand
        Dim wkDa As System.Data.OleDb.OleDbDataAdapter
        Dim i As Short
        Dim Dt1 As DataTable


        Ocn = New System.Data.OleDb.OleDbConnection
        Cmd = New System.Data.OleDb.OleDbCommand
        wkDa = New System.Data.OleDb.OleDbDataAdapter

        'タイトル人力モード表示
        sdmCommon.drowPlanMode(Me.lblMode)

        'DBに接続
        Ocn = New System.Data.OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        ' This connection serves only the schema listing; each helper called below opens its own
        ' connection to the same file.
        Ocn.Open()
        Cmd = Ocn.CreateCommand

        'テーブル一覧を作成
        Dt1 = Ocn.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})

        '該当テーブルあり?
        For i = 0 To Dt1.Rows.Count - 1
            ' The first table whose name matches ends the loop through Exit For. That leaves i
            ' below Dt1.Rows.Count, which is how the test after the loop tells that the table was
            ' found.
            If Dt1.Rows(i).Item("TABLE_NAME") = "dat_Doshitu_Tmp" Then

                '先に削除
                loDeleteTable("dat_Doshitu_Tmp")
                ' An existing working table is emptied instead of dropped, and loRowInsert refills
                ' it below.
                Exit For

            End If
        Next i

        ' A For loop that runs to completion leaves i equal to the row count, so this branch means
        ' no dat_Doshitu_Tmp exists. It also covers an empty schema list, where the loop never
        ' runs and i stays 0, which equals the count. SELECT ... INTO then creates the table with
        ' dat_Doshitu's columns and rows.
        If i = Dt1.Rows.Count Then

            '新規Table作成
            loTableInsert("dat_Doshitu", "dat_Doshitu_Tmp")

        Else

            ' The table already existed and has just been emptied, so every dat_Doshitu row, for
            ' every plan mode, is appended. The working table is therefore a complete copy, which
            ' btn終了 depends on when it empties dat_Doshitu and copies this table back.
            loRowInsert("dat_Doshitu", "dat_Doshitu_Tmp")
        End If

        'Tableの削除
        Dt1.Dispose()

        'DBを閉じる
        Ocn.Close()
        Ocn.Dispose()

        ' Both extractions read dat_Doshitu_Tmp, so they have to run after the copy above. Each
        ' returns a DataTable padded to four or three rows.
        Call lo_Extraction_普通()   '普通土のGridに表示
        Call lo_Extraction_岩()     '岩のGridに表示

        'Gridの初期設定
        sdmCommon2.tdbgSetCommonProperty_referenceGrid(Me.TDBGrid_普通土, 0)
        sdmCommon2.tdbgSetCommonProperty_referenceGrid(Me.TDBGrid_岩, 0)

        'それぞれの列の属性を設定する
        losubInitialize()

        ' With this value at 0, the 普通土 grid is the target of insert, delete and master lookup
        ' until the user clicks the 岩 grid.
        loActiveTDB = 0

        'フォームの位置合わせ
        sdmCommon.WindowPOsi(Me)

        '土質名選択2 を表示する。
        frmDOSHITUSENTAKU2.Show()

        ' Focus comes back to this form after frmDOSHITUSENTAKU2 is shown. It then moves to column
        ' 1 (土質番号) of the 普通土 grid, the only editable column in normal mode.
        Me.Focus()

        'フォーカスを普通土の１項目destにあわせる必要あり。
        TDBGrid_普通土.Col = 1
        TDBGrid_普通土.Focus()

    End Sub

    ''' <summary>
    ''' Creates wkTblNM_IN as a copy of wkTblNM, rows included, using SELECT ... INTO. The statement
    ''' fails when the target table already exists, which is why Load calls this only when the
    ''' schema list lacks the table.
    ''' </summary>
    Private Sub loTableInsert(ByVal wkTblNM As String, ByVal wkTblNM_IN As String)

        Dim Ocn As OleDb.OleDbConnection
        Dim Cmd As OleDb.OleDbCommand

        Dim SQL As String

        Ocn = New OleDb.OleDbConnection
        Cmd = New OleDb.OleDbCommand

        'DBに接続
        Ocn = New OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        Ocn.Open()
        Cmd = Ocn.CreateCommand

        ' Both table names are pasted into the SQL text as they are; the only caller passes fixed
        ' names.
        SQL = "SELECT " + wkTblNM + ".* INTO " + wkTblNM_IN + " FROM " + wkTblNM + ";"

        Cmd.CommandText = SQL
        Cmd.ExecuteNonQuery()

        Ocn.Close()
        Ocn.Dispose()

    End Sub

    ''' <summary>
    ''' Appends every row of wkTblNM to the existing table wkTblNM_IN. Load uses it when the working
    ''' table is already present and has just been emptied by loDeleteTable.
    ''' </summary>
    Private Sub loRowInsert(ByVal wkTblNM As String, ByVal wkTblNM_IN As String)

        Dim Ocn As OleDb.OleDbConnection
        Dim Cmd As OleDb.OleDbCommand

        Dim SQL As String

        Ocn = New OleDb.OleDbConnection
        Cmd = New OleDb.OleDbCommand

        'DBに接続
        Ocn = New OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        Ocn.Open()
        Cmd = Ocn.CreateCommand

        SQL = "INSERT INTO " + wkTblNM_IN + " SELECT DISTINCTROW " + wkTblNM + ".* FROM " + wkTblNM + ";"

        Cmd.CommandText = SQL
        Cmd.ExecuteNonQuery()

        Ocn.Close()
        Ocn.Dispose()

    End Sub

    ''' <summary>
    ''' Loads the current plan mode's bytDkbn = 1 rows from dat_Doshitu_Tmp in bytDoshituJyun order.
    ''' It numbers them in 順番, pads the table to four rows and binds it to TDBGrid_普通土.
    ''' </summary>
    Private Sub lo_Extraction_普通()

        Dim cn As OleDb.OleDbConnection
        Dim cn_cmd As OleDb.OleDbCommand
        Dim cn_da As OleDb.OleDbDataAdapter
        Dim strSQL As String
        Dim cn_dt As DataTable

        Dim ii As Integer
        Dim i_juban As Integer = 0

        cn = New OleDb.OleDbConnection
        cn_cmd = New OleDb.OleDbCommand
        cn_dt = New DataTable

        cn = New OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        cn.Open()
        cn_cmd = cn.CreateCommand

        strSQL = ""
        'SELECT文の組み立て
        strSQL = strSQL & "SELECT"
        ' 順番 is selected as an empty text literal, so the DataTable gets a string column that the
        ' numbering loop fills. Padding rows keep DBNull there, and the grid handlers treat a null
        ' or empty 順番 as an unused row.
        strSQL = strSQL & "     ''               AS 順番"
        strSQL = strSQL & "    ,bytDoshituID     AS 土質番号 "
        strSQL = strSQL & "    ,strDoshituName   AS 土質名 "
        strSQL = strSQL & "    ,strDoshituNameS  AS 土質名S"
        strSQL = strSQL & "    ,strHenkaL        AS 変化率Ｌ"
        strSQL = strSQL & "    ,strHenkaC        AS 変化率Ｃ"
        strSQL = strSQL & "    ,bytDkbn          AS 土質区分"
        strSQL = strSQL & "    ,bytRyuyoJyun2    AS 経済性優先順位"
        strSQL = strSQL & "    ,blnMoridoJyoken1 AS 盛土"
        strSQL = strSQL & vbCr
        strSQL = strSQL & "FROM "
        strSQL = strSQL & "     dat_Doshitu_Tmp"
        strSQL = strSQL & vbCr
        strSQL = strSQL & "WHERE"
        ' The plan mode is concatenated into the SQL as a number, not passed as a parameter.
        strSQL = strSQL & "         bytSekkeijyotai = " & sdmCommon.planMode
        strSQL = strSQL & "     AND bytDkbn = 1"
        strSQL = strSQL & vbCr
        strSQL = strSQL & "ORDER BY "
        ' bytDoshituJyun holds the value loInsertTmp_Htu saved for each row (grid row index + 1),
        ' so rows come back in the order the user left them.
        strSQL = strSQL & "     bytDoshituJyun"

        cn_cmd.CommandText = strSQL
        cn_da = New OleDb.OleDbDataAdapter(cn_cmd)

        cn_dt.Clear()
        cn_da.Fill(cn_dt)   'SQL文の出力
        cn_da.Dispose()

        '順番に連番を振る
        For ii = 0 To cn_dt.Rows.Count - 1
            i_juban = i_juban + 1
            ' Example: three stored rows get 順番 1, 2 and 3, and any padding rows added below stay
            ' unnumbered.
            cn_dt.Rows(ii)("順番") = i_juban
        Next ii

        '空行の埋め
        ii = 4 - cn_dt.Rows.Count
        ' Pads the table to exactly four rows; one stored row, for example, gets three blank rows.
        ' With four or more stored rows ii starts at 0 or below and nothing is added. Later code
        ' that reads rows 0 to 3 of this grid therefore always finds them.
        Do Until ii <= 0

            cn_dt.Rows.Add()
            ii -= 1

        Loop

        TDBGrid_普通土.DataSource = cn_dt
        cn_dt.Dispose()
        'データソース指定したらデータバインド必要(WinControlの場合のみ)
        TDBGrid_普通土.SetDataBinding(cn_dt, "", True)

        'データソース指定したらデータバインド必要(WinControlの場合のみ)
        Me.TDBGrid_普通土.Refresh()

        cn.Close()
        cn.Dispose()

    End Sub

    ''' <summary>
    ''' Works like lo_Extraction_普通, except that it selects the bytDkbn = 2 rows and pads to three
    ''' rows. That count matches the row loops of 0 to 2 used for TDBGrid_岩 throughout the form.
    ''' </summary>
    Private Sub lo_Extraction_岩()

        Dim cn As OleDb.OleDbConnection
        Dim cn_cmd As OleDb.OleDbCommand
        Dim cn_da As OleDb.OleDbDataAdapter
        Dim strSQL As String
        Dim cn_dt As DataTable

        Dim ii As Integer
        Dim i_juban As Integer = 0

        cn = New OleDb.OleDbConnection
        cn_cmd = New OleDb.OleDbCommand
        cn_dt = New DataTable

        cn = New OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        cn.Open()
        cn_cmd = cn.CreateCommand

        strSQL = ""
        'SELECT文の組み立て
        strSQL = strSQL & "SELECT"
        strSQL = strSQL & "     ''               AS 順番"
        strSQL = strSQL & "    ,bytDoshituID     AS 土質番号"
        strSQL = strSQL & "    ,strDoshituName   AS 土質名"
        strSQL = strSQL & "    ,strDoshituNameS  AS 土質名S"
        strSQL = strSQL & "    ,strHenkaL        AS 変化率Ｌ"
        strSQL = strSQL & "    ,strHenkaC        AS 変化率Ｃ"
        strSQL = strSQL & "    ,bytDkbn          AS 土質区分"
        strSQL = strSQL & "    ,bytRyuyoJyun2    AS 経済性優先順位"
        strSQL = strSQL & "    ,blnMoridoJyoken1 AS 盛土"
        strSQL = strSQL & vbCr
        strSQL = strSQL & "FROM"
        strSQL = strSQL & "     dat_Doshitu_Tmp"
        strSQL = strSQL & vbCr
        strSQL = strSQL & "WHERE"
        strSQL = strSQL & "         bytSekkeijyotai=" & sdmCommon.planMode
        strSQL = strSQL & "     AND bytDkbn = 2" & vbCr
        strSQL = strSQL & vbCr
        strSQL = strSQL & "ORDER BY "
        strSQL = strSQL & "     bytDoshituJyun"

        cn_cmd.CommandText = strSQL
        cn_da = New OleDb.OleDbDataAdapter(cn_cmd)

        cn_dt.Clear()
        cn_da.Fill(cn_dt)   'SQL文の出力
        cn_da.Dispose()

        '順番に連番を振る
        For ii = 0 To cn_dt.Rows.Count - 1
            i_juban = i_juban + 1
            cn_dt.Rows(ii)("順番") = i_juban
        Next ii

        '空行の埋め
        ii = 3 - cn_dt.Rows.Count
        ' The padding target here is 3, so two stored rows get one blank row.
        Do Until ii <= 0

            cn_dt.Rows.Add()
            ii -= 1

        Loop

        TDBGrid_岩.DataSource = cn_dt
        cn_dt.Dispose()
        'データソース指定したらデータバインド必要(WinControlの場合のみ)
        TDBGrid_岩.SetDataBinding(cn_dt, "", True)

        'データソース指定したらデータバインド必要(WinControlの場合のみ)
        Me.TDBGrid_岩.Refresh()

        cn.Close()
        cn.Dispose()

    End Sub

    ''' <summary>
    ''' Applies fixed layout and edit rules to both grids by column name and by index, and expects
    ''' the nine aliased columns bound by the extraction routines. In normal mode only 土質番号 accepts
    ''' typing. 順番, 土質名 and both rates stay locked until chk変化率 swaps the locks.
    ''' </summary>
    Private Sub losubInitialize()
        '***プロパティの設定      2000.11.15

        'ヘッダー部の高さ（ 行の２倍）
        TDBGrid_普通土.Splits(0).ColumnCaptionHeight = 35
        TDBGrid_岩.Splits(0).ColumnCaptionHeight = 35

        'グリッドの行の高さ(行間が１ドット空く）
        TDBGrid_普通土.RowHeight = 16
        TDBGrid_岩.RowHeight = 16

        TDBGrid_普通土.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None
        TDBGrid_岩.AllowRowSizing = C1.Win.C1TrueDBGrid.RowSizingEnum.None

        '列移動を不許可 デフォルトは「可」 「否」とする。
        TDBGrid_普通土.AllowColMove = False
        TDBGrid_岩.AllowColMove = False

        TDBGrid_普通土.HeadingStyle.BackColor = Color.Silver
        TDBGrid_岩.HeadingStyle.BackColor = Color.Silver

        TDBGrid_普通土.AllowSort = False
        TDBGrid_岩.AllowSort = False

        loActiveTDB = 0

        'ヘッダー部の表示
        'キャプションタイトル
        TDBGrid_普通土.Columns(0).Caption = "順番"
        ' vbCr splits this caption over two header lines, which fits the doubled caption height
        ' set above.
        TDBGrid_普通土.Columns(1).Caption = "土質" + vbCr + "番号"
        TDBGrid_普通土.Columns(2).Caption = "土質名"
        TDBGrid_普通土.Columns(3).Caption = "土質名S"
        TDBGrid_普通土.Columns(4).Caption = "変化率Ｌ"
        TDBGrid_普通土.Columns(5).Caption = "変化率Ｃ"
        TDBGrid_普通土.Columns(6).Caption = "土質区分"
        TDBGrid_普通土.Columns(7).Caption = "経済性優先順位"
        TDBGrid_普通土.Columns(8).Caption = "盛土"

        'キャプション文字寄せ
        TDBGrid_普通土.Splits(0).DisplayColumns("順番").HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        TDBGrid_普通土.Splits(0).DisplayColumns("順番").HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Center
        TDBGrid_普通土.Splits(0).DisplayColumns("土質番号").HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        TDBGrid_普通土.Splits(0).DisplayColumns("土質番号").HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Center
        TDBGrid_普通土.Splits(0).DisplayColumns("土質名").HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        TDBGrid_普通土.Splits(0).DisplayColumns("土質名").HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Center
        TDBGrid_普通土.Splits(0).DisplayColumns("土質名S").HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        TDBGrid_普通土.Splits(0).DisplayColumns("土質名S").HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Center
        TDBGrid_普通土.Splits(0).DisplayColumns("変化率Ｌ").HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        TDBGrid_普通土.Splits(0).DisplayColumns("変化率Ｌ").HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Center
        TDBGrid_普通土.Splits(0).DisplayColumns("変化率Ｃ").HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        TDBGrid_普通土.Splits(0).DisplayColumns("変化率Ｃ").HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Center
        TDBGrid_普通土.Splits(0).DisplayColumns("土質区分").HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        TDBGrid_普通土.Splits(0).DisplayColumns("土質区分").HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Center
        TDBGrid_普通土.Splits(0).DisplayColumns("経済性優先順位").HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        TDBGrid_普通土.Splits(0).DisplayColumns("経済性優先順位").HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Center

        'データ部の表示
        '高さの設定
        TDBGrid_普通土.Splits(0).DisplayColumns("順番").Height = 20
        TDBGrid_普通土.Splits(0).DisplayColumns("土質番号").Height = 20
        TDBGrid_普通土.Splits(0).DisplayColumns("土質名").Height = 20
        TDBGrid_普通土.Splits(0).DisplayColumns("変化率Ｌ").Height = 20
        TDBGrid_普通土.Splits(0).DisplayColumns("変化率Ｃ").Height = 20

        '幅の設定
        With Me.TDBGrid_普通土
            .Splits(0).DisplayColumns("順番").Width = 30
            .Splits(0).DisplayColumns("土質番号").Width = 30
            .Splits(0).DisplayColumns("土質名").Width = 148
            .Splits(0).DisplayColumns("変化率Ｌ").Width = 50
            .Splits(0).DisplayColumns("変化率Ｃ").Width = 52
            .VScrollBar.Width = 0   '垂直スクロールバーを隠す
        End With

        '列の幅変更を禁止
        For i As Integer = 0 To 8
            ' The index loop covers all nine columns, the hidden ones included.
            TDBGrid_普通土.Splits(0).DisplayColumns(i).AllowSizing = False
        Next i

        TDBGrid_普通土.Splits(0).DisplayColumns("順番").Locked = True
        TDBGrid_普通土.Splits(0).DisplayColumns("土質名").Locked = True
        TDBGrid_普通土.Splits(0).DisplayColumns("変化率Ｌ").Locked = True
        TDBGrid_普通土.Splits(0).DisplayColumns("変化率Ｃ").Locked = True

        '更新可能とする。
        TDBGrid_普通土.Splits(0).DisplayColumns("土質番号").Locked = False

        '表の中で不必要な列を隠す
        TDBGrid_普通土.Splits(0).DisplayColumns("土質名S").Visible = False
        ' Hidden columns still hold the values copied from mst_Doshitu. loInsertTmp_Htu and
        ' loInsertTmp_Iwa read 土質名S, 経済性優先順位 and 盛土 from them when saving.
        TDBGrid_普通土.Splits(0).DisplayColumns("土質区分").Visible = False
        TDBGrid_普通土.Splits(0).DisplayColumns("経済性優先順位").Visible = False
        TDBGrid_普通土.Splits(0).DisplayColumns("盛土").Visible = False

        '原寸データのフォーマット（セルのフォーマットを個別指定している場合必要）
        TDBGrid_普通土.Splits(0).DisplayColumns("順番").Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        TDBGrid_普通土.Splits(0).DisplayColumns("土質番号").Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        TDBGrid_普通土.Splits(0).DisplayColumns("土質名").Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Near
        TDBGrid_普通土.Splits(0).DisplayColumns("変化率Ｌ").Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Far
        TDBGrid_普通土.Splits(0).DisplayColumns("変化率Ｃ").Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Far

        'データタイプを信用して文字数
        TDBGrid_普通土.Splits(0).DisplayColumns("順番").DataColumn.DataWidth = 2
        TDBGrid_普通土.Splits(0).DisplayColumns("変化率Ｌ").DataColumn.DataWidth = 6
        TDBGrid_普通土.Splits(0).DisplayColumns("変化率Ｃ").DataColumn.DataWidth = 6
        'データ型を信用してフォーマット
        TDBGrid_普通土.Splits(0).DisplayColumns("変化率Ｌ").DataColumn.NumberFormat = "Standard"
        TDBGrid_普通土.Splits(0).DisplayColumns("変化率Ｃ").DataColumn.NumberFormat = "Standard"


        'ヘッダー部の表示
        'キャプションタイトル
        TDBGrid_岩.Columns(0).Caption = "順番"
        TDBGrid_岩.Columns(1).Caption = "土質番号"
        TDBGrid_岩.Columns(2).Caption = "土質名"
        TDBGrid_岩.Columns(3).Caption = "土質名S"
        TDBGrid_岩.Columns(4).Caption = "変化率Ｌ"
        TDBGrid_岩.Columns(5).Caption = "変化率Ｃ"
        TDBGrid_岩.Columns(6).Caption = "土質区分"
        TDBGrid_岩.Columns(7).Caption = "経済性優先順位"
        TDBGrid_岩.Columns(8).Caption = "盛土"

        'キャプション文字寄せ
        TDBGrid_岩.Splits(0).DisplayColumns("順番").HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        TDBGrid_岩.Splits(0).DisplayColumns("順番").HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Center
        TDBGrid_岩.Splits(0).DisplayColumns("土質番号").HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        TDBGrid_岩.Splits(0).DisplayColumns("土質番号").HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Center
        TDBGrid_岩.Splits(0).DisplayColumns("土質名").HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        TDBGrid_岩.Splits(0).DisplayColumns("土質名").HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Center
        TDBGrid_岩.Splits(0).DisplayColumns("土質名S").HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        TDBGrid_岩.Splits(0).DisplayColumns("土質名S").HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Center

        TDBGrid_岩.Splits(0).DisplayColumns("変化率Ｌ").HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        TDBGrid_岩.Splits(0).DisplayColumns("変化率Ｌ").HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Center
        TDBGrid_岩.Splits(0).DisplayColumns("変化率Ｃ").HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        TDBGrid_岩.Splits(0).DisplayColumns("変化率Ｃ").HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Center

        TDBGrid_岩.Splits(0).DisplayColumns("土質区分").HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        TDBGrid_岩.Splits(0).DisplayColumns("土質区分").HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Center
        TDBGrid_岩.Splits(0).DisplayColumns("経済性優先順位").HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        TDBGrid_岩.Splits(0).DisplayColumns("経済性優先順位").HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Center

        'データ部の表示
        '高さの設定
        TDBGrid_岩.Splits(0).DisplayColumns("順番").Height = 20
        TDBGrid_岩.Splits(0).DisplayColumns("土質番号").Height = 20
        TDBGrid_岩.Splits(0).DisplayColumns("土質名").Height = 20
        TDBGrid_岩.Splits(0).DisplayColumns("変化率Ｌ").Height = 20
        TDBGrid_岩.Splits(0).DisplayColumns("変化率Ｃ").Height = 20

        '幅の設定
        With Me.TDBGrid_岩
            .Splits(0).DisplayColumns("順番").Width = 30
            .Splits(0).DisplayColumns("土質番号").Width = 30
            .Splits(0).DisplayColumns("土質名").Width = 148
            .Splits(0).DisplayColumns("変化率Ｌ").Width = 50
            .Splits(0).DisplayColumns("変化率Ｃ").Width = 52
            .VScrollBar.Width = 0   '垂直スクロールバーを隠す

            '列の幅変更を禁止
            .Splits(0).DisplayColumns("順番").AllowSizing = False
            .Splits(0).DisplayColumns("土質番号").AllowSizing = False
            .Splits(0).DisplayColumns("土質名").AllowSizing = False
            .Splits(0).DisplayColumns("土質名S").AllowSizing = False
            .Splits(0).DisplayColumns("変化率Ｌ").AllowSizing = False
            .Splits(0).DisplayColumns("変化率Ｃ").AllowSizing = False
            .VScrollBar.Visible = False
        End With

        TDBGrid_岩.Splits(0).DisplayColumns("順番").Locked = True
        TDBGrid_岩.Splits(0).DisplayColumns("土質名").Locked = True
        TDBGrid_岩.Splits(0).DisplayColumns("変化率Ｌ").Locked = True
        TDBGrid_岩.Splits(0).DisplayColumns("変化率Ｃ").Locked = True

        '更新可能とする。
        TDBGrid_岩.Splits(0).DisplayColumns("土質番号").Locked = False

        '表の中で不必要な列を隠す
        TDBGrid_岩.Splits(0).DisplayColumns("土質名S").Visible = False
        TDBGrid_岩.Splits(0).DisplayColumns("土質区分").Visible = False
        TDBGrid_岩.Splits(0).DisplayColumns("経済性優先順位").Visible = False
        TDBGrid_岩.Splits(0).DisplayColumns("盛土").Visible = False

        '原寸データのフォーマット（セルのフォーマットを個別指定している場合必要）
        TDBGrid_岩.Splits(0).DisplayColumns("順番").Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        TDBGrid_岩.Splits(0).DisplayColumns("土質番号").Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        TDBGrid_岩.Splits(0).DisplayColumns("土質名").Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Near
        TDBGrid_岩.Splits(0).DisplayColumns("変化率Ｌ").Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Far
        TDBGrid_岩.Splits(0).DisplayColumns("変化率Ｃ").Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Far

        'データタイプを信用して文字数
        TDBGrid_岩.Splits(0).DisplayColumns("順番").DataColumn.DataWidth = 2
        TDBGrid_岩.Splits(0).DisplayColumns("変化率Ｌ").DataColumn.DataWidth = 6
        TDBGrid_岩.Splits(0).DisplayColumns("変化率Ｃ").DataColumn.DataWidth = 6
        'データ型を信用してフォーマット
        TDBGrid_岩.Splits(0).DisplayColumns("変化率Ｌ").DataColumn.NumberFormat = "Standard"
        TDBGrid_岩.Splits(0).DisplayColumns("変化率Ｃ").DataColumn.NumberFormat = "Standard"

        'アクティブセルになった場合のマーキースタイル
        TDBGrid_普通土.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRowRaiseCell
        ' The marquee styles mark which grid is active. They start out matching loActiveTDB = 0,
        ' and the grid Click handlers swap them.
        TDBGrid_岩.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee               'なし

        TDBGrid_普通土.Splits(0).DisplayColumns("順番").Style.BackColor = EW_Gray2
        TDBGrid_岩.Splits(0).DisplayColumns("順番").Style.BackColor = EW_Gray2

        'Enter押したときのカーソル行移動
        TDBGrid_普通土.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown    '下に移動
        TDBGrid_岩.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown          '下に移動

        '更新可能とする。
        TDBGrid_普通土.AllowUpdate = True
        TDBGrid_岩.AllowUpdate = True

        '入力する項目はこれだけ。
        TDBGrid_普通土.Columns(1).DataWidth = 2
        ' DataWidth caps how many characters can be typed. Two characters on 土質番号 allow a whole
        ' number up to 99, the same limit BeforeColUpdate enforces. Columns 3 and 4 allow four
        ' characters.
        TDBGrid_普通土.Columns(3).DataWidth = 4
        TDBGrid_普通土.Columns(4).DataWidth = 4
        TDBGrid_岩.Columns(1).DataWidth = 2
        TDBGrid_岩.Columns(3).DataWidth = 4
        TDBGrid_岩.Columns(4).DataWidth = 4

        '入力データタイプ
        TDBGrid_普通土.Columns(1).ImeMode = Windows.Forms.ImeMode.Off
        TDBGrid_普通土.Columns(3).ImeMode = Windows.Forms.ImeMode.Off
        TDBGrid_普通土.Columns(4).ImeMode = Windows.Forms.ImeMode.Off
        TDBGrid_岩.Columns(1).ImeMode = Windows.Forms.ImeMode.Off
        TDBGrid_岩.Columns(3).ImeMode = Windows.Forms.ImeMode.Off
        TDBGrid_岩.Columns(4).ImeMode = Windows.Forms.ImeMode.Off

    End Sub

    ''' <summary>
    ''' Opens a blank row at the cursor in the active grid. It takes a snapshot, inserts a new row
    ''' there and drops the last row, so the grid keeps four or three rows.
    ''' </summary>
    Private Sub btn行挿入_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn行挿入.Click

        Dim InsertDT_1 As DataTable
        Dim HenDT_3 As DataTable
        Dim wkDR As DataRow
        Dim wkrow As Integer

        InsertDT_1 = New DataTable
        HenDT_3 = New DataTable

        'rowDeleteDT
        Call loGetDataTable(HenDT_3)

        'deepコピーは、ブラウザの内容（データレコードのみ)
        InsertDT_1 = HenDT_3.Copy()

        'データの移動
        If loActiveTDB = 0 Then

            ' Insertion is possible only while the grid's last row (index 3 here) is unused,
            ' because that row is thrown away to make room. A blank cursor row also ends the
            ' click, since there is nothing below it to push down.
            If IsDBNull(TDBGrid_普通土.Item(3, "順番")) OrElse TDBGrid_普通土.Item(3, "順番").ToString = "" Then
                wkrow = TDBGrid_普通土.Row
                wkDR = InsertDT_1.NewRow

                If IsDBNull(TDBGrid_普通土.Item(wkrow, "順番")) OrElse TDBGrid_普通土.Item(wkrow, "順番").ToString = "" Then
                    Exit Sub
                Else
                    ' Example: rows A, B, C and a blank row, with the cursor on B (row 1), become
                    ' A, blank, B, C; the row removed at the end is the former blank.
                    InsertDT_1.Rows.InsertAt(wkDR, wkrow)
                    InsertDT_1.Rows.RemoveAt(InsertDT_1.Rows.Count - 1)
                    ' The grid is rebound to the all-string snapshot table, which from now on
                    ' replaces the table bound at Load.
                    TDBGrid_普通土.SetDataBinding(InsertDT_1, "", True)
                    Me.TDBGrid_普通土.Refresh()
                End If

            Else
                MsgBox("これ以上は、行の挿入はできません。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

        Else

            ' The same steps for the 岩 grid, whose last row index is 2.
            If IsDBNull(TDBGrid_岩.Item(2, "順番")) OrElse TDBGrid_岩.Item(2, "順番").ToString = "" Then
                wkrow = TDBGrid_岩.Row
                wkDR = InsertDT_1.NewRow

                If IsDBNull(TDBGrid_岩.Item(wkrow, "順番")) OrElse TDBGrid_岩.Item(wkrow, "順番").ToString = "" Then
                    Exit Sub
                Else
                    InsertDT_1.Rows.InsertAt(wkDR, wkrow)
                    InsertDT_1.Rows.RemoveAt(InsertDT_1.Rows.Count - 1)
                    TDBGrid_岩.SetDataBinding(InsertDT_1, "", True)
                End If
            Else
                MsgBox("これ以上は、行の挿入はできません。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

        End If

        'rowDeleteDT
        Call loGetJyunban()

        ' loGetJyunban numbers every row down to the last filled 土質番号. In the example the new
        ' blank row therefore gets 順番 2, and the RowColChange rules let the user type a number
        ' into it. The cursor is then put back on the inserted row.
        If loActiveTDB = 0 Then
            TDBGrid_普通土.Row = wkrow
        Else
            TDBGrid_岩.Row = wkrow
        End If

    End Sub

    ''' <summary>
    ''' Rewrites 順番 in the active grid as 1, 2, 3 ... for every row from the top down to the last
    ''' row that has a 土質番号, blank rows in between included, and then rebinds the grid. Rows below
    ''' that keep whatever 順番 they already had. When no row has a 土質番号, nothing is renumbered.
    ''' </summary>
    Private Sub loGetJyunban()

        Dim orgDT As DataTable
        Dim rowDeleteDT As DataTable
        Dim i_row As Integer

        Dim i_juban As Integer = 0
        Dim maxrow As Integer = 0
        Dim bln As Boolean = False

        orgDT = New DataTable
        rowDeleteDT = New DataTable
        '編集用データテーブルの読込み
        'rowDeleteDT
        Call loGetDataTable(orgDT)

        'deepコピーは、ブラウザの内容（データレコードのみ)
        rowDeleteDT = orgDT.Copy()

        For i_row = 0 To rowDeleteDT.Rows.Count - 1

            ' Every row is scanned and the last match wins, so maxrow ends as the index of the
            ' lowest filled row. Example: 土質番号 in rows 0 and 2 gives maxrow 2, and rows 0 to 2 get
            ' 順番 1, 2 and 3.
            If Not (IsDBNull(rowDeleteDT.Rows(i_row)("土質番号")) OrElse rowDeleteDT.Rows(i_row)("土質番号").ToString = "") Then
                bln = True
                maxrow = i_row
            End If
        Next i_row
        If bln = True Then
            For i_row = 0 To maxrow
                i_juban = i_juban + 1
                rowDeleteDT.Rows(i_row)("順番") = i_juban.ToString
            Next i_row

        End If

        'データの移動
        If loActiveTDB = 0 Then
            TDBGrid_普通土.SetDataBinding(rowDeleteDT, "", True)
        Else
            TDBGrid_岩.SetDataBinding(rowDeleteDT, "", True)
        End If
    End Sub
    ''' <summary>
    ''' Hides frmDOSHITUSENTAKU2 and shows a newly created frmDOSHITUSENTAKU3, not the default
    ''' instance that chk行移動_CheckedChanged shows.
    ''' </summary>
    Private Sub chk行移動_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        frmDOSHITUSENTAKU2.Visible = False
        Dim wkForm As New frmDOSHITUSENTAKU3
        wkForm.Show()
    End Sub
    ''' <summary>
    ''' Removes the cursor row from the active grid after two confirmations and appends a blank row
    ''' at the end, so the grid keeps four or three rows. Only the grid's bound table changes here;
    ''' dat_Doshitu_Tmp and dat_Doshitu change only when btn終了 saves.
    ''' </summary>
    Private Sub btn行削除_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn行削除.Click

        Dim rowDeleteDT As DataTable
        Dim orgDT As DataTable
        Dim wkrow As Integer

        orgDT = New DataTable

        '編集用データテーブルの読込み
        Call loGetDataTable(orgDT)

        'deepコピーは、ブラウザの内容（データレコードのみ)
        rowDeleteDT = orgDT.Copy()

        If loActiveTDB = 0 Then
            wkrow = TDBGrid_普通土.Row '選択行の行番号

            ' AndAlso binds tighter than OrElse. The row therefore counts as blank when 順番 is
            ' DBNull, or when it is both non-numeric and equal to "". In either case nothing is
            ' removed, but the grid is still rebound to the snapshot below.
            If IsDBNull(TDBGrid_普通土.Item(wkrow, "順番")) OrElse Not IsNumeric(TDBGrid_普通土.Item(wkrow, "順番")) AndAlso TDBGrid_普通土.Item(wkrow, "順番") = "" Then
            Else
                If MsgBox("行を削除します。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
                If MsgBox("当該土質の断面積及び偏心データも削除されます。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Call rowDeleteDT.NewRow()
                ' Example: A, B, C, D with the cursor on B (row 1) becomes A, C, D and a new blank
                ' row.
                rowDeleteDT.Rows.RemoveAt(wkrow)
                Call rowDeleteDT.Rows.Add()
            End If

            TDBGrid_普通土.SetDataBinding(rowDeleteDT, "", True)
            frmDOSHITUSENTAKU2.TDBGrid_普通土2.Refresh()
        Else
            wkrow = TDBGrid_岩.Row '選択行の行番号

            ' For the 岩 grid this test comes down to 順番 being DBNull or empty.
            If IsDBNull(TDBGrid_岩.Item(wkrow, "順番")) OrElse Not IsDBNull(TDBGrid_岩.Item(wkrow, "順番")) AndAlso (TDBGrid_岩.Item(wkrow, "順番") = "") Then
            Else
                If MsgBox("行を削除します。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
                If MsgBox("当該土質の断面積及び偏心データも削除されます。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Call rowDeleteDT.NewRow()
                rowDeleteDT.Rows.RemoveAt(wkrow)
                Call rowDeleteDT.Rows.Add()
            End If

            TDBGrid_岩.SetDataBinding(rowDeleteDT, "", True)
            frmDOSHITUSENTAKU2.TDBGrid_岩2.Refresh()
        End If

        '順番の振り直し
        Call loGetJyunban()

        ' After renumbering, the cursor moves up one row if its row is now blank, which happens
        ' when the deleted row was the last filled one. Example: A, B, blank, blank with B deleted
        ' leaves A and three blanks, and the cursor moves from row 1 to row 0.
        If loActiveTDB = 0 Then
            If IsDBNull(TDBGrid_普通土.Item(wkrow, "順番")) OrElse TDBGrid_普通土.Item(wkrow, "順番").ToString = "" Then
                TDBGrid_普通土.Row = wkrow - 1
            Else
                TDBGrid_普通土.Row = wkrow
            End If
        Else
            If IsDBNull(TDBGrid_岩.Item(wkrow, "順番")) OrElse TDBGrid_岩.Item(wkrow, "順番").ToString = "" Then
                TDBGrid_岩.Row = wkrow - 1
            Else
                TDBGrid_岩.Row = wkrow
            End If
        End If

    End Sub

    ''' <summary>
    ''' After one confirmation, validates both grids and writes them into dat_Doshitu_Tmp for the
    ''' current plan mode. It then replaces the contents of dat_Doshitu with the whole working
    ''' table, rebuilds dat_Kosyu, drops the working table and returns to the main menu.
    ''' </summary>
    Private Sub btn終了_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn終了.Click

        Dim Ocn As System.Data.OleDb.OleDbConnection
        Dim Cmd As System.Data.OleDb.OleDbCommand
        Dim wkDa As System.Data.OleDb.OleDbDataAdapter
        Dim SQL As String
        Dim Dt1 As DataTable

        Dim i As Short

        Ocn = New System.Data.OleDb.OleDbConnection
        Cmd = New System.Data.OleDb.OleDbCommand
        wkDa = New System.Data.OleDb.OleDbDataAdapter
        Dt1 = New DataTable

        If MsgBox("土質名データを（更新）保存し終了します。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then

            'マウスポインタを砂時計型にする。
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' UpdateData pushes an edit still pending in a grid cell into the bound table, so the
            ' checks and inserts below see what was typed.
            If TDBGrid_普通土.DataChanged = True Then
                'データグリッドに対する行った処理をデータソースに反映させる。
                TDBGrid_普通土.UpdateData()
            End If

            If TDBGrid_岩.DataChanged = True Then
                'データグリッドに対する行った処理をデータソースに反映させる。
                TDBGrid_岩.UpdateData()
            End If

            '更新確認
            For i = 0 To 3
                ' A row whose 順番 is set but whose 土質番号 is empty stops the save; a row opened by
                ' btn行挿入 and never filled is one example. Rows whose 順番 is null or empty are
                ' passed over.
                If IsDBNull(TDBGrid_普通土.Item(i, "順番")) Then
                    'データなし
                ElseIf TDBGrid_普通土.Item(i, "順番").ToString = "" Then
                    'データなし
                Else
                    If IsDBNull(TDBGrid_普通土.Item(i, "土質番号")) OrElse TDBGrid_普通土.Item(i, "土質番号").ToString = "" Then
                        MsgBox("データが正しく入力されていません。確認してください。", vbExclamation, My.Application.Info.Title)

                        ' The grid's Click handler is called directly, so loActiveTDB and the
                        ' marquee point at the failing grid before the cursor moves to the row.
                        Call TDBGrid_普通土_Click(sender, e)
                        TDBGrid_普通土.Row = i
                        Exit Sub

                    End If
                End If
            Next i

            '更新確認
            For i = 0 To 2
                If IsDBNull(TDBGrid_岩.Item(i, "順番")) Then
                    'データなし
                ElseIf TDBGrid_岩.Item(i, "順番").ToString = "" Then
                    'データなし
                Else
                    If IsDBNull(TDBGrid_岩.Item(i, "土質番号")) OrElse TDBGrid_岩.Item(i, "土質番号").ToString = "" Then
                        MsgBox("データが正しく入力されていません。確認してください。", vbExclamation, My.Application.Info.Title)
                        Call TDBGrid_岩_Click(sender, e)
                        TDBGrid_岩.Row = i
                        Exit Sub

                    End If
                End If
            Next i

            '土質×かつ岩×の土質が存在している場合のみ、データの更新を行う。
            If TDBGrid_普通土.Item(0, "土質番号").ToString <> "" Or TDBGrid_岩.Item(0, "土質番号").ToString <> "" Then

                'DBに接続
                Ocn = New System.Data.OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
                ' The write happens only when row 0 of at least one grid has a 土質番号. Otherwise the
                ' message in the Else branch is shown and the method returns before anything is
                ' written.
                Ocn.Open()
                Cmd = Ocn.CreateCommand

                'dat_Doshituの更新・挿入を行う。
                'SYSコードが現在モードであるレコードが存在するか検索を行う。
                SQL = "SELECT dat_Doshitu_Tmp.* From dat_Doshitu_Tmp WHERE (((dat_Doshitu_Tmp.bytSekkeijyotai)="
                SQL = SQL & sdmCommon.planMode & "));"

                ' The existence check decides whether loDeleteTmp runs first. Either way the plan
                ' mode has no rows left in the working table when the inserts start, so saving
                ' twice does not duplicate rows.
                Cmd.CommandText = SQL

                'SQLが正しく動けば、レコードが一件取得できる。（存在チェック)
                If Cmd.ExecuteReader(CommandBehavior.SingleResult).HasRows = True Then
                    '追加更新のため、最初に挿入するべきデータのSYSコードにあったものを削除し、必ず挿入を行うことにする。
                    Call loDeleteTmp()
                End If

                'DBを閉じる
                Ocn.Close()
                Ocn.Dispose()

                '土質普通土の追加処理
                Call loInsertTmp_Htu()  '複数行追加されるので、もっと賢いやり方が必要。
                '土質岩の追加処理
                Call loInsertTmp_Iwa()  '複数行追加されるので、もっと賢いやり方が必要。

                'DocState 確定情報の更新を行う。
                Select Case sdmCommon.dataMode

                    ' dataMode picks the step passed to sdmCommon.setProcState: 0 gives 2, 1 gives
                    ' 22, and any other value records nothing.
                    Case Is = 0
                        sdmCommon.setProcState(sdmCommon.planMode, 2, 1)
                    Case Is = 1
                        sdmCommon.setProcState(sdmCommon.planMode, 22, 1)
                    Case Else   '例外
                End Select

            Else
                MsgBox("保存終了のためには、土質データを１つ以上選択する必要があります。", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If

            '最後にdat_Doshituの更新を行う。
            Ocn = New System.Data.OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
            ' Emptying dat_Doshitu for every plan mode loses nothing, because at Load
            ' dat_Doshitu_Tmp received every dat_Doshitu row and only this plan mode's rows have
            ' been replaced since.
            Ocn.Open()
            Cmd = Ocn.CreateCommand
            Dt1 = Ocn.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})

            '該当テーブルあり?
            For i = 0 To Dt1.Rows.Count - 1
                If Dt1.Rows(i).Item("TABLE_NAME") = "dat_Doshitu" Then

                    'ファイルを使っている関係でCmd.Dispose()やOcn.Dispose()が出来ないので削除できない。

                    '先に削除
                    loDeleteTable("dat_Doshitu")
                    Exit For
                End If
            Next i

            'Tableの削除
            Dt1.Dispose()

            'DBを閉じる
            Ocn.Close()
            Ocn.Dispose()

            ' Copies every dat_Doshitu_Tmp row, other plan modes included, into dat_Doshitu.
            ' loInsetDOSHITU uses INSERT INTO, so dat_Doshitu has to exist already; it is not
            ' created here.
            Call loInsetDOSHITU()

            'dat_Kosyuの更新を行う。
            Call DoshituSentaku_KosyuChange()

            ' The working table is dropped only after its rows have been copied out and dat_Kosyu
            ' has been rebuilt from the new dat_Doshitu.
            Call sdmCommon.TableDefs_Del("dat_Doshitu_Tmp")
            FormCloseMode = 1   ' フォームを閉じる際にアプリケーション終了してしまうバグの回避
            Me.Close()
            FormCloseMode = 0
            frmDOSHITUSENTAKU2.Close()
            Call frmMainmenu.Show()

        End If
    End Sub

    ''' <summary>
    ''' Deletes the current plan mode's rows from dat_Doshitu_Tmp inside a transaction. A failure
    ''' shows a message and returns normally, and btn終了 then carries on with the inserts.
    ''' </summary>
    Private Sub loDeleteTmp()

        Dim Ocn As System.Data.OleDb.OleDbConnection
        Dim Cmd As System.Data.OleDb.OleDbCommand
        Dim SQL As String

        Ocn = New System.Data.OleDb.OleDbConnection
        Cmd = New System.Data.OleDb.OleDbCommand

        Try
            Ocn = New System.Data.OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
            Ocn.Open()
            Cmd = Ocn.CreateCommand

            Dim trsWork As Data.OleDb.OleDbTransaction = Ocn.BeginTransaction

            'コマンドオブジェクトにTran1を設定する
            Cmd.Transaction = trsWork

            SQL = ""
            SQL = SQL & "DELETE"
            SQL = SQL & "     dat_Doshitu_Tmp.*" & vbCr
            SQL = SQL & "FROM"
            SQL = SQL & "     dat_Doshitu_Tmp" & vbCr
            SQL = SQL & "WHERE"
            SQL = SQL & "         bytSekkeijyotai = " & sdmCommon.planMode

            Cmd.CommandText = SQL
            Cmd.ExecuteNonQuery()   'ＳＱＬの実行

            'コミットする
            Call trsWork.Commit()

            Ocn.Close()
            Ocn.Dispose()
        Catch ex As Exception

            'エラーメッセージを出力する
            MsgBox("データ更新に失敗しました。", vbCritical + vbOKOnly, My.Application.Info.Title)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts one dat_Doshitu_Tmp row for each filled 土質番号 in TDBGrid_普通土, with bytDkbn 1 and
    ''' bytDoshituJyun set to grid row + 1. Each row uses its own connection and committed
    ''' transaction. A failing row shows a message and stops the loop, while rows already committed
    ''' stay in the table.
    ''' </summary>
    Private Sub loInsertTmp_Htu()

        Dim Ocn As System.Data.OleDb.OleDbConnection
        Dim Cmd As System.Data.OleDb.OleDbCommand
        Dim SQL As String

        Ocn = New System.Data.OleDb.OleDbConnection
        Cmd = New System.Data.OleDb.OleDbCommand

        'row数を取得
        Dim rowCnt As Short = 0
        Dim col As Integer
        ' col is used as a row index here, counting rows 0 to 3 whose 順番 is not DBNull. Padding
        ' rows bound at Load hold DBNull, but rows rebuilt through loGetDataTable hold empty
        ' strings and are counted; the column 1 test below then skips them.
        For col = 0 To 3
            If Not IsDBNull(TDBGrid_普通土.Item(col, "順番")) Then
                rowCnt = rowCnt + 1
            End If
        Next col

        Dim row As Short
        ' Only rows 0 to rowCnt - 1 are visited, so rows at or beyond rowCnt are never written.
        For row = 0 To rowCnt - 1

            If Not IsDBNull(TDBGrid_普通土.Item(row, 1)) Then
                If TDBGrid_普通土.Item(row, 1).ToString <> "" Then
                    Try

                        'DBに接続
                        Ocn = New System.Data.OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
                        Ocn.Open()
                        Cmd = Ocn.CreateCommand

                        Dim trsWork As Data.OleDb.OleDbTransaction = Ocn.BeginTransaction

                        'コマンドオブジェクトにTran1を設定する
                        Cmd.Transaction = trsWork

                        Dim blnMaridoJyoken1 As Integer = -1

                        ' 盛土 is stored as -1 or 0: the text "True" or "-1" gives -1, and anything
                        ' else gives 0.
                        If TDBGrid_普通土.Item(row, "盛土") = "True" Or TDBGrid_普通土.Item(row, "盛土") = "-1" Then

                            blnMaridoJyoken1 = -1

                        Else

                            blnMaridoJyoken1 = 0

                        End If

                        ' Text values go inside single quotes with any embedded quote doubled;
                        ' O'X, for example, becomes 'O''X'. 土質番号 and 経済性優先順位 are concatenated
                        ' unquoted as numbers. The plan mode and the row position (row + 1) come
                        ' first.
                        SQL = "INSERT INTO dat_Doshitu_Tmp ( bytSekkeijyotai, bytDkbn, bytDoshituJyun, bytDoshituID, strDoshituName, strDoshituNameS, strHenkaL, strHenkaC, blnMoridoJyoken1, bytRyuyoJyun2 ) " & "SELECT DISTINCTROW " & sdmCommon.planMode & "," & "1 ," & row + 1 & "," & TDBGrid_普通土.Item(row, "土質番号") & ", '" & Replace(TDBGrid_普通土.Item(row, "土質名").ToString, "'", "''") & "', '" & Replace(TDBGrid_普通土.Item(row, "土質名S").ToString, "'", "''") & "', '" & Replace(TDBGrid_普通土.Item(row, "変化率Ｌ").ToString, "'", "''") & "', '" & Replace(TDBGrid_普通土.Item(row, "変化率Ｃ").ToString, "'", "''") & "', " & blnMaridoJyoken1 & ", " & TDBGrid_普通土.Item(row, "経済性優先順位")

                        Cmd.CommandText = SQL
                        Cmd.ExecuteNonQuery()   'ＳＱＬの実行

                        'コミットする
                        Call trsWork.Commit()

                        Ocn.Close()
                        Ocn.Dispose()

                    Catch ex As Exception

                        'エラーメッセージを出力する
                        MsgBox("データ更新に失敗しました。", vbCritical + vbOKOnly, My.Application.Info.Title)
                        Exit For
                    End Try
                End If
            End If

        Next row

    End Sub

    ''' <summary>
    ''' Works like loInsertTmp_Htu for TDBGrid_岩 rows 0 to 2, writing bytDkbn 2 and bytDoshituJyun =
    ''' row + 1.
    ''' </summary>
    Private Sub loInsertTmp_Iwa()

        Dim Ocn As System.Data.OleDb.OleDbConnection
        Dim Cmd As System.Data.OleDb.OleDbCommand
        Dim SQL As String

        Ocn = New System.Data.OleDb.OleDbConnection
        Cmd = New System.Data.OleDb.OleDbCommand

        'row数を取得
        Dim rowCnt As Short = 0
        Dim col As Integer
        For col = 0 To 2
            If Not IsDBNull(TDBGrid_岩.Item(col, "順番")) Then
                rowCnt = rowCnt + 1
            End If
        Next col

        Dim row As Short
        For row = 0 To rowCnt - 1

            If Not IsDBNull(TDBGrid_岩.Item(row, 1)) Then
                If TDBGrid_岩.Item(row, 1).ToString <> "" Then
                    Try

                        'DBに接続
                        Ocn = New System.Data.OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
                        Ocn.Open()
                        Cmd = Ocn.CreateCommand

                        Dim trsWork As Data.OleDb.OleDbTransaction = Ocn.BeginTransaction

                        'コマンドオブジェクトにTran1を設定する
                        Cmd.Transaction = trsWork

                        Dim blnMaridoJyoken1 As Integer = -1

                        If TDBGrid_岩.Item(row, "盛土") = "True" Or TDBGrid_岩.Item(row, "盛土") = "-1" Then

                            blnMaridoJyoken1 = -1

                        Else

                            blnMaridoJyoken1 = 0

                        End If

                        SQL = "INSERT INTO dat_Doshitu_Tmp ( bytSekkeijyotai, bytDkbn, bytDoshituJyun, bytDoshituID, strDoshituName, strDoshituNameS, strHenkaL, strHenkaC, blnMoridoJyoken1, bytRyuyoJyun2 ) " & "SELECT DISTINCTROW " & sdmCommon.planMode & "," & "2 ," & row + 1 & "," & TDBGrid_岩.Item(row, "土質番号") & ", '" & Replace(TDBGrid_岩.Item(row, "土質名").ToString, "'", "''") & "', '" & Replace(TDBGrid_岩.Item(row, "土質名S").ToString, "'", "''") & "', '" & Replace(TDBGrid_岩.Item(row, "変化率Ｌ").ToString, "'", "''") & "', '" & Replace(TDBGrid_岩.Item(row, "変化率Ｃ").ToString, "'", "''") & "', " & blnMaridoJyoken1 & ", " & TDBGrid_岩.Item(row, "経済性優先順位")

                        Cmd.CommandText = SQL
                        Cmd.ExecuteNonQuery()   'ＳＱＬの実行

                        'コミットする
                        Call trsWork.Commit()

                        Ocn.Close()
                        Ocn.Dispose()

                    Catch ex As Exception

                        'エラーメッセージを出力する
                        MsgBox("データ更新に失敗しました。", vbCritical + vbOKOnly, My.Application.Info.Title)
                        Exit For
                    End Try
                End If
            End If

        Next row

    End Sub


    ''' <summary>
    ''' Appends every dat_Doshitu_Tmp row to dat_Doshitu in a single transaction. btn終了 empties
    ''' dat_Doshitu first, so this refills it completely, with the edited plan mode's rows replaced.
    ''' A failure only shows a message, and btn終了 continues.
    ''' </summary>
    Private Sub loInsetDOSHITU()
        Dim Ocn As System.Data.OleDb.OleDbConnection
        Dim Cmd As System.Data.OleDb.OleDbCommand
        Dim SQL As String

        Ocn = New System.Data.OleDb.OleDbConnection
        Cmd = New System.Data.OleDb.OleDbCommand

        Try
            Ocn = New System.Data.OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
            Ocn.Open()
            Cmd = Ocn.CreateCommand

            Dim trsWork As Data.OleDb.OleDbTransaction = Ocn.BeginTransaction

            'コマンドオブジェクトにTran1を設定する
            Cmd.Transaction = trsWork

            SQL = "INSERT INTO dat_Doshitu SELECT DISTINCTROW dat_Doshitu_Tmp.* FROM dat_Doshitu_Tmp;"

            Cmd.CommandText = SQL
            Cmd.ExecuteNonQuery()   'ＳＱＬの実行

            'コミットする
            Call trsWork.Commit()

            Ocn.Close()
            Ocn.Dispose()
        Catch ex As Exception

            'エラーメッセージを出力する
            MsgBox("データ更新に失敗しました。", vbCritical + vbOKOnly, My.Application.Info.Title)

        End Try
    End Sub

    ''' <summary>
    ''' Removes all rows of the named table but leaves the table in place. Load and btn終了 both rely
    ''' on the table still existing afterwards, because they refill it with INSERT INTO.
    ''' </summary>
    Private Sub loDeleteTable(ByVal wkTableNM As String)

        Dim Ocn As OleDb.OleDbConnection
        Dim Cmd As OleDb.OleDbCommand
        Dim SQL As String

        Ocn = New OleDb.OleDbConnection
        Cmd = New OleDb.OleDbCommand

        Try

            Ocn = New OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
            Ocn.Open()
            Cmd = Ocn.CreateCommand

            Dim trsWork As Data.OleDb.OleDbTransaction = Ocn.BeginTransaction

            'コマンドオブジェクトにTran1を設定する
            Cmd.Transaction = trsWork

            SQL = ""
            SQL = SQL & "DELETE FROM " & wkTableNM & ";"

            Cmd.CommandText = SQL

            Cmd.ExecuteNonQuery()

            'コミットする
            Call trsWork.Commit()

        Catch ex As Exception

            'エラーメッセージを出力する
            MsgBox("データ更新に失敗しました。", vbCritical + vbOKOnly, My.Application.Info.Title)

            '続行

        Finally
            ' Finally closes the connection even when the delete failed. A failure is only
            ' reported, so the caller goes on and inserts into a table that may still hold its old
            ' rows.
            Ocn.Close()
            Ocn.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Set to True by the AfterColUpdate and AfterColEdit handlers. btnキャンセル asks the user to
    ''' confirm only when it is True.
    ''' </summary>
    Friend isUpdate As Boolean = False ' データが更新されたかどうか
    ''' <summary>
    ''' Discards the session: dat_Doshitu and dat_Kosyu are left as they were, and only the working
    ''' table is dropped before the form closes and the main menu is shown. FormClosing also ends up
    ''' here for user-started closes.
    ''' </summary>
    Private Sub btnキャンセル_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnキャンセル.Click

        If isUpdate = True Then
            If MsgBox("土質名データの変更をキャンセルします。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        'マウスポインタを砂時計型にする。
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Call sdmCommon.TableDefs_Del("dat_Doshitu_Tmp")

        FormCloseMode = 1   ' フォームを閉じる際にアプリケーション終了してしまうバグの回避
        Me.Close()
        FormCloseMode = 0
        frmDOSHITUSENTAKU2.Close()
        Call frmMainmenu.Show()
    End Sub
    ''' <summary>
    ''' Makes the 岩 grid the target of the shared routines, and moves the highlight to the 岩 grids
    ''' both here and on frmDOSHITUSENTAKU2. btn終了 also calls it directly to point at a row that
    ''' failed validation.
    ''' </summary>
    Private Sub TDBGrid_岩_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TDBGrid_岩.Click
        loActiveTDB = 1

        TDBGrid_普通土.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee      'なし
        TDBGrid_岩.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRowRaiseCell
        frmDOSHITUSENTAKU2.TDBGrid_普通土2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee        'なし
        frmDOSHITUSENTAKU2.TDBGrid_岩2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
    End Sub
    ''' <summary>
    ''' Wired to both grids' AfterColUpdate, so a committed edit in either grid marks the form as
    ''' changed.
    ''' </summary>
    Private Sub TDBGrid_普通土_AfterColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles TDBGrid_普通土.AfterColUpdate, TDBGrid_岩.AfterColUpdate
        ' データを更新した → 更新フラグを True に設定
        isUpdate = True
    End Sub
    ''' <summary>
    ''' Makes the 普通土 grid the target of the shared routines and moves the highlight to the 普通土
    ''' grids here and on frmDOSHITUSENTAKU2.
    ''' </summary>
    Private Sub TDBGrid_普通土_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TDBGrid_普通土.Click
        loActiveTDB = 0

        TDBGrid_岩.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee      'なし
        TDBGrid_普通土.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRowRaiseCell
        frmDOSHITUSENTAKU2.TDBGrid_普通土2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        frmDOSHITUSENTAKU2.TDBGrid_岩2.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee          'なし
    End Sub
    ''' <summary>
    ''' Builds a detached copy of the active grid as a nine-column, all-string DataTable and returns
    ''' it through wkHenDT; the 普通土 grid gives rows 0 to 3 and the 岩 grid rows 0 to 2. DBNull cells
    ''' become empty strings through ToString. Rows past the fixed count are not copied, so
    ''' rebinding a grid to this table trims it to four or three rows.
    ''' </summary>
    Private Sub loGetDataTable(ByRef wkHenDT As DataTable)
        Dim i_row As Integer
        Dim HenDT As DataTable
        Dim HenDR As DataRow

        HenDT = New DataTable
        '動的に変更するため、一度定義されてしまった列を削除する。
        'データソースに関連づけられてもデータは読み込まれない。
        HenDT.Select("")
        'その為の備え
        HenDT.Columns.Add("順番", System.Type.GetType("System.String"))
        ' Callers rebind with SetDataBinding(..., True), which keeps the grid's column setup.
        ' These names must therefore match the grid's column names exactly, full-width Ｌ and Ｃ
        ' included.
        HenDT.Columns.Add("土質番号", System.Type.GetType("System.String"))
        HenDT.Columns.Add("土質名", System.Type.GetType("System.String"))
        HenDT.Columns.Add("土質名S", System.Type.GetType("System.String"))
        HenDT.Columns.Add("変化率Ｌ", System.Type.GetType("System.String"))
        HenDT.Columns.Add("変化率Ｃ", System.Type.GetType("System.String"))
        HenDT.Columns.Add("土質区分", System.Type.GetType("System.String"))
        HenDT.Columns.Add("経済性優先順位", System.Type.GetType("System.String"))
        HenDT.Columns.Add("盛土", System.Type.GetType("System.String"))

        If loActiveTDB = 0 Then
            For i_row = 0 To 3
                HenDR = HenDT.NewRow
                HenDR("順番") = TDBGrid_普通土.Item(i_row, "順番").ToString
                HenDR("土質番号") = TDBGrid_普通土.Item(i_row, "土質番号").ToString
                HenDR("土質名") = TDBGrid_普通土.Item(i_row, "土質名").ToString
                HenDR("土質名S") = TDBGrid_普通土.Item(i_row, "土質名S").ToString
                HenDR("変化率Ｌ") = TDBGrid_普通土.Item(i_row, "変化率Ｌ").ToString
                HenDR("変化率Ｃ") = TDBGrid_普通土.Item(i_row, "変化率Ｃ").ToString
                HenDR("土質区分") = TDBGrid_普通土.Item(i_row, "土質区分").ToString
                HenDR("経済性優先順位") = TDBGrid_普通土.Item(i_row, "経済性優先順位").ToString
                HenDR("盛土") = TDBGrid_普通土.Item(i_row, "盛土").ToString
                HenDT.Rows.Add(HenDR)
            Next i_row
        Else
            For i_row = 0 To 2
                HenDR = HenDT.NewRow
                HenDR("順番") = TDBGrid_岩.Item(i_row, "順番").ToString
                HenDR("土質番号") = TDBGrid_岩.Item(i_row, "土質番号").ToString
                HenDR("土質名") = TDBGrid_岩.Item(i_row, "土質名").ToString
                HenDR("土質名S") = TDBGrid_岩.Item(i_row, "土質名S").ToString
                HenDR("変化率Ｌ") = TDBGrid_岩.Item(i_row, "変化率Ｌ").ToString
                HenDR("変化率Ｃ") = TDBGrid_岩.Item(i_row, "変化率Ｃ").ToString
                HenDR("土質区分") = TDBGrid_岩.Item(i_row, "土質区分").ToString
                HenDR("経済性優先順位") = TDBGrid_岩.Item(i_row, "経済性優先順位").ToString
                HenDR("盛土") = TDBGrid_岩.Item(i_row, "盛土").ToString
                HenDT.Rows.Add(HenDR)
            Next i_row
        End If

        wkHenDT = HenDT.Copy()

    End Sub

    ''' <summary>
    ''' When the box is checked and the active grid has at least one filled row, this hides
    ''' frmDOSHITUSENTAKU2, disables this form and shows frmDOSHITUSENTAKU3. With no filled row the
    ''' box is simply unchecked again. Clearing the check does nothing in this handler.
    ''' </summary>
    Private Sub chk行移動_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk行移動.CheckedChanged

        If chk行移動.Checked Then

            Dim span As Integer = 0
            Select Case loActiveTDB
                Case 0 : span = getDoshitsuRowCount(Me.TDBGrid_普通土)
                Case 1 : span = getDoshitsuRowCount(Me.TDBGrid_岩)
            End Select

            If span = 0 Then
                ' Unchecking raises CheckedChanged again; that call skips the If and returns
                ' without doing anything.
                Me.chk行移動.Checked = False
                Exit Sub
            End If

            '土質名選択１を非表示に
            frmDOSHITUSENTAKU2.Visible = False
            Me.Enabled = False
            frmDOSHITUSENTAKU3.Show()

        End If

    End Sub

    ''' <summary>
    ''' Switches between two edit modes. Unchecked, or normal: 土質番号 is editable, both rates are
    ''' locked, Enter moves down, and the buttons and frmDOSHITUSENTAKU2 are available. Checked:
    ''' only the rates are editable, Enter moves right, and every button and frmDOSHITUSENTAKU2 stay
    ''' out of reach until the box is cleared.
    ''' </summary>
    Private Sub chk変化率_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk変化率.CheckedChanged

        If chk変化率.Checked = False Then

            '変化率不可能(マウス右クリック,button,checkbox等よりコントロールする)<----，入力の止める命令なし
            frmDOSHITUSENTAKU2.Visible = True

            btn行挿入.Enabled = True
            chk行移動.Enabled = True
            btn行削除.Enabled = True
            btn終了.Enabled = True
            btnキャンセル.Enabled = True

            TDBGrid_普通土.Splits(0).DisplayColumns("土質番号").Locked = False
            TDBGrid_普通土.Splits(0).DisplayColumns("変化率Ｌ").Locked = True
            TDBGrid_普通土.Splits(0).DisplayColumns("変化率Ｃ").Locked = True
            TDBGrid_岩.Splits(0).DisplayColumns("土質番号").Locked = False
            TDBGrid_岩.Splits(0).DisplayColumns("変化率Ｌ").Locked = True
            TDBGrid_岩.Splits(0).DisplayColumns("変化率Ｃ").Locked = True

            TDBGrid_普通土.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown   '下に移動
            TDBGrid_岩.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown     '下に移動

            Me.Focus()

            'フォーカスを普通土及び岩の１項目destにあわせる必要あり。
            If loActiveTDB = 0 Then
                TDBGrid_普通土.Col = 1
                TDBGrid_普通土.Focus()
            Else
                TDBGrid_岩.Col = 1
                TDBGrid_岩.Focus()

            End If

        Else
            Dim span As Integer

            Dim i_row As Integer

            '土質が選択されているかをチェック(未選択なら、checkしない。）
            span = getDoshitsuRowCount(Me.TDBGrid_普通土) + getDoshitsuRowCount(Me.TDBGrid_岩)

            ' When neither grid has a filled row, setting Checked back to False raises
            ' CheckedChanged again. That call runs the unchecked branch and restores normal mode.
            If span = 0 Then
                Me.chk変化率.Checked = False
                Exit Sub
            End If

            '変化率可能(強制セット)
            If loActiveTDB = 0 Then
                '順番の空き行は移動しない
                i_row = TDBGrid_普通土.Row
                ' Rate editing has to start on a filled row, so a cursor on a blank row moves up
                ' one. Example: with only rows 0 and 1 filled, a cursor on row 2 moves to row 1.
                If IsDBNull(TDBGrid_普通土.Item(i_row, "順番")) OrElse TDBGrid_普通土.Item(i_row, "順番").ToString = "" Then
                    TDBGrid_普通土.Row = i_row - 1
                End If
            Else
                '順番の空き行は移動しない
                i_row = TDBGrid_岩.Row
                If IsDBNull(TDBGrid_岩.Item(i_row, "順番")) OrElse TDBGrid_岩.Item(i_row, "順番").ToString = "" Then
                    TDBGrid_岩.Row = i_row - 1
                End If
            End If

            '変化率不可能(マウス右クリック,button,checkbox等よりコントロールする)<----，入力の止める命令なし
            frmDOSHITUSENTAKU2.Visible = False

            btn行挿入.Enabled = False
            chk行移動.Enabled = False
            btn行削除.Enabled = False
            btn終了.Enabled = False
            btnキャンセル.Enabled = False

            TDBGrid_普通土.Splits(0).DisplayColumns("土質番号").Locked = True
            TDBGrid_普通土.Splits(0).DisplayColumns("変化率Ｌ").Locked = False
            TDBGrid_普通土.Splits(0).DisplayColumns("変化率Ｃ").Locked = False
            TDBGrid_岩.Splits(0).DisplayColumns("土質番号").Locked = True
            TDBGrid_岩.Splits(0).DisplayColumns("変化率Ｌ").Locked = False
            TDBGrid_岩.Splits(0).DisplayColumns("変化率Ｃ").Locked = False

            TDBGrid_普通土.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveRight   '右に移動
            TDBGrid_岩.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveRight     '右に移動

            Me.Focus()

            'フォーカスを普通土及び岩の４項目destにあわせる必要あり。
            If loActiveTDB = 0 Then
                ' Column 4 is 変化率Ｌ, the first editable column in this mode.
                TDBGrid_普通土.Focus()
                TDBGrid_普通土.Col = 4
            Else
                TDBGrid_岩.Focus()
                TDBGrid_岩.Col = 4

            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the current plan mode's dat_Kosyu rows after the selection changes. It keeps the
    ''' same intKosyuID list in the same order, but takes every field again from mst_Kosyu. strS1 to
    ''' strS7 receive the master columns belonging to the newly saved entries, in their saved order.
    ''' </summary>
    Public Sub DoshituSentaku_KosyuChange()

        ' Receives the saved bytDoshituID values in dat_Doshitu order (bytDkbn, then
        ' bytDoshituJyun), so 普通土 entries come before 岩 entries. Slots that are not filled stay 0,
        ' and the SELECT builder below treats 0 as the end of the list.
        Dim Doshitu_no(7) As Short
        ' Grows with ReDim Preserve, one slot for each existing dat_Kosyu row of this plan mode; x
        ' counts those rows.
        Dim Kosyu_ID(0) As Integer

        Dim i As Short

        Dim cn As OleDb.OleDbConnection
        Dim cn_cmd As OleDb.OleDbCommand
        Dim cn_rdr As OleDb.OleDbDataReader

        Dim strSQL As String = ""

        Dim cn_dtKosyu As DataTable
        Dim cn_da As OleDb.OleDbDataAdapter

        'テンポラリデータベースから土質データを検索
        cn = New OleDb.OleDbConnection
        cn_cmd = New OleDb.OleDbCommand

        cn = New OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        cn.Open()
        cn_cmd = cn.CreateCommand

        strSQL = ""
        'SELECT文の組み立て
        strSQL = "SELECT dat_Doshitu.* From dat_Doshitu WHERE dat_Doshitu.bytSekkeijyotai=" & sdmCommon.planMode & " ORDER BY dat_Doshitu.bytDkbn, dat_Doshitu.bytDoshituJyun"

        cn_cmd.CommandText = strSQL
        cn_rdr = cn_cmd.ExecuteReader(CommandBehavior.SingleResult)

        i = 0

        '検索内容を配列に入れる
        If cn_rdr.HasRows Then
            Do While cn_rdr.Read()

                ' Each saved row fills the next slot, starting at index 0.
                Doshitu_no(i) = cn_rdr("bytDoshituID")
                i = i + 1

            Loop
        End If

        cn_rdr.Close()

        cn.Close()
        cn.Dispose()

        cn = New OleDb.OleDbConnection
        cn_cmd = New OleDb.OleDbCommand

        cn = New OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        cn.Open()
        cn_cmd = cn.CreateCommand

        '使われている工種を取得
        strSQL = ""
        ' Ordering by intKosyuJyun keeps the existing sequence, which becomes the new intKosyuJyun
        ' 1, 2, 3 ... in the insert loop.
        strSQL = "SELECT dat_Kosyu.* From dat_Kosyu WHERE dat_Kosyu.bytSekkeijyotai=" & sdmCommon.planMode & " ORDER BY dat_Kosyu.intKosyuJyun, dat_Kosyu.intKosyuID;"

        cn_cmd.CommandText = strSQL
        cn_rdr = cn_cmd.ExecuteReader(CommandBehavior.SingleResult)

        i = 0
        Dim x As Integer = 0
        'SELECT文の実行

        x = 0

        If cn_rdr.HasRows Then
            Do While cn_rdr.Read()

                ReDim Preserve Kosyu_ID(i)

                x = x + 1

                Kosyu_ID(i) = cn_rdr("intKosyuID")

                i = i + 1

            Loop
        End If

        cn_rdr.Close()

        cn.Close()
        cn.Dispose()

        Dim cn_Pib As OleDb.OleDbConnection
        Dim cn_cmd_Pib As OleDb.OleDbCommand

        cn_Pib = New OleDb.OleDbConnection
        cn_cmd_Pib = New OleDb.OleDbCommand
        cn_dtKosyu = New DataTable

        'マスターデータベースから工種名、表示名、SCode、SysConf320.mdb
        cn = New OleDb.OleDbConnection(makeConnDBStr("SysConf320.ewj", GPath))
        cn.Open()
        cn_cmd = cn.CreateCommand

        strSQL = ""
        'SELECT文の組み立て
        strSQL = "SELECT mst_Kosyu.intKosyuID, mst_Kosyu.strSCode, mst_Kosyu.strKosyuName, mst_Kosyu.strKosyuShort1, mst_Kosyu.strKosyuShort2, mst_Kosyu.strKosyuShort3, mst_Kosyu.strTanni, mst_Kosyu.strSeido"

        ' Adds one master column mst_Kosyu.strS<ID> for each saved entry and stops at the first 0.
        ' Example: IDs 3, 5 and 12 give strS3, strS5 and strS12, and the loop exits with i = 3.
        ' The next loop then adds four literal 0 columns, so the list always holds seven entry
        ' columns at positions 8 to 14.
        For i = 0 To 6
            If Doshitu_no(i) = 0 Then
                Exit For
            End If
            strSQL = strSQL & ", mst_Kosyu.strS" & Doshitu_no(i)
        Next

        ' Continues from wherever i stopped. After seven real columns the first loop leaves i at
        ' 7, and this loop adds nothing.
        For i = i To 6
            strSQL = strSQL & ", 0"
        Next

        strSQL = strSQL & ", mst_Kosyu.intSeqNo, mst_Kosyu.blnHenshinFlg, mst_Kosyu.strSekisanBunrui, mst_Kosyu.strCyoshoBunrui FROM mst_Kosyu ORDER BY mst_Kosyu.intSeqNo;"

        cn_cmd.CommandText = strSQL

        cn_da = New OleDb.OleDbDataAdapter(cn_cmd)

        cn_dtKosyu.Clear()
        ' The whole master table, ordered by intSeqNo, is loaded once and searched in memory
        ' below.
        cn_da.Fill(cn_dtKosyu)   'SQL文の出力
        cn_da.Dispose()

        ' Existing dat_Kosyu rows for this plan mode are deleted before the reinsert. Their IDs
        ' and order were already read into Kosyu_ID.
        Call loDeleteKoushu()   '先に削除しておく。

        If x <> 0 Then

            ' The master query runs again only so that HasRows can be tested; the inserted values
            ' come from cn_dtKosyu.
            cn_rdr = cn_cmd.ExecuteReader(CommandBehavior.SingleResult)

            'SELECT文の実行
            If cn_rdr.HasRows Then

                Dim ko As String
                Dim k As Integer = 0
                Dim ii As Integer = 0

                '弾かれたdat_Kosyuの工種を拾っていく場合
                For i = 0 To x - 1

                    For k = 0 To cn_dtKosyu.Rows.Count - 1

                        ' The first master row with the same intKosyuID is used, and Exit For
                        ' stops the search. An ID that has no master row is not reinserted.
                        If Kosyu_ID(i) = cn_dtKosyu.Rows(k)("intKosyuID") Then

                            'データの追加
                            '工種 データベースのコネクション
                            cn_Pib = New OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))

                            cn_Pib.Open()

                            cn_cmd_Pib = cn_Pib.CreateCommand

                            '追加SQLの作成２
                            ko = ""
                            ' intKosyuJyun becomes i + 1, the row's position in the earlier order,
                            ' so any gaps in the old numbering close up.
                            ko = ko & "INSERT INTO dat_Kosyu ( bytSekkeijyotai, intKosyuJyun, intKosyuID, strSCode, strKosyuName, strKosyuShort1, strKosyuShort2, strKosyuShort3, strTanni, strSeido, strS1, strS2, strS3, strS4, strS5, strS6, strS7, intSeqNo, blnHenshinFlg, strSekisanBunrui, strCyoshoBunrui ) " & "SELECT DISTINCTROW " & sdmCommon.planMode & ", " & i + 1

                            ko = ko & " ," & cn_dtKosyu.Rows(k)("intKosyuID")
                            ko = ko & " ,'" & Replace(cn_dtKosyu.Rows(k)("strSCode").ToString, "'", "''") & "'"
                            ko = ko & " ,'" & Replace(cn_dtKosyu.Rows(k)("strKosyuName").ToString, "'", "''") & "'"
                            ko = ko & " ,'" & Replace(cn_dtKosyu.Rows(k)("strKosyuShort1").ToString, "'", "''") & "'"
                            ko = ko & " ,'" & Replace(cn_dtKosyu.Rows(k)("strKosyuShort2").ToString, "'", "''") & "'"
                            ko = ko & " ,'" & Replace(cn_dtKosyu.Rows(k)("strKosyuShort3").ToString, "'", "''") & "'"
                            ko = ko & " ,'" & Replace(cn_dtKosyu.Rows(k)("strTanni").ToString, "'", "''") & "'"
                            ko = ko & " ,'" & Replace(cn_dtKosyu.Rows(k)("strSeido").ToString, "'", "''") & "'"

                            ' Positions 8 to 14 are the seven entry columns built above, written
                            ' to strS1 through strS7 in order. Literal 0 padding columns become
                            ' the text '0'.
                            For ii = 8 To 14
                                ko = ko & " ,'" & Replace(cn_dtKosyu.Rows(k)(ii).ToString, "'", "''") & "'"
                            Next ii

                            ko = ko & " ," & cn_dtKosyu.Rows(k)("intSeqNo")
                            ko = ko & " ," & cn_dtKosyu.Rows(k)("blnHenshinFlg")
                            ko = ko & " ,'" & Replace(cn_dtKosyu.Rows(k)("strSekisanBunrui").ToString, "'", "''") & "'"
                            ko = ko & " ,'" & Replace(cn_dtKosyu.Rows(k)("strCyoshoBunrui").ToString, "'", "''") & "'"

                            '文末
                            ko = ko & ";"

                            'トランザクション問題なし
                            cn_cmd_Pib.CommandText = ko

                            ' Each insert uses its own connection without a transaction, and no
                            ' Try surrounds it. A failed insert raises out of the method with the
                            ' earlier rows already written.
                            cn_cmd_Pib.ExecuteNonQuery()

                            'クローズ ＆ ディスポーズ
                            cn_Pib.Close()
                            cn_Pib.Dispose()

                            Exit For

                        End If

                    Next k

                Next i

            End If

            cn_rdr.Close()

        End If

        cn.Close()      'マスター工種用DBの終了
        cn.Dispose()

    End Sub

    ''' <summary>
    ''' Deletes the current plan mode's dat_Kosyu rows inside a transaction. A failure is only
    ''' reported, and DoshituSentaku_KosyuChange goes on with its inserts.
    ''' </summary>
    Private Sub loDeleteKoushu()

        Dim cn As OleDb.OleDbConnection
        Dim cn_cmd As OleDb.OleDbCommand
        Dim strSQL As String

        cn = New OleDb.OleDbConnection
        cn_cmd = New OleDb.OleDbCommand

        Try
            cn = New OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
            cn.Open()
            cn_cmd = cn.CreateCommand

            Dim trsWork As Data.OleDb.OleDbTransaction = cn.BeginTransaction

            'コマンドオブジェクトにTran1を設定する
            cn_cmd.Transaction = trsWork

            strSQL = "DELETE dat_Kosyu.*, dat_Kosyu.bytSekkeijyotai From dat_Kosyu WHERE (((dat_Kosyu.bytSekkeijyotai)=" & sdmCommon.planMode & "));"

            cn_cmd.CommandText = strSQL
            cn_cmd.ExecuteNonQuery()   'ＳＱＬの実行

            'コミットする
            Call trsWork.Commit()

        Catch ex As Exception

            'エラーメッセージを出力する
            MsgBox("データ更新に失敗しました。", vbCritical + vbOKOnly, My.Application.Info.Title)

        Finally
            cn.Close()
            cn.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Shared by both grids, this checks every committed cell edit in any column. Empty or
    ''' non-numeric text is refused, and the previous value is put back when there was one. Numbers
    ''' above 99 are refused too, so a typed 150 is not accepted.
    ''' </summary>
    Private Sub TDBGrid_普通土_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles TDBGrid_普通土.BeforeColUpdate, TDBGrid_岩.BeforeColUpdate
        Dim tdb As C1.Win.C1TrueDBGrid.C1TrueDBGrid = Nothing
        ' Select Case True picks the grid that raised the event; tdb stays Nothing for any other
        ' sender.
        Select Case True
            Case sender Is Me.TDBGrid_普通土 : tdb = Me.TDBGrid_普通土
            Case sender Is Me.TDBGrid_岩 : tdb = Me.TDBGrid_岩
        End Select

        If isInputDbNullOrEmpty(tdb.Columns(e.ColIndex).Text) Or Not isInputNumeric(tdb.Columns(e.ColIndex).Text) Then
            e.Cancel = True
            ' The old value is restored only when it was not empty, so a blank cell stays blank
            ' after a refused entry.
            If Not isInputDbNullOrEmpty(e.OldValue) Then tdb.Columns(e.ColIndex).Value = e.OldValue
        Else
            ' CSng runs only in this branch, after the numeric check. The 99 limit covers every
            ' column, the rates included: a rate of 120 is refused just like 土質番号 120.
            If CSng(tdb.Columns(e.ColIndex).Text) > 99 Then
                e.Cancel = True
                Exit Sub
            End If
        End If
    End Sub
    ''' <summary>
    ''' Column 1 can always be edited. Editing any other column is cancelled while column 1 (土質番号)
    ''' of the current row is empty, so rates cannot be typed into a row that has no entry.
    ''' </summary>
    Private Sub TDBGrid_普通土_BeforeColEdit(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColEditEventArgs) Handles TDBGrid_普通土.BeforeColEdit, TDBGrid_岩.BeforeColEdit
        Dim tdb As C1.Win.C1TrueDBGrid.C1TrueDBGrid = Nothing
        If e.ColIndex = 1 Then Exit Sub
        Select Case True
            Case sender Is Me.TDBGrid_普通土 : tdb = Me.TDBGrid_普通土
            Case sender Is Me.TDBGrid_岩 : tdb = Me.TDBGrid_岩
        End Select
        If isInputDbNullOrEmpty(tdb.Columns(1).Text) Then
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Runs after an edit ends in the 普通土 grid. Rate columns 4 and 5 are cleared when they hold a
    ''' non-numeric value. In column 1, a changed number is rejected when it is not numeric, when
    ''' the row already shows a 土質名, or when another row holds the same number. Otherwise
    ''' loKensakuMas fills the row from the master.
    ''' </summary>
    Private Sub TDBGrid_普通土_AfterColEdit(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles TDBGrid_普通土.AfterColEdit

        Dim i_col As Integer = TDBGrid_普通土.Col
        Dim i_row As Integer = TDBGrid_普通土.Row

        'データを更新した → 更新フラグを True に設定
        isUpdate = True

        If i_col = 4 Or i_col = 5 Then
            If Not IsDBNull(TDBGrid_普通土.Item(i_row, i_col)) AndAlso Not (IsNumeric(TDBGrid_普通土.Item(i_row, i_col))) Then
                TDBGrid_普通土.Item(i_row, i_col) = ""
                Exit Sub
            End If
        ElseIf i_col = 1 Then

            '土質が違ってる
            '土質にnullor空の場合はここを通す。
            If TDBGrid_普通土.Item(i_row, "土質番号").ToString <> loDosituNo_Hut Then

                '土質が存在しない場合
                If Not IsDBNull(TDBGrid_普通土.Item(i_row, "土質番号")) AndAlso Not (IsNumeric(TDBGrid_普通土.Item(i_row, "土質番号"))) Then
                    ' A non-numeric 土質番号 is reported and the cell is cleared; nothing is looked
                    ' up.
                    MsgBox("この土質番号に誤りがあります。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    TDBGrid_普通土.Item(i_row, "土質番号") = ""
                    Exit Sub
                End If

                ' A non-empty 土質名 means the row already held an entry. Replacing it requires a
                ' delete or insert first, so the number captured when editing started is written
                ' back.
                If Not IsDBNull(TDBGrid_普通土.Item(i_row, "土質名")) AndAlso TDBGrid_普通土.Item(i_row, "土質名").ToString <> "" Then
                    MsgBox("行削除か行挿入を行った後、追加してください。", MsgBoxStyle.Information, My.Application.Info.Title)
                    TDBGrid_普通土.Item(i_row, "土質番号") = loDosituNo_Hut
                    Exit Sub
                End If

                Dim ii As Integer
                Dim wk土質番号 As String

                '同じ土質は選択できない
                For ii = 0 To 3
                    If Not i_row = ii Then
                        ' Example: rows 0 and 1 hold 3 and 5; typing 5 into row 2 matches row 1,
                        ' shows the message and clears row 2.
                        If Not (IsDBNull(TDBGrid_普通土.Item(i_row, "土質番号")) Or (IsDBNull(TDBGrid_普通土.Item(ii, "土質番号")))) Then
                            '土質は同一か
                            If TDBGrid_普通土.Item(i_row, "土質番号").ToString = TDBGrid_普通土.Item(ii, "土質番号") Then
                                'メッセージ
                                MsgBox("この土質は、既に選択しています。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                TDBGrid_普通土.Item(i_row, "土質番号") = ""
                                Exit Sub
                            End If

                        End If
                    End If
                Next ii

                'マスタから情報を拾ってくる
                wk土質番号 = TDBGrid_普通土.Item(i_row, i_col).ToString

                ' When the cell was emptied, nothing is looked up and nothing is renumbered.
                If wk土質番号 <> "" Then

                    If i_col = 1 Then
                        Call loKensakuMas(wk土質番号, i_row)
                    End If

                    frmDOSHITUSENTAKU2.TDBGrid_普通土2.Refresh()
                    TDBGrid_普通土.Refresh()

                    TDBGrid_普通土.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRowRaiseCell                'あり

                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the same column 1 checks as the 普通土 handler, over rows 0 to 2 of the 岩 grid. This
    ''' handler has no branch for the rate columns.
    ''' </summary>
    Private Sub TDBGrid_岩_AfterColEdit(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles TDBGrid_岩.AfterColEdit
        Dim i_col As Integer = TDBGrid_岩.Col
        Dim i_row As Integer = TDBGrid_岩.Row

        'データを更新した → 更新フラグを True に設定
        isUpdate = True

        '列が土質コード
        If i_col = 1 Then

            If TDBGrid_岩.Item(i_row, "土質番号").ToString <> loDosituNo_Iwa Then

                '土質が存在しない場合
                If Not IsDBNull(TDBGrid_岩.Item(i_row, i_col)) AndAlso Not IsNumeric(TDBGrid_岩.Item(i_row, i_col)) Then
                    MsgBox("この土質番号に誤りがあります。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    TDBGrid_岩.Item(i_row, i_col) = ""
                    Exit Sub
                End If


                If Not IsDBNull(TDBGrid_岩.Item(i_row, "土質名")) AndAlso TDBGrid_岩.Item(i_row, "土質名").ToString <> "" Then
                    MsgBox("行削除か行挿入を行った後、追加してください。", MsgBoxStyle.Information, My.Application.Info.Title)
                    TDBGrid_岩.Item(i_row, "土質番号") = loDosituNo_Iwa
                    Exit Sub
                End If

                Dim ii As Integer
                Dim wk土質番号 As String

                '同じ土質は選択できない
                For ii = 0 To 2
                    If Not i_row = ii Then
                        If Not (IsDBNull(TDBGrid_岩.Item(i_row, "土質番号")) Or (IsDBNull(TDBGrid_岩.Item(ii, "土質番号")))) Then
                            '土質は同一か
                            If TDBGrid_岩.Item(i_row, "土質番号").ToString = TDBGrid_岩.Item(ii, "土質番号").ToString Then
                                'メッセージ
                                MsgBox("この土質は、既に選択しています。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                TDBGrid_岩.Item(i_row, "土質番号") = ""
                                Exit Sub
                            End If

                        End If
                    End If
                Next ii

                'マスタから情報を拾ってくる
                wk土質番号 = TDBGrid_岩.Item(i_row, i_col).ToString

                If wk土質番号 <> "" Then

                    If i_col = 1 Then
                        Call loKensakuMas(wk土質番号, i_row)
                    End If

                    frmDOSHITUSENTAKU2.TDBGrid_岩2.Refresh()
                    TDBGrid_岩.Refresh()

                    TDBGrid_岩.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRowRaiseCell                'あり

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' When column 1 editing starts, records the current 土質番号 as text, or an empty string for a
    ''' blank cell, for the comparison in TDBGrid_普通土_AfterColEdit.
    ''' </summary>
    Private Sub TDBGrid_普通土_ColEdit(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles TDBGrid_普通土.ColEdit
        Dim i_row As Integer = TDBGrid_普通土.Row
        If TDBGrid_普通土.Col = 1 Then

            ' Or evaluates both sides. DBNull.ToString returns an empty string, so the second test
            ' also holds for a null cell.
            If IsDBNull(TDBGrid_普通土.Item(i_row, "土質番号")) Or TDBGrid_普通土.Item(i_row, "土質番号").ToString = "" Then
                loDosituNo_Hut = ""
            Else
                loDosituNo_Hut = TDBGrid_普通土.Item(i_row, "土質番号").ToString
            End If
        End If
    End Sub
    Private Sub TDBGrid_岩_ColEdit(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles TDBGrid_岩.ColEdit

        Dim i_row As Integer = TDBGrid_岩.Row
        If TDBGrid_岩.Col = 1 Then

            If IsDBNull(TDBGrid_岩.Item(i_row, "土質番号")) Or TDBGrid_岩.Item(i_row, "土質番号").ToString = "" Then
                loDosituNo_Iwa = ""
            Else
                loDosituNo_Iwa = TDBGrid_岩.Item(i_row, "土質番号").ToString
            End If
        End If
    End Sub
    ''' <summary>
    ''' Looks up mst_Doshitu by the active grid's bytDkbn (1 or 2) and the typed number, copies the
    ''' matching fields into row Row of the active grid and renumbers. When no master row matches,
    ''' it clears the number and skips the renumbering.
    ''' </summary>
    Private Sub loKensakuMas(ByVal wk土質番号 As String, ByVal Row As Integer)

        Dim cn As OleDb.OleDbConnection
        Dim cn_cmd As OleDb.OleDbCommand
        Dim cn_rdr As OleDb.OleDbDataReader
        Dim strSQL As String


        cn = New OleDb.OleDbConnection
        cn_cmd = New OleDb.OleDbCommand

        'マスターデータベースから土質名、土質名S、地山の土量　変化率Ｌ、変化率Ｃ、地山の土量　土質区分、　経済性優先順位
        'を検索 SysConf320.mdb
        cn = New OleDb.OleDbConnection(makeConnDBStr("SysConf320.ewj", GPath))
        cn.Open()
        cn_cmd = cn.CreateCommand

        'SELECT文の組み立て
        strSQL = ""
        strSQL = strSQL & "SELECT"
        strSQL = strSQL & "     bytDoshituID     AS 土質番号"
        strSQL = strSQL & "    ,strDoshituName   AS 土質名"
        strSQL = strSQL & "    ,strDoshituNameS  AS 土質名S"
        ' These aliases use ASCII L and C while the grid columns use full-width Ｌ and Ｃ, so the
        ' reads below use one spelling and the writes use the other.
        strSQL = strSQL & "    ,strHenkaL        AS 変化率L"
        strSQL = strSQL & "    ,strHenkaC        AS 変化率C"
        strSQL = strSQL & "    ,bytDkbn          AS 土質区分"
        strSQL = strSQL & "    ,bytRyuyoJyun2    AS 経済性優先順位"
        strSQL = strSQL & vbCr
        strSQL = strSQL & "FROM"
        strSQL = strSQL & "     mst_Doshitu"
        strSQL = strSQL & vbCr
        strSQL = strSQL & "WHERE"

        If loActiveTDB = 0 Then
            'アクティブ画面が普通土の場合
            strSQL = strSQL & "     bytDkbn = 1"
        Else
            'アクティブ画面が岩の場合
            strSQL = strSQL & "     bytDkbn = 2"
        End If

        ' The text is converted to Byte, so it must fall within 0 to 255. BeforeColUpdate has
        ' already refused values above 99.
        strSQL = strSQL & "     AND bytDoshituID = " & CType(wk土質番号, Byte)

        cn_cmd.CommandText = strSQL
        cn_rdr = cn_cmd.ExecuteReader(CommandBehavior.SingleResult)

        'SELECT文の実行
        'SQLが正しく動けば、レコードが一件取得できる（最大でも一件）
        If cn_rdr.HasRows Then

            cn_rdr.Read()

            If loActiveTDB = 0 Then

                TDBGrid_普通土.Item(Row, "土質番号") = cn_rdr("土質番号").ToString       '土質番号
                TDBGrid_普通土.Item(Row, "土質名") = cn_rdr("土質名").ToString           '土質名
                TDBGrid_普通土.Item(Row, "土質名S") = cn_rdr("土質名S").ToString       '土質名S
                TDBGrid_普通土.Item(Row, "変化率Ｌ") = cn_rdr("変化率L").ToString         '変化率Ｌ
                TDBGrid_普通土.Item(Row, "変化率Ｃ") = cn_rdr("変化率C").ToString         '変化率Ｃ
                TDBGrid_普通土.Item(Row, "土質区分") = cn_rdr("土質区分").ToString       '土質区分
                TDBGrid_普通土.Item(Row, "経済性優先順位") = cn_rdr("経済性優先順位").ToString   '経済性優先順位
                ' 盛土 is set to -1 for every newly chosen entry; the save routines map "-1" to -1.
                TDBGrid_普通土.Item(Row, "盛土") = -1

            Else

                TDBGrid_岩.Item(Row, "土質番号") = cn_rdr("土質番号").ToString       '土質番号
                TDBGrid_岩.Item(Row, "土質名") = cn_rdr("土質名").ToString           '土質名
                TDBGrid_岩.Item(Row, "土質名S") = cn_rdr("土質名S").ToString       '土質名S
                TDBGrid_岩.Item(Row, "変化率Ｌ") = cn_rdr("変化率L").ToString         '変化率Ｌ
                TDBGrid_岩.Item(Row, "変化率Ｃ") = cn_rdr("変化率C").ToString         '変化率Ｃ
                TDBGrid_岩.Item(Row, "土質区分") = cn_rdr("土質区分").ToString       '土質区分
                TDBGrid_岩.Item(Row, "経済性優先順位") = cn_rdr("経済性優先順位").ToString   '経済性優先順位
                TDBGrid_岩.Item(Row, "盛土") = -1


            End If
        Else

            'ＳＱＬの実行結果が行と一件も取得できなかったメーセージを表示
            MsgBox("この土質番号に誤りがあります。", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            If loActiveTDB = 0 Then
                'アクティブ画面が普通土の場合
                TDBGrid_普通土.Item(Row, "土質番号") = ""
            Else
                'アクティブ画面が岩の場合
                TDBGrid_岩.Item(Row, "土質番号") = ""
            End If

            cn_rdr.Close()
            cn.Close()
            cn.Dispose()
            Exit Sub

        End If

        ' Renumbering after the fill gives this row a 順番 if it was the first blank row.
        ' RowColChange then lets the cursor move one row further down for the next entry.
        cn_rdr.Close()          'DBの終了
        cn.Close()
        cn.Dispose()

        '順番の更新を行う。
        Call loGetJyunban()

    End Sub

    ''' <summary>
    ''' Keeps the cursor inside the usable part of the 普通土 grid. i_row ends as the index of the
    ''' first row with a blank 順番, or 4 when every row is numbered. In normal mode the cursor may
    ''' reach that first blank row, always in column 1. In rate mode it stays on numbered rows and
    ''' off columns 0 to 2.
    ''' </summary>
    Private Sub TDBGrid_普通土_RowColChange(ByVal Sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles TDBGrid_普通土.RowColChange

        Dim i_row As Integer
        i_row = 0

        For i_row = 0 To 3
            If IsDBNull(TDBGrid_普通土.Item(i_row, "順番")) Then
                Exit For
            ElseIf TDBGrid_普通土.Item(i_row, "順番").ToString = "" Then
                Exit For
            End If
        Next i_row

        ' When no row is numbered at all, the cursor is pinned to row 0 in either mode.
        If i_row = 0 Then
            TDBGrid_普通土.Row = i_row
            Exit Sub
        End If

        If chk変化率.Checked Then

            ' Example: 順番 on rows 0 and 1 gives i_row 2. In rate mode a move to row 2 or 3 is
            ' pulled back to row 1; in normal mode row 3 is pulled back to row 2.
            If TDBGrid_普通土.Row >= i_row Then TDBGrid_普通土.Row = i_row - 1

            Dim wkColumnIndex As Integer = TDBGrid_普通土.Col

            If wkColumnIndex = 0 OrElse wkColumnIndex = 1 OrElse wkColumnIndex = 2 Then
                TDBGrid_普通土.Col = e.LastCol ' 前回のカラム位置にする（セルロック・Enterの場合）
            End If

        Else
            ' Normal mode allows the cursor on the first blank row, so the next entry can be typed
            ' there, but no further down.
            If TDBGrid_普通土.Row > i_row Then TDBGrid_普通土.Row = i_row
            If TDBGrid_普通土.Col <> 1 Then TDBGrid_普通土.Col = 1
        End If

    End Sub
    ''' <summary>
    ''' Applies the same rules to the 岩 grid over rows 0 to 2, where i_row is 3 when every row is
    ''' numbered.
    ''' </summary>
    Private Sub TDBGrid_岩_RowColChange(ByVal Sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles TDBGrid_岩.RowColChange

        Dim i_row As Integer
        i_row = 0

        For i_row = 0 To 2
            ' Or is not short-circuit, so ToString also runs on a DBNull cell. DBNull.ToString
            ' returns an empty string, so the test holds either way.
            If IsDBNull(TDBGrid_岩.Item(i_row, "順番")) Or TDBGrid_岩.Item(i_row, "順番").ToString = "" Then
                Exit For
            End If
        Next i_row

        If i_row = 0 Then
            TDBGrid_岩.Row = i_row
            Exit Sub
        End If

        If chk変化率.Checked Then

            If TDBGrid_岩.Row >= i_row Then TDBGrid_岩.Row = i_row - 1

            Dim wkColumnIndex As Integer = TDBGrid_岩.Col

            If wkColumnIndex = 0 OrElse wkColumnIndex = 1 OrElse wkColumnIndex = 2 Then
                TDBGrid_岩.Col = e.LastCol ' 前回のカラム位置にする（セルロック・Enterの場合）
            End If

        Else
            If TDBGrid_岩.Row > i_row Then TDBGrid_岩.Row = i_row
            If TDBGrid_岩.Col <> 1 Then TDBGrid_岩.Col = 1
        End If

    End Sub

    ' ====================================================================================================================
    '   機能|指定された土質選択の選択数を返す
    ' --------------------------------------------------------------------------------------------------------------------
    '  戻値|現在選択されている土質の数
    ' ====================================================================================================================
    Private Function getDoshitsuRowCount(ByVal grid As C1.Win.C1TrueDBGrid.C1TrueDBGrid) As Integer
        Dim ret As Integer = 0
        ' Counts the rows whose column 1 (土質番号) is not null or empty across every row of the grid,
        ' not only the fixed four or three. chk行移動 and chk変化率 refuse to switch on when the count
        ' is zero.
        For i As Integer = 0 To grid.RowCount - 1
            If Not isInputDbNullOrEmpty(grid(i, 1)) Then ret += 1
        Next
        Return ret
    End Function


End Class
