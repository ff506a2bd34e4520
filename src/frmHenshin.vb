Option Strict Off
Option Explicit On

Friend Class frmHenshin
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 1 only around Me.Close in Henshin_CSCmdBtn_Click; while it is 0, FormClosing treats a
    ''' close as coming from outside the buttons and turns it into a cancel button click.
    ''' </summary>
    Private FormCloseMode As Integer = 0
    ''' <summary>
    ''' Set by TDBGrid0_AfterColUpdate; while it is False the cancel button closes without asking
    ''' for confirmation.
    ''' </summary>
    Private isUpdate As Boolean = False ' データの修正があったときTrue

    ''' <summary>
    ''' Station grid contents indexed (column, row): 0 = lngJyunban, 1 = formatted station name, 2 =
    ''' strTankyo with two decimals, 3 = intHankei or blank, 4 and up = one data column per
    ''' CaptArray column. A full-width space marks a cell closed to input, and an empty string marks
    ''' an open cell with no value.
    ''' </summary>
    Friend DataArray(,) As String
    ''' <summary>
    ''' Caption data indexed (caption row, data column): 0 = Doshitu ID (0 for placeholder columns),
    ''' 1 = Kosyu ID as text, 2 = strSeido, whose value 2 selects two decimals, 3 and 4 = short
    ''' names, 5 = Doshitu name or strKosyuShort3. Data column k here is TDBGrid0 column k + 4.
    ''' </summary>
    Private CaptArray(,) As String
    ''' <summary>
    ''' strMaeData values from dat_Henshin, indexed (data column, row) without the 4-column offset;
    ''' FetchCellStyle compares them with the current values, and the save writes them back
    ''' unchanged.
    ''' </summary>
    Friend MaeData(,) As String
    ' 同時面数構造体
    Private Structure StrDanmen1
        ''' <summary>
        ''' Jyun receives the read order, ID the bytDoshituID and Names the strDoshituNameS; entry k
        ''' corresponds to field 10 + k of each dat_Kosyu row during Load.
        ''' </summary>
        Dim Jyun As Short
        Dim ID As Short
        Dim Names As String
    End Structure
    ''' <summary>
    ''' Filled in dat_Doshitu order (bytDkbn, then bytDoshituJyun) and sized for eight entries.
    ''' </summary>
    Private StrDoshitu() As StrDanmen1
    ''' <summary>
    ''' One background colour per TDBGrid1 column, grown by one element on each call of
    ''' Henshin_CaptionStyle.
    ''' </summary>
    Private CBackColor() As System.Drawing.Color
    ''' <summary>
    ''' Pixel width of every data column in both grids, and also the step frmHenshin_Shown uses to
    ''' force a resize.
    ''' </summary>
    Private Const PWidth As Integer = 60


    '**************************************************
    '   表形式偏心距離入力 フォーム終了処理
    '**************************************************
    Private Sub button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn終了.Click, btnキャンセル.Click

        ' Both buttons share one handler, and the sender decides between saving and discarding.
        Call Henshin_CSCmdBtn_Click(sender)

    End Sub

    '**************************************************
    '   表形式偏心距離入力 フォームロード処理
    '**************************************************
    Private Sub frmHenshin_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' rs ends up as the number of dat_Doshitu rows read and then bounds the per-field loop
        ' over dat_Kosyu. xc is the last TDBGrid0 column index and KCNo the last data column
        ' index; they grow together, so xc stays KCNo + 4.
        Dim rs As Short
        Dim prs As Short
        Dim ss As String
        Dim cntOn As Short
        Dim ns As Short
        Dim jyunNo As Integer
        Dim isTateHenshin As Boolean

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Call drowPlanMode(lblSekkeisho)
        Dim cnDB As String = makeConnDBStr("Tmp.ewj", GPath)
        Using cn As New OleDb.OleDbConnection(cnDB)
            ss = "SELECT dat_KeisanJyoken.* From dat_KeisanJyoken WHERE dat_KeisanJyoken.bytSekkeijyotai=" & planMode.ToString() & ";"
            Using cmd As New OleDb.OleDbCommand(ss, cn)    ' DBコマンド作成
                cn.Open()
                With cmd.ExecuteReader()
                    If .HasRows Then
                        .Read()
                        ' blnHenshin in the calculation conditions for this planMode decides
                        ' whether the radius column 3 can take focus; when it cannot, its text is
                        ' centred instead. Without a row, column 3 keeps its designer settings.
                        isTateHenshin = .Item("blnHenshin")
                        TDBGrid0.Splits(0).DisplayColumns(3).AllowFocus = isTateHenshin
                        If Not isTateHenshin Then
                            TDBGrid0.Splits(0).DisplayColumns(3).Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
                        End If
                    End If
                End With
            End Using
        End Using

        Using cn As New OleDb.OleDbConnection(cnDB)
            ' SQL文の作成
            ss = "SELECT dat_Doshitu.* From dat_Doshitu Where (((dat_Doshitu.bytSekkeijyotai) = " & planMode.ToString() & ")) ORDER BY dat_Doshitu.bytDkbn , dat_Doshitu.bytDoshituJyun;"
            ' DBコマンド作成
            Using cmd As New OleDb.OleDbCommand(ss, cn)
                cn.Open()
                With cmd.ExecuteReader()
                    If .HasRows Then
                        ' Eight slots are prepared, and rs counts the rows actually read, so later
                        ' code uses only entries 0 to rs - 1.
                        ReDim StrDoshitu(7)
                        rs = 0
                        Do While .Read
                            StrDoshitu(rs).Jyun = CStr(rs)
                            StrDoshitu(rs).ID = .Item("bytDoshituID")
                            StrDoshitu(rs).Names = .Item("strDoshituNameS")
                            rs = rs + 1
                        Loop
                    Else
                        ' With no rows, rs keeps its initial 0. The field loop over dat_Kosyu then
                        ' runs no times, and each Kosyu row gets a single placeholder column.
                        ReDim StrDoshitu(0)
                    End If
                End With
            End Using
        End Using

        ' Starts with one empty caption column. ReDim Preserve below can grow only the last
        ' dimension, which is the data column index.
        ReDim CaptArray(5, 0)
        Dim xc As Integer = 3
        Dim KCNo As Integer = -1 'カラム番号のカウント用
        ' 孔テーブルを開く
        Using cn As New OleDb.OleDbConnection(cnDB)
            ss = "SELECT dat_Kosyu.* From dat_Kosyu Where (((dat_Kosyu.bytSekkeijyotai) = " & planMode.ToString() & ")) ORDER BY dat_Kosyu.intKosyuJyun, dat_Kosyu.intKosyuID;"
            ' DBコマンド作成
            Using cmd As New OleDb.OleDbCommand(ss, cn)
                cn.Open()
                With cmd.ExecuteReader()
                    If .HasRows Then
                        Do While .Read
                            '２０−３１表示、非表示の判断 1996/10
                            If .Item("intKosyuID") <> 30 And .Item("intKosyuID") <> 31 Then
                                ' DataArray is only reshaped here; its contents are discarded and
                                ' rebuilt from dat_Sokuten further down.
                                ReDim DataArray(xc, 0)
                                '面数分の設定なので繰り返し数は同時面数を利用
                                For i As Short = 10 To rs + 9 '・・・孔テーブルNum対応
                                    Select Case .Item(i) '・・・孔テーブルNum対応
                                        Case "1"
                                            xc = xc + 1
                                            KCNo = KCNo + 1
                                            ReDim DataArray(xc, 0)
                                            ReDim Preserve CaptArray(5, KCNo)

                                            ' Each data column goes into TDBGrid0 split 1, and a
                                            ' matching caption column goes into TDBGrid1 with the
                                            ' same PWidth, so the columns line up when both grids
                                            ' scroll together.
                                            TDBGrid0.Columns.Add(New C1.Win.C1TrueDBGrid.C1DataColumn(xc.ToString, GetType(String)))
                                            With TDBGrid0.Splits(1)
                                                .DisplayColumns(xc).Width = PWidth '・・・孔テーブルNum対応
                                                .DisplayColumns(xc).ColumnDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
                                                .DisplayColumns(xc).AllowSizing = False
                                                .DisplayColumns(xc).Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Far
                                                .DisplayColumns(xc).DataColumn.DataWidth = 8
                                                ' FetchStyle makes the grid raise FetchCellStyle for
                                                ' these cells, where closed cells and changed values
                                                ' get their colours.
                                                .DisplayColumns(xc).FetchStyle = True '半径マイナスチェック。2008.11.21
                                            End With
                                            TDBGrid0.Columns(xc).ImeMode = System.Windows.Forms.ImeMode.Off

                                            'キャプショングリットの設定
                                            TDBGrid1.Columns.Add(New C1.Win.C1TrueDBGrid.C1DataColumn(KCNo.ToString, GetType(String)))
                                            With TDBGrid1.Splits(0)
                                                .DisplayColumns(KCNo).Width = PWidth
                                                .DisplayColumns(KCNo).ColumnDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
                                                .DisplayColumns(KCNo).AllowSizing = False
                                                .DisplayColumns(KCNo).FetchStyle = True
                                                .DisplayColumns(KCNo).Locked = True
                                                .DisplayColumns(KCNo).AllowFocus = False
                                            End With

                                            ' CaptArray rows 0 and 1 together identify the column;
                                            ' the dat_Danmenseki pass, Henshin_Form_Load and the
                                            ' save all look columns up by this Doshitu ID and
                                            ' Kosyu ID pair.
                                            CaptArray(0, KCNo) = StrDoshitu(i - 10).ID '・・・孔テーブルNum対応
                                            ss = .Item("intKosyuID")
                                            CaptArray(1, KCNo) = ss
                                            If IsDBNull(.Item("strSeido")) Then
                                                ss = ""
                                            Else
                                                ss = .Item("strSeido")
                                            End If
                                            CaptArray(2, KCNo) = ss
                                            If IsDBNull(.Item("strKosyuShort1")) Then
                                                ss = ""
                                            Else
                                                ss = .Item("strKosyuShort1")
                                            End If
                                            CaptArray(3, KCNo) = ss
                                            If IsDBNull(.Item("strKosyuShort2")) Then
                                                ss = ""
                                            Else
                                                ss = .Item("strKosyuShort2")
                                            End If
                                            CaptArray(4, KCNo) = ss
                                            CaptArray(5, KCNo) = StrDoshitu(i - 10).Names

                                            ' Called in column order, so the alternating caption
                                            ' colours follow changes in the short-name pair.
                                            Henshin_CaptionStyle(CaptArray(3, KCNo), CaptArray(4, KCNo), KCNo)
                                            If (.Item("intKosyuID") = 30) Or (.Item("intKosyuID") = 31) Then
                                                With TDBGrid0.Splits(1)
                                                    .DisplayColumns(xc).Locked = True
                                                    .DisplayColumns(xc).FetchStyle = True '半径マイナスチェック。2008.11.22。
                                                    .DisplayColumns(xc).AllowFocus = False
                                                End With
                                            End If
                                            ' Any "1" or "0" field marks the Kosyu row as having
                                            ' definitions, which suppresses the placeholder column
                                            ' below.
                                            cntOn = 1 '後のカラムのブランクを入力不可にするため
                                        Case "0"
                                            cntOn = 1
                                        Case " "
                                    End Select
                                Next
                                ' When every field was blank, or there are no Doshitu entries, the
                                ' Kosyu row still gets one column, with Doshitu ID 0 and
                                ' strKosyuShort3 as its last caption row.
                                If cntOn = 0 Then '// データがない時ブランクとする
                                    xc = xc + 1 '・・・DETA対象となる列数マイクロ
                                    KCNo = KCNo + 1

                                    ReDim DataArray(xc, 0)
                                    ReDim Preserve CaptArray(5, KCNo)

                                    TDBGrid0.Columns.Add(New C1.Win.C1TrueDBGrid.C1DataColumn(xc.ToString, GetType(String)))
                                    With TDBGrid0.Splits(1)
                                        .DisplayColumns(xc).Width = PWidth '・・・DETA対象となる列数マイクロ
                                        .DisplayColumns(xc).ColumnDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
                                        .DisplayColumns(xc).AllowSizing = False
                                        .DisplayColumns(xc).Style.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Far
                                        .DisplayColumns(xc).DataColumn.DataWidth = 8
                                        .DisplayColumns(xc).FetchStyle = True  '半径マイナスチェック。2008.11.22。
                                    End With
                                    TDBGrid0.Columns(xc).ImeMode = System.Windows.Forms.ImeMode.Off

                                    'データバインドのためのホルダーをキャプショングリッドの設定
                                    TDBGrid1.Columns.Add(New C1.Win.C1TrueDBGrid.C1DataColumn(KCNo.ToString, GetType(String)))
                                    With TDBGrid1.Splits(0)
                                        .DisplayColumns(KCNo).Width = PWidth
                                        .DisplayColumns(KCNo).ColumnDivider.Style = C1.Win.C1TrueDBGrid.LineStyleEnum.Single
                                        .DisplayColumns(KCNo).AllowSizing = False
                                        .DisplayColumns(KCNo).FetchStyle = True  '半径マイナスチェック。2008.11.22。
                                        .DisplayColumns(KCNo).Locked = True
                                        .DisplayColumns(KCNo).AllowFocus = False
                                    End With

                                    CaptArray(0, KCNo) = 0 'スペースの場合は孔種IDを０とする
                                    ss = .Item("intKosyuID")
                                    CaptArray(1, KCNo) = ss
                                    If IsDBNull(.Item("strSeido")) Then
                                        ss = ""
                                    Else
                                        ss = .Item("strSeido")
                                    End If
                                    CaptArray(2, KCNo) = ss
                                    If IsDBNull(.Item("strKosyuShort1")) Then
                                        ss = ""
                                    Else
                                        ss = .Item("strKosyuShort1")
                                    End If
                                    CaptArray(3, KCNo) = ss
                                    If IsDBNull(.Item("strKosyuShort2")) Then
                                        ss = ""
                                    Else
                                        ss = .Item("strKosyuShort2")
                                    End If
                                    CaptArray(4, KCNo) = ss
                                    If IsDBNull(.Item("strKosyuShort3")) Then
                                        ss = ""
                                    Else
                                        ss = .Item("strKosyuShort3")
                                    End If
                                    CaptArray(5, KCNo) = ss

                                    Henshin_CaptionStyle(CaptArray(3, KCNo), CaptArray(4, KCNo), KCNo)
                                    If (.Item("intKosyuID") = 30) Or (.Item("intKosyuID") = 31) Then
                                        With TDBGrid0.Splits(1)
                                            .DisplayColumns(xc).Locked = True
                                            .DisplayColumns(xc).FetchStyle = True '半径マイナスチェック。2008.11.22。
                                            .DisplayColumns(xc).AllowFocus = False
                                        End With
                                    End If

                                End If
                                ' Reset for each Kosyu row, so the placeholder test for the next
                                ' row starts fresh.
                                cntOn = 0
                            End If
                        Loop
                    End If

                End With
            End Using
        End Using

        ' 測点テーブルを開く
        ns = -1
        ' ns ends up as the last station row index (-1 when there are none) and is passed to
        ' Henshin_Form_Load to size MaeData; prs is the same row index, used for writing.
        Using cn As New OleDb.OleDbConnection(cnDB)
            ss = "SELECT dat_Sokuten.* From dat_Sokuten Where (((dat_Sokuten.bytSekkeijyotai) = " & planMode.ToString() & ")) ORDER BY dat_Sokuten.lngJyunban , dat_Sokuten.strSokutenmei;"
            ' DBコマンド作成
            Using cmd As New OleDb.OleDbCommand(ss, cn)
                cn.Open()
                With cmd.ExecuteReader()
                    If .HasRows Then
                        prs = 0
                        Do While .Read
                            ns = ns + 1
                            ' Preserve can grow only the row dimension; the column dimension xc
                            ' was fixed by the column setup above.
                            ReDim Preserve DataArray(xc, ns)
                            ss = .Item("lngJyunban")
                            DataArray(0, prs) = ss
                            ss = .Item("strSokutenmei")
                            ' Names longer than six characters lose their first six characters. If
                            ' the rest holds a sign, it gets six leading spaces, and for values
                            ' between -10 and 10 a space after the sign: "ABCDEF+5.0" gives six
                            ' spaces then "+ 5.0", while "ABCDEF+12.5" gives six spaces then
                            ' "+12.5". Names of six characters or fewer are kept whole.
                            If Len(ss) > 6 Then
                                If InStr(Mid(ss, 7), "+") <> 0 Or InStr(Mid(ss, 7), "-") <> 0 Then
                                    ss = Mid(ss, 7)
                                    Dim i As Single = Val(ss)
                                    If i <= -10 Then
                                        ss = Space(6) & Trim(ss)
                                    ElseIf i > -10 And i < 0 Then
                                        ss = Space(6) & Strings.Left(ss, 1) & Space(1) & Trim(Mid(ss, 2))
                                    ElseIf i >= 0 And i < 10 Then
                                        ss = Space(6) & Strings.Left(ss, 1) & Space(1) & Trim(Mid(ss, 2))
                                    ElseIf i >= 10 Then
                                        ss = Space(6) & Trim(ss)
                                    End If
                                Else
                                    ss = Mid(ss, 7)
                                End If
                            End If
                            DataArray(1, prs) = ss
                            ' When the name contains "№", its first character is replaced by
                            ' "No."; FetchCellStyle uses the "No." prefix to keep the default text
                            ' colour.
                            If InStr(DataArray(1, prs), "№") Then
                                DataArray(1, prs) = "No." & Mid(DataArray(1, prs), 2)
                            End If
                            ss = .Item("strTankyo")
                            ' Val turns a non-numeric strTankyo into 0, which is shown as "0.00".
                            DataArray(2, prs) = Format$(Val(ss), "#0.00")
                            ' A radius of 0 is shown blank. A blank radius keeps the row's data
                            ' cells closed, because the dat_Danmenseki pass then opens none of
                            ' them.
                            If (.Item("intHankei") = 0) Then
                                ss = ""
                            Else
                                ss = .Item("intHankei")
                            End If
                            DataArray(3, prs) = ss
                            '2014.3.12
                            For rs = 0 To KCNo '// KCNo:・・・DETA対象となる列数マイクロ
                                DataArray(rs + 4, prs) = "　"
                            Next
                            prs = prs + 1
                        Loop
                    Else
                        ReDim StrDoshitu(0)
                    End If
                End With
            End Using
        End Using

        ' 断面積テーブルを開く
        jyunNo = -1
        Using cn As New OleDb.OleDbConnection(cnDB)
            ss = "SELECT dat_Danmenseki.* From dat_Danmenseki Where ((( dat_Danmenseki.bytSekkeijyotai) = " & planMode.ToString() & ")) ORDER BY  dat_Danmenseki.lngJyunban,  dat_Danmenseki.intKosyuID, dat_Danmenseki.strDanmenseki;"
            Using cmd As New OleDb.OleDbCommand(ss, cn)
                cn.Open()
                With cmd.ExecuteReader()
                    If .HasRows Then
                        Do While .Read
                            '２０−３１表示、非表示の判断
                            If .Item("intKosyuID") <> 30 And .Item("intKosyuID") <> 31 Then

                                rs = .Item("intKosyuID")
                                prs = .Item("intDoshituID")
                                ' A cell is opened (set to "") only when the area text is
                                ' non-empty and non-zero and the station row has a radius.
                                ' lngJyunban is taken as the 1-based row number, so it must match
                                ' the station read order.
                                If .Item("strDanmenseki") <> "" Then
                                    If Val(.Item("strDanmenseki")) <> 0 Then
                                        jyunNo = .Item("lngJyunban") - 1 '2014.3.12
                                        '末尾に副捨番号とNO.がくっついて表示されてしまうため、DataArray(3, jyunNo)を追加して末尾除去 2014.3.12
                                        If DataArray(3, jyunNo) <> "" Then
                                            For i As Short = 0 To KCNo '// KCNo:・・・DETA対象となる列数マイクロ
                                                ' Finds the column whose Doshitu ID and Kosyu ID
                                                ' text match this row; with Option Strict Off the
                                                ' comparisons convert between string and number.
                                                ' Only the first matching column is opened.
                                                If CaptArray(0, i) = prs And CaptArray(1, i) = Trim(Str(rs)) Then '2014.3.12
                                                    DataArray(i + 4, jyunNo) = "" '2014.3.12
                                                    Exit For '2014.3.12
                                                End If
                                            Next
                                        End If
                                    End If
                                End If
                            End If
                        Loop
                    End If
                End With
            End Using
        End Using
        ' 変更表を開く
        Call Henshin_Form_Load(ns, KCNo)


        '**************************************************************
        'データバインドマニュアル
        Dim pr As Short

        'TDBGrid0の設定
        TDBGrid0.SetDataBinding()


        'TDBGrid1の設定
        TDBGrid1.SetDataBinding()

        ' Binding is suspended while rows are added one at a time. The arrays are pushed into the
        ' grids only after Henshin_Form_Load has filled DataArray with the saved values.
        TDBGrid0.SuspendBinding()
        TDBGrid1.SuspendBinding()

        setCaptArrayToGrid()
        setDataArrayToGrid()

        ' バインドを再開します
        TDBGrid0.ResumeBinding()
        TDBGrid1.ResumeBinding()


        'TDBGrid0の設定
        sdmCommon2.tdbgSetCommonProperty_referenceGrid(TDBGrid0, 0)
        sdmCommon2.tdbgSetCommonProperty_referenceGrid(TDBGrid0, 1)
        TDBGrid0.AllowUpdate = True
        TDBGrid0.CellTips = C1.Win.C1TrueDBGrid.CellTipEnum.None

        'TDBGrid1の設定
        TDBGrid1.Splits(0).Rows(0).Visible = False
        ' Caption rows 0 to 2 (the IDs and strSeido) stay hidden, and rows 3 to 5 show the two
        ' short names and the Doshitu name or third short name.
        TDBGrid1.Splits(0).Rows(1).Visible = False
        TDBGrid1.Splits(0).Rows(2).Visible = False

        'Split1の設定
        TDBGrid0.Splits(1).DisplayColumns(0).Visible = False
        ' Split 1 shows only the data columns and split 0 only the four station columns, so the
        ' station columns stay fixed while the data columns scroll.
        TDBGrid0.Splits(1).DisplayColumns(1).Visible = False
        TDBGrid0.Splits(1).DisplayColumns(2).Visible = False
        TDBGrid0.Splits(1).DisplayColumns(3).Visible = False


        For pr = 4 To xc '// DETA対象は４列目以降
            TDBGrid0.Splits(0).DisplayColumns(pr).Visible = False
        Next

        TDBGrid0.WrapCellPointer = True
        TDBGrid0.Splits(0).Locked = True
        TDBGrid0.Splits(1).Locked = False
        TDBGrid0.Splits(0).MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow
        TDBGrid0.Splits(1).MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRowRaiseCell
        TDBGrid0.AllowAddNew = False  '追加：ボタンを押さなくても追加行ができない
        TDBGrid0.TabAcrossSplits = False
        ' The column 3 caption is stacked one character per line.
        TDBGrid0.Columns(3).Caption = "曲" & vbCrLf & "線" & vbCrLf & "半" & vbCrLf & "径"
        TDBGrid0.Splits(0).DisplayColumns(0).Style.BackColor = EW_Gray2
        TDBGrid0.Focus()
        ' Starts on the first station row in the first data column.
        TDBGrid0.SetActiveCell(0, 4)
        WindowPOsi(Me)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    '**************************************************************
    '   データバインドマニュアルでのグリッドへのデータバインド処理
    '           内容の変更（キャプションの設定）
    '**************************************************************

    Private Function setCaptArrayToGrid() As Boolean

        Dim i, j As Integer

        i = 0
        j = 0

        ' Adds one grid row per caption row, six in all, and fills each column. Setting Bookmark
        ' selects the row that Columns(i).Value writes to, and TDBGrid1 column i holds data column
        ' i.
        For j = 0 To 5
            TDBGrid1.AddRows(1)
            TDBGrid1.Bookmark = j
            For i = 0 To CaptArray.GetUpperBound(1) '// カラム数
                TDBGrid1.Columns(i).Value = CaptArray(j, i) '// DetaArrayの添え字 = データソース名
            Next i
        Next j

    End Function


    ''' <summary>
    ''' Copies DataArray into TDBGrid0 the same way, one grid row per station. Grid column i takes
    ''' DataArray(i, row), so column indices match the array's first index everywhere else in the
    ''' form.
    ''' </summary>
    Private Function setDataArrayToGrid() As Boolean

        Dim i, j As Integer

        i = 0
        j = 0

        For j = 0 To DataArray.GetUpperBound(1) '// 行数
            TDBGrid0.AddRows(1)
            TDBGrid0.Bookmark = j
            For i = 0 To DataArray.GetUpperBound(0) '// カラム数
                TDBGrid0.Columns(i).Value = DataArray(i, j) '// DetaArrayの添え字 = データソース名
            Next i
        Next j

    End Function
    '**************************************************

    '**************************************************
    '   表形式偏心距離入力 フォームリサイズ処理
    '**************************************************
    Private Sub frmHenshin_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        'X軸の設定
        Dim w As Integer
        ' w is the total width of the four fixed station columns.
        w = TDBGrid0.Splits(0).DisplayColumns(0).Width + TDBGrid0.Splits(0).DisplayColumns(1).Width + TDBGrid0.Splits(0).DisplayColumns(2).Width + TDBGrid0.Splits(0).DisplayColumns(3).Width

        Dim i As Integer
        ' Counts how many 61-pixel data columns fit beside them after a 40-pixel margin, capped at
        ' the number of data columns: a form 1000 wide with w = 300 gives Int(660 / 61) = 10.
        i = Int((Me.Width - w - 40) / 61)

        If i > (TDBGrid0.Columns.Count - 4) Then
            i = (TDBGrid0.Columns.Count - 4)
        End If
        ' Both grids show the same number of data columns, and TDBGrid1 is sized to exactly that
        ' many so its captions sit over the visible data columns.
        TDBGrid0.Splits(1).SplitSize = i

        TDBGrid1.Splits(0).SplitSize = i
        TDBGrid1.Size = New System.Drawing.Size(i * 61, TDBGrid1.Size.Height)

    End Sub
    '**************************************************

    '********************************************************************************************
    '	機能			表形式偏心距離入力 フォームアクティブ処理
    '********************************************************************************************
    Private Sub frmHenshin_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        ' Toggles frmMother's menu off and on once this form has been shown.
        frmMother.MainMenu1.Visible = False
        frmMother.MainMenu1.Visible = True

        'リサイズ処理を実行させるため
        If Me.Width > PWidth Then
            ' Shrinking and restoring the width by PWidth raises Resize, so the split sizes are
            ' computed from the laid-out grids; a form no wider than PWidth is left alone.
            Me.Width -= PWidth
            Me.Width += PWidth
        End If

    End Sub

    '********************************************************************************************
    '	機能			表形式偏心距離入力 フォームクローズ処理
    '********************************************************************************************
    Private Sub frmHenshin_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing


        ' A close with FormCloseMode 0 becomes a click on the cancel button, which asks for
        ' confirmation when isUpdate is set and then closes with FormCloseMode 1; this close
        ' itself is cancelled. When isAbort is True or FormCloseMode is 1, the close goes ahead
        ' and WindowChenge is called.
        If FormCloseMode = 0 And isAbort = False Then
            If Me.Visible = False Then
                Me.Visible = True
            End If
            btnキャンセル.PerformClick() 'btnキャンセル.PerformClick()でキャンセル処理を行わせる
            eventArgs.Cancel = True
        Else 'btnキャンセル.PerformClick()後に実行される
            WindowChenge(Me)
        End If

    End Sub

    Private Sub TDBGrid0_AfterColUpdate(ByVal sender As Object, _
        ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles TDBGrid0.AfterColUpdate
        '編集作業有りマーク設定 1996/9
        isUpdate = True
        ' BeforeColUpdate stored the validated, formatted value in DataArray. Writing it back to
        ' the column makes the shown text match what will be saved; for example, input 25 in a
        ' column whose strSeido is not 2 shows "25.0".
        TDBGrid0.Columns(e.ColIndex).Text = DataArray(e.ColIndex, TDBGrid0.Bookmark) '2014.3.12
    End Sub

    '**************************************************************
    '   表形式偏心距離入力 BeforeColUpdateイベント処理
    '**************************************************************

    Private Sub TDBGrid0_BeforeColUpdate(ByVal sender As Object, _
        ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles TDBGrid0.BeforeColUpdate
        ' Validation lives in the public Henshin_TDBGrid_BeforeColUpdate, and setting e.Cancel
        ' there keeps the editor open.
        Call Henshin_TDBGrid_BeforeColUpdate(e)

    End Sub


    Private Sub TDBGrid0_LeftColChange(ByVal sender As Object, _
        ByVal e As C1.Win.C1TrueDBGrid.SplitEventArgs) Handles TDBGrid0.LeftColChange

        ' Only scrolling of the data split is mirrored. TDBGrid1 column 0 corresponds to TDBGrid0
        ' column 4, hence the offset of 4.
        If e.SplitIndex = 1 Then '2014.3.13
            TDBGrid0.Splits(1).LeftCol = TDBGrid0.Splits(1).LeftCol
            TDBGrid1.LeftCol = TDBGrid0.Splits(1).LeftCol - 4
        End If
    End Sub

    Private Sub TDBGrid0_RowColChange(ByVal sender As Object, _
        ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles TDBGrid0.RowColChange

        Dim r As Integer = 0
        Dim c As Integer = 0
        ' Moving from the data columns into the station columns makes Enter move down; moving the
        ' other way restores the direction chosen by Option0 or Option1.
        If TDBGrid0.Col <= 3 And e.LastCol >= 4 Then
            TDBGrid0.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
        ElseIf TDBGrid0.Col >= 4 And e.LastCol <= 3 Then
            If Option0.Checked = True Then
                TDBGrid0.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveRight
            Else
                TDBGrid0.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
            End If
        End If

        Select Case TDBGrid0.SplitIndex
            Case 1
                ' r is the bookmark row and c the grid column; both are used directly as DataArray
                ' indices.
                r = TDBGrid0.Bookmark
                c = TDBGrid0.Col

                ' A row with a radius unlocks the whole data split. On a row without one, the
                ' split is locked when the current cell holds anything, including the full-width
                ' space; otherwise it keeps its previous state.
                If DataArray(3, r) <> "" Then
                    TDBGrid0.Splits(1).Locked = False
                ElseIf DataArray(c, r) <> "" Then
                    TDBGrid0.Splits(1).Locked = True
                End If
                ' Per-column lock: a full-width space or "0.0" marks a cell that may not be
                ' edited. The lock is a column property, so it is recomputed on every cell move.
                If c > 3 Then
                    If TDBGrid0.Columns(c).Value = "　" Or TDBGrid0.Columns(c).Value = "0.0" Then
                        TDBGrid0.Splits(1).DisplayColumns(c).Locked = True
                    Else
                        TDBGrid0.Splits(1).DisplayColumns(c).Locked = False
                    End If
                End If

        End Select

    End Sub

    '半径マイナスチェックのため追加 2008.10.28
    Private Sub TDBGrid0_DoubleClick(ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles TDBGrid0.DoubleClick
        ' Repeats the per-cell lock test of RowColChange for the current cell when the data split
        ' is double-clicked.
        If TDBGrid0.SplitIndex = 1 Then
            If TDBGrid0(TDBGrid0.Row, TDBGrid0.Col) = "　" Or TDBGrid0(TDBGrid0.Row, TDBGrid0.Col) = "0.0" Then
                TDBGrid0.Splits(1).DisplayColumns(TDBGrid0.Col).Locked = True
            Else
                TDBGrid0.Splits(1).DisplayColumns(TDBGrid0.Col).Locked = False
            End If
        End If
    End Sub

    Private Sub TDBGrid0_FetchCellStyle(ByVal sender As System.Object, _
    ByVal e As C1.Win.C1TrueDBGrid.FetchCellStyleEventArgs) Handles TDBGrid1.FetchCellStyle, TDBGrid0.FetchCellStyle

        '**************************************************************
        '
        '	機能		表形式偏心距離入力. データバインドマニュアルで使用
        '　　　　　　データグリッドへのデータバインドがマニュアルの場合
        '　　　　　　表示するセルのスタイルを設定するイベント処理
        ' 　内容 　(入力) 　sender  :データグリッド
        '**************************************************************
        Dim Ss As String

        ' Handles both grids, and the sender picks the branch.
        Select Case True
            Case sender Is TDBGrid0 ' "TDBGrid0"
                Select Case e.Col
                    Case 1
                        ' Station names that, after trimming, do not start with "No.", "+" or "-"
                        ' are drawn in OrangeRed; for example, six spaces plus "+ 5.0" trims to "+
                        ' 5.0" and keeps the default colour.
                        If e.Split = 0 Then
                            Ss = Trim(DataArray(e.Col, e.Row))
                            If Ss <> "" Then
                                If StrComp(Strings.Left(Ss, 3), "No.", CompareMethod.Text) = 0 Or Strings.Left(Ss, 1) = "+" Or Strings.Left(Ss, 1) = "-" Then
                                    '測点記号 + 測点名表示
                                Else
                                    '測点記号 + 測点名表示
                                    e.CellStyle.ForeColor = System.Drawing.Color.OrangeRed
                                End If
                            End If
                        End If
                    Case Is > 3
                        ' Closed cells get a LightSteelBlue background.
                        If DataArray(e.Col, e.Row) = "　" Then
                            e.CellStyle.BackColor = Color.LightSteelBlue
                        End If
                        ' When planMode is not 0, a value that differs from its MaeData entry is
                        ' drawn in EW_Red. The current row compares the column's live text, so the
                        ' colour follows the edit; other rows compare DataArray.
                        If planMode <> 0 Then
                            If e.Row = TDBGrid0.Bookmark Then
                                If Trim(MaeData(e.Col - 4, e.Row)) <> Trim(TDBGrid0.Columns(e.Col).Text) Then
                                    e.CellStyle.ForeColor = EW_Red
                                End If
                            Else
                                If Trim(MaeData(e.Col - 4, e.Row)) <> Trim(DataArray(e.Col, e.Row)) Then
                                    e.CellStyle.ForeColor = EW_Red
                                End If
                            End If
                        End If
                End Select
            Case sender Is TDBGrid1 'Case "TDBGrid1"
                ' Caption columns take the colour chosen by Henshin_CaptionStyle, and row 5 text
                ' is drawn in EW_Blue.
                e.CellStyle.BackColor = CBackColor(e.Col)

                If e.Row = 5 Then
                    e.CellStyle.ForeColor = EW_Blue
                End If

        End Select

    End Sub

    Private Sub Option_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Option0.Click, _
    Option1.Click

        ' In the station split Enter always moves down; in the data split Option0 means move right
        ' and Option1 move down. Focus returns to the grid so typing can continue.
        If TDBGrid0.SplitIndex = 0 Then
            TDBGrid0.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
        Else
            Select Case True
                Case sender Is Option0
                    TDBGrid0.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveRight
                Case sender Is Option1
                    TDBGrid0.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown
            End Select
        End If
        TDBGrid0.Focus()
    End Sub

    ''' <summary>
    ''' Picks the background of caption column PCol, switching between LightGreen and EW_Red2
    ''' whenever the (Cap2, Cap3) pair differs from the previous column's. The previous pair and
    ''' colour live in Static locals, so calls must come in column order from 0: pairs A/B, A/B,
    ''' C/D, E/F give green, green, EW_Red2, green.
    ''' </summary>
    Public Sub Henshin_CaptionStyle(ByVal Cap2 As String, ByVal Cap3 As String, ByVal PCol As Integer) '2014.3.12
        Static PrevCap2 As String
        Static PrevCap3 As String
        Static PBColor As System.Drawing.Color

        ' ReDim Preserve grows the array to PCol + 1 entries and keeps the earlier colours.
        ReDim Preserve CBackColor(PCol)
        ' Column 0 restarts the sequence at LightGreen.
        If PCol = 0 Then
            PrevCap2 = Cap2
            PrevCap3 = Cap3
            PBColor = Color.LightGreen
        Else
            If Cap2 <> PrevCap2 Or Cap3 <> PrevCap3 Then
                PrevCap2 = Cap2
                PrevCap3 = Cap3
                If PBColor = Color.LightGreen Then
                    PBColor = EW_Red2
                Else
                    PBColor = Color.LightGreen
                End If
            End If
        End If
        CBackColor(PCol) = PBColor

    End Sub


    '********************************************************************************************
    '	機能			偏心距離変更表　フォームロード処理
    '	内容 (入力)　Sokuten	～測点数
    '	　　 (入力)　DKosyu	～データ列数
    '********************************************************************************************
    Public Sub Henshin_Form_Load(ByVal Sokuten As Short, ByVal DKosyu As Integer) '2014.3.13
        ' Sized from the last data column and last station row indices passed by Load. CaptArray
        ' and DataArray must already be built, since both are indexed here.
        ReDim MaeData(DKosyu, Sokuten)

        Dim Ss As String
        Dim r As Short
        Dim xc As Integer = -1 '2014.3.12
        Dim rs As Short
        Dim ValitS As String

        Dim cnDB As String = makeConnDBStr("Tmp.ewj", GPath)
        Using cn As New OleDb.OleDbConnection(cnDB)
            Ss = "SELECT dat_Henshin.* From dat_Henshin Where ((( dat_Henshin.bytSekkeijyotai) = " & planMode.ToString() & ")) ORDER BY  dat_Henshin.lngJyunban,  dat_Henshin.intKosyuID, dat_Henshin.strHenshin;"
            ' DBコマンド作成
            Using cmd As New OleDb.OleDbCommand(Ss, cn)
                cn.Open()
                With cmd.ExecuteReader()
                    If .HasRows Then
                        Do While .Read
                            rs = .Item("intKosyuID")
                            r = .Item("intDoshituID")
                            ' Rows with an empty strHenshin are ignored entirely, including their
                            ' strMaeData.
                            If .Item("strHenshin") <> "" Then
                                ' lngJyunban is taken as the 1-based station row, as in the
                                ' dat_Danmenseki pass.
                                xc = .Item("lngJyunban") - 1 '2014.3.12
                                '2014.3.13 修正


                                For i As Short = 0 To DKosyu '・・・孔テーブルNum対応
                                    ' The first column matching both the Doshitu ID and the Kosyu
                                    ' ID receives the row. MaeData is recorded even when the value
                                    ' itself is zero.
                                    If CaptArray(0, i) = r And CaptArray(1, i) = Trim(Str(rs)) Then

                                        If IsDBNull(.Item("strMaeData")) Then
                                            ValitS = ""
                                        Else
                                            ValitS = .Item("strMaeData")
                                        End If
                                        MaeData(i, xc) = ValitS

                                        ValitS = .Item("strHenshin")
                                        ' A zero value leaves the cell as Load prepared it, either
                                        ' a full-width space or empty.
                                        If ValitS = "" Then
                                            Exit For
                                        ElseIf Val(ValitS) = 0 Then
                                            Exit For
                                        End If
                                        ' strSeido 2 selects two decimals and anything else one: a
                                        ' stored "3.456" shows as "3.46" or "3.5".
                                        If Val(CaptArray(2, i)) = 2 Then
                                            DataArray(i + 4, xc) = Format$(Val(ValitS), "#0.00")
                                        Else
                                            DataArray(i + 4, xc) = Format$(Val(ValitS), "#0.0")
                                        End If
                                        Exit For
                                    End If
                                Next

                            End If
                        Loop
                    End If
                End With
            End Using
        End Using

    End Sub

    '********************************************************************************************
    '	機能			偏心距離変更表 表形式偏心距離入力フォームの　終了・キャンセルＣｌｉｃｋイベント処理
    '	内容 (入力)　sender	～押されたボタン
    '	　　 (出力)　変更表テーブル	～更新
    '********************************************************************************************
    Public Sub Henshin_CSCmdBtn_Click(ByVal sender As Object) '2014.3.13

        Dim i As Short
        Dim c As Short

        Dim DataText As String


        ' ******************************** 終了処理
        Select Case True
            ' Exit: after confirmation, commits any pending cell edit so BeforeColUpdate stores it
            ' in DataArray, then replaces all dat_Henshin rows for planMode with the grid
            ' contents.
            Case sender Is btn終了
                If MsgBoxResult.Yes = MsgBox("表形式偏心距離入力を（更新）保存し終了します。よろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Application.Info.Title) Then
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    If TDBGrid0.DataChanged Then
                        TDBGrid0.Update()
                        TDBGrid0.Refresh()
                        ' DoEvents lets the grid finish its update events before DataArray is
                        ' read.
                        System.Windows.Forms.Application.DoEvents()
                    End If
                    Dim cnDB As String = makeConnDBStr("Tmp.ewj", GPath)
                    Using cn As New OleDb.OleDbConnection(cnDB)
                        cn.Open()
                        ' ******************************** 変更表のクリア処理
                        DataText = "DELETE dat_Henshin.*, dat_Henshin.bytSekkeijyotai From dat_Henshin WHERE (((dat_Henshin.bytSekkeijyotai)=" & planMode.ToString() & "));"
                        ' Deleting first means cells the user cleared simply produce no row.
                        Using cmd As New OleDb.OleDbCommand(DataText, cn)    ' DBコマンド作成
                            'Execute実行
                            cmd.ExecuteNonQuery()
                        End Using

                        ' ******************************** 変更表の設定処理
                        For i = 0 To DataArray.GetUpperBound(1)
                            ' Only data columns from 4 on are saved, and empty or full-width-space
                            ' cells produce no row. Each row gets the station's lngJyunban from
                            ' column 0 and the column's Kosyu and Doshitu IDs from CaptArray,
                            ' concatenated into the SQL.
                            For c = 4 To DataArray.GetUpperBound(0)
                                If DataArray(c, i) <> "" And DataArray(c, i) <> "　" Then
                                    '2014.3.12
                                    DataText = "INSERT INTO dat_Henshin " _
                                     & "( bytSekkeijyotai, lngJyunban, intKosyuID, intDoshituID, strHenshin, strMaeData ) " _
                                     & "VALUES (" & planMode.ToString() & "," & DataArray(0, i) & _
                                     "," & CaptArray(1, c - 4) & "," & CaptArray(0, c - 4) & ", ?, ?);"

                                    'SQL文の実行
                                    Using cmd As New OleDb.OleDbCommand(DataText, cn)
                                        ' OleDb parameters are positional, so these two must be
                                        ' added in the order of the ? markers; a MaeData entry of
                                        ' Nothing is written as an empty string.
                                        cmd.Parameters.AddWithValue("@strHenshin", DataArray(c, i))
                                        cmd.Parameters.AddWithValue("@strMaeData", If(MaeData(c - 4, i), ""))
                                        cmd.ExecuteNonQuery()
                                    End Using
                                End If
                            Next
                        Next
                        'SELECT文の実行
                        DataText = "SELECT dat_Henshin.* From dat_Henshin WHERE dat_Henshin.bytSekkeijyotai=" & planMode.ToString() & ";"
                        Using cmd As New OleDb.OleDbCommand(DataText, cn)
                            ' setProcState(planMode, 7, 1) is called only when at least one
                            ' dat_Henshin row remains for planMode.
                            If cmd.ExecuteReader.HasRows Then setProcState(planMode, 7, 1)
                        End Using
                    End Using
                    ' FormCloseMode 1 lets FormClosing accept this close; it is reset afterwards
                    ' so later closes are rerouted again.
                    FormCloseMode = 1
                    Me.Close() ' ******************************** 表形式偏心距離入力を閉じる
                    FormCloseMode = 0

                    '2014.3.15
                    frmMainmenu.Show()
                End If
            Case sender Is btnキャンセル
                ' Confirmation is asked only after an edit; otherwise the form closes at once and
                ' DataArray is dropped without saving.
                If isUpdate = True Then
                    If MsgBoxResult.Yes <> MsgBox("表形式偏心距離入力の変更をキャンセルします。よろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Application.Info.Title) Then
                        Exit Sub
                    End If
                End If
                ' ******************************** 表形式偏心距離入力ウィンドウ終了処理
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                FormCloseMode = 1
                Me.Close() ' ******************************** 表形式偏心距離入力を閉じる
                FormCloseMode = 0

                '2014.3.15
                frmMainmenu.Show()

        End Select

    End Sub

    '**************************************************************
    '   表形式偏心距離入力 BeforeColUpdateイベント処理
    '**************************************************************
    Public Sub Henshin_TDBGrid_BeforeColUpdate(ByRef e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs)

        Dim Val1 As Single
        Dim Val2 As Single

        ' Only data columns are checked, and the station columns pass through unchanged.
        If e.ColIndex > 3 Then
            ' Input failing IsInputNumeric is rejected, and e.Cancel keeps the editor open.
            If IsInputNumeric(TDBGrid0.Columns(e.ColIndex).Text) = False Then  '2013.2.15
                MsgBox("入力データに誤りがあります。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                e.Cancel = True
                Exit Sub
            End If
            If TDBGrid0.Columns(e.ColIndex).Text <> "" Then '2013.2.15　IF追加
                ' Zero becomes an empty cell, which the save skips.
                If Val(TDBGrid0.Columns(e.ColIndex).Text) = 0 Then
                    TDBGrid0.Columns(e.ColIndex).Text = ""
                    DataArray(e.ColIndex, TDBGrid0.Row) = TDBGrid0.Columns(e.ColIndex).Text '2014.3.12

                ElseIf Val(TDBGrid0.Columns(e.ColIndex).Text) >= 1000000 Then
                    MsgBox("入力データが大き過ぎます。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    TDBGrid0.Focus()
                    e.Cancel = True
                ElseIf Val(TDBGrid0.Columns(e.ColIndex).Text) <= -1000000 Then '2008.10.28
                    MsgBox("入力データが小さ過ぎます。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    TDBGrid0.Focus()
                    e.Cancel = True
                Else
                    '2008.10.28
                    Val1 = (Val(TDBGrid0.Columns(3).Text) / 20) '半径
                    ' The absolute value must be at least the row's radius divided by 20 (Val1):
                    ' with radius 400, Val1 is 20, so 15 is rejected and -25 accepted. A blank
                    ' radius gives Val1 = 0, so any non-zero value passes.
                    Val2 = Math.Abs(Val(TDBGrid0.Columns(e.ColIndex).Text))
                    If Val1 <= Val2 Then
                        ' Accepted values are reformatted according to strSeido and stored in
                        ' DataArray at the grid row; AfterColUpdate then copies the stored text
                        ' back to the cell.
                        If Val(CaptArray(2, e.ColIndex - 4)) = 2 Then
                            TDBGrid0.Columns(e.ColIndex).Text = Format$(Val(TDBGrid0.Columns(e.ColIndex).Text), "#0.00")
                            DataArray(e.ColIndex, TDBGrid0.Row) = TDBGrid0.Columns(e.ColIndex).Text '2014.3.12
                        Else
                            TDBGrid0.Columns(e.ColIndex).Text = Format$(Val(TDBGrid0.Columns(e.ColIndex).Text), "#0.0")
                            DataArray(e.ColIndex, TDBGrid0.Row) = TDBGrid0.Columns(e.ColIndex).Text '2014.3.12
                        End If
                    Else
                        MsgBox("偏心距離が間違っています。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        e.Cancel = True
                    End If
                End If
            Else '2013.2.15　ELSE追加
                ' An empty entry clears the stored value.
                DataArray(e.ColIndex, TDBGrid0.Row) = "" '2014.3.12
            End If
        End If
    End Sub

    '2014.3.12
    '入力モード切替ダイアログへの対応 2015.6.2
    Private Sub TDBGrid0_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TDBGrid0.KeyPress
        ' Enter on the last row while moving down ends editing and jumps to the first row of the
        ' next column, so column-wise entry wraps to the top.
        If e.KeyChar = ChrW(Keys.Enter) AndAlso TDBGrid0.DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveDown AndAlso TDBGrid0.Row = TDBGrid0.RowCount - 1 Then
            TDBGrid0.EditActive = False
            TDBGrid0.Row = 0
            TDBGrid0.Col += 1
            e.Handled = True
            Exit Sub
        End If
    End Sub

End Class
