' Builds a landscape A4 C1PrintDocument for the current planMode. The report has a header of
' soil-type names, detail rows grouped by category, per-category totals and a rounded average haul
' distance. PrintJudanryuyo reads soil names and transport rows from the Tmp.ewj database into
' module state and a Single matrix, then walks that matrix once in category order 1 to 4, adding
' one RenderTable per printed row. GetRenderTableJudanryuyo turns a pipe-delimited format string
' and a pipe-delimited text string into a one-row table. NextPage starts a new page with the same
' frame and column headers. Body rows are counted, and a page break is taken each time the count
' reaches a multiple of 28, so NextPage relies on intPage, intPageMax and strDoshituName already
' being set by PrintJudanryuyo.
Option Strict Off
Option Explicit On

Imports C1.C1Preview
Imports System.Drawing.Printing
Imports System.Data.OleDb

''' <summary>
''' Page counters and soil names live at module level so that NextPage, called repeatedly from
''' PrintJudanryuyo, can print the same numbering and column headers without taking them as
''' parameters.
''' </summary>
Module sdmRptJudanryuyo

    Const intCHRTWIPS As Integer = 188 'ConvTwipCHR(1文字のTWIPS) 本来は144だが、フォントの違い(３６０*３６０ → １４４*１４４)
    ''' <summary>
    ''' The page-count formula in PrintJudanryuyo uses the literal 28 rather than this constant, so
    ''' both must change together. Header rows added per page are not counted against this limit,
    ''' only body rows.
    ''' </summary>
    Const intRECinPAGE As Integer = 28 '1ページ当たりレコード数(計画＆経過)
    ''' <summary>
    ''' Set once per report from the data row count plus the extra summary rows, and printed as the
    ''' total in every page header.
    ''' </summary>
    Dim intPageMax As Short '最大ページ数
    ''' <summary>
    ''' Reset to 1 at the start of each report and advanced only by NextPage. A page break fires
    ''' when the body-row counter equals intRECinPAGE * intPage.
    ''' </summary>
    Dim intPage As Short '現在ページ
    ''' <summary>
    ''' Seven slots: 0 to 3 hold names of soils with bytDkbn 1 and 4 to 6 those with bytDkbn 2.
    ''' These line up with sngDoryo11 to 14 and sngDoryo21 to 23, which are copied into strData
    ''' columns 1 to 7.
    ''' </summary>
    Dim strDoshituName(6) As String '土質名称

    ''' <summary>
    ''' Returns the generated document. The connection opened here is closed in the Finally block
    ''' even when a query or a rendering step throws.
    ''' </summary>
    Public Function PrintJudanryuyo() As C1PrintDocument

        Dim C1PrintDocument1 As New C1PrintDocument

        Dim Database As OleDbConnection
        Dim RS As DataTable
        Dim bytPage As Byte
        Dim strPrintName As String
        Dim strRyuyoNo As String '流用番号出力データ
        Dim strLine(6) As String
        Dim bytBank As Short
        Dim strTitle As String

        Dim strFname As String

        'ﾃﾞｰﾀ抽出用.
        Dim strBody As String
        Dim readrec, rec As Short
        Dim col As Short
        Dim strPage As String
        Dim strWork As String
        Dim dblTot(9) As Double     '合計 [0]:土量 [1]:Ｖ×Ｌ [2]～[8]:土質別
        ' Despite its prefix this is a Single matrix. Per row, column 0 is the reuse number, 1 to
        ' 7 the soil volumes, 8 their sum, 9 the haul distance and 10 the category code.
        Dim strData(,) As Single
        ' Number of non-data rows each category adds to the printout, used only for the page
        ' count. Category 1 adds 3 (total, label, distance) and category 2 adds 4 (a blank
        ' separator plus those three). Categories 3 and 4 add 2 each (separator and total) and
        ' category 0 adds none.
        Dim intSyubetu(4) As Short
        ' Becomes True once a detail row of the current section is printed; the total and distance
        ' rows are added only then.
        Dim fFirst As Boolean

        Dim strDummy As String

        'ﾗｲﾝ設定
        Dim l2p1 As New LineDef("1pt", Color.Black)
        Dim l2p2 As New LineDef("2pt", Color.Black)
        Dim l3p3 As New LineDef("0.3pt", Color.Black)
        Dim l2p3 As New LineDef("0.3pt", Color.Black, Drawing2D.DashStyle.Dot)

        '帳票タイトル
        strTitle = "縦断流用関係一覧表"

        strFname = get_Rname("", "")

        ' The Try begins after the open returns, so the Finally only closes a connection that was
        ' actually opened.
        Database = OpenDatabase("Tmp.ewj", GPath)
        Try
        '土質データベースオープン
        RS = OpenRecordset("SELECT * FROM dat_Doshitu Where (((bytSekkeijyotai) = " & planMode & ")) ORDER BY bytDkbn, bytDoshituJyun", Database)

        ' Walks rows and name slots together. A row is consumed only when its bytDkbn fits the
        ' slot range; otherwise the slot is blanked and the same row is tried against the next
        ' slot. Example: with two kind-1 rows and one kind-2 row, slots 0 and 1 get the kind-1
        ' names, slots 2 and 3 stay blank, and slot 4 gets the kind-2 name.
        readrec = 0
        col = 0
        Dim drTmp As DataRow
        Do
            drTmp = RS.Rows(readrec)

            If col < 4 And drTmp("bytDkbn") = "1" Then
                strDoshituName(col) = CStr(drTmp("strDoshituNameS"))
                readrec = readrec + 1
            ElseIf col > 3 And drTmp("bytDkbn") = "2" Then
                strDoshituName(col) = CStr(drTmp("strDoshituNameS"))
                readrec = readrec + 1
            Else
                strDoshituName(col) = ""
            End If

            '最終レコードならば抜ける
            If RS.Rows.Count = readrec Then
                Exit Do
            End If

            col += 1
        Loop While col <= 6

        '計算条件データベースオープン
        RS = OpenRecordset("SELECT * FROM dat_KeisanJyoken Where (((bytSekkeijyotai) = " & planMode & "))", Database)

        '流向関係データベースオープン
        RS = OpenRecordset("SELECT * FROM dat_RyuyoKankeiItiran Where (((bytSekkeijyotai) = " & planMode & ")) ORDER BY bytRyuyoKubun, bytRyuyoBango", Database)
        readrec = RS.Rows.Count

        ' Dimensioned one row larger than the data. That last row stays all zeros and acts as a
        ' sentinel: its category 0 ends every Do While loop below without a bounds check on rec.
        ReDim strData(readrec, 10)
        For col = 0 To readrec - 1
            drTmp = RS.Rows(col)
            strData(col, 0) = drTmp("bytRyuyoBango")
            strData(col, 1) = drTmp("sngDoryo11")
            strData(col, 2) = drTmp("sngDoryo12")
            strData(col, 3) = drTmp("sngDoryo13")
            strData(col, 4) = drTmp("sngDoryo14")
            strData(col, 5) = drTmp("sngDoryo21")
            strData(col, 6) = drTmp("sngDoryo22")
            strData(col, 7) = drTmp("sngDoryo23")
            strData(col, 8) = 0
            ' Column 8 is the row's total volume across the seven soil types, e.g. 10.0 + 2.5 with
            ' the rest zero gives 12.5.
            For bytBank = 1 To 7
                strData(col, 8) = strData(col, 8) + strData(col, bytBank)
            Next
            strData(col, 9) = drTmp("sngUnpanKyori")
            strData(col, 10) = drTmp("bytRyuyoKubun")

            ' Only records which categories occur. The same value is written for every row of a
            ' category, so the number of rows in a category does not change it.
            Select Case drTmp("bytRyuyoKubun")
                Case 0 '流用
                    intSyubetu(0) = 0
                Case 1 'BD運搬
                    intSyubetu(1) = 3
                Case 2 'DT運搬
                    intSyubetu(2) = 4
                Case 3 '残土処理
                    intSyubetu(3) = 2
                Case 4 '不足土
                    intSyubetu(4) = 2
            End Select
        Next col

        'ﾚﾎﾟｰﾄﾀｲﾄﾙの設定
        C1PrintDocument1.DocumentInfo.Title = strTitle

        With C1PrintDocument1.PageLayout
            .PageSettings.PaperKind = PaperKind.A4
            .PageSettings.Landscape = True
            '上.左
            .PageHeader = New RenderText(strTitle)
            .PageHeader.Style.FontName = "ＭＳ ゴシック"
            .PageHeader.Style.FontSize = 18
            .PageHeader.Style.TextAlignHorz = AlignHorzEnum.Left

            .PageSettings.TopMargin = "2.7cm" 'Y
            ' 793.8 twips is 1.4 cm at 567 twips per cm, the same offset as rarea1.X below.
            .PageSettings.LeftMargin = New Unit(793.8, UnitTypeEnum.Twip) 'X 1.4=左上Ｘ座標(cm)
            .PageSettings.RightMargin = 0
            .PageSettings.BottomMargin = 0
        End With

        Dim Font11 As New Font("ＭＳ 明朝", 10, GraphicsUnit.Point)
        Dim fnt As New Font("ＭＳ 明朝", 10, GraphicsUnit.Point)
        Dim fntGo As New Font("ＭＳ ゴシック", 10, GraphicsUnit.Point)

        Dim intLine As Single
        Dim strH As String

        ' Page-number cell: right-aligned, vertically centred and 15040 twips wide.
        strPage = ">+" & 15040 '左上Ｘ座標
        strDummy = "<+" & 2632 & "<+" & 5640
        '行数算定(ページ数算定)
        intLine = TextHeight(Font11)
        ' Rounds up to whole pages. For example, 30 category-1 rows give (30 + 3) / 28 + 0.999 =
        ' 2.177, so 2 pages, while exactly 28 rows of output give 1.999 and stay at 1 page.
        intPageMax = Int((readrec + intSyubetu(0) + intSyubetu(1) + intSyubetu(2) + intSyubetu(3) + intSyubetu(4)) / 28 + 0.999)
        intPage = 1

        ' Content area for the first page. It is replaced by the area NextPage returns at each
        ' page break, so every later Children.Add lands on the current page.
        Dim rarea1 = New RenderArea
        rarea1.X = "1.4cm"
        rarea1.Y = "3.2cm"
        rarea1.Width = "28cm"
        C1PrintDocument1.Body.Children.Add(rarea1)

        '１行目ヘッダー
        strH = "Page:　 " & intPage & " /  " & intPageMax & ""
        rarea1.Children.Add(GetRenderTableJudanryuyo(strPage, strH, fnt, False, True))

        strH = strFname
        rarea1.Children.Add(GetRenderTableJudanryuyo(strDummy, strH, fnt, False, True))

        '枠線
        rarea1.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), New Unit(28, UnitTypeEnum.Point), New Unit(15235.52, UnitTypeEnum.Twip), New Unit(28, UnitTypeEnum.Point), l2p1))
        rarea1.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), New Unit(28, UnitTypeEnum.Point), New Unit(0, UnitTypeEnum.Twip), New Unit(473, UnitTypeEnum.Point), l2p2))
        rarea1.Children.Add(New RenderLine(New Unit(15228, UnitTypeEnum.Twip), New Unit(28, UnitTypeEnum.Point), New Unit(15228, UnitTypeEnum.Twip), New Unit(473, UnitTypeEnum.Point), l2p1))
        rarea1.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), New Unit(473, UnitTypeEnum.Point), New Unit(15235.52, UnitTypeEnum.Twip), New Unit(473, UnitTypeEnum.Point), l2p1))

        '２行目ヘッダー
        strLine(0) = "^+" & 1316 & "|^+B" & 6016 & "|^+B" & 7896
        ' 4512 and 3384 split the soil columns into groups of 4 and 3, matching the bytDkbn 1 and
        ' bytDkbn 2 name slots. V gives dotted bottom rules under the first five header cells.
        strLine(1) = "^+" & 1316 _
                & "|^+" & 752 _
                & "|^+V" & 1692 _
                & "|^+V" & 1316 _
                & "|^+V" & 2256 & "|^+B" & 4512 _
                & "|^+B" & 3384
        strLine(2) = "^+BB" & 1316 _
                & "|^+BB" & 752 _
                & "|^+BB" & 1692 _
                & "|^+BB" & 1316 _
                & "|^+BB" & 2256 _
                & "|^+BB" & 1128 _
                & "|^+BB" & 1128 _
                & "|^+BB" & 1128 _
                & "|^+BB" & 1128 _
                & "|^+BB" & 1128 _
                & "|^+BB" & 1128 _
                & "|^+BB" & 1128
        ' Twelve right-aligned columns with thin bottom rules, used for total rows and for blank
        ' separator and padding rows.
        strLine(3) = "^+B" & 1316 _
                & "|>+B" & 752 _
                & "|>+B" & 1692 _
                & "|>+B" & 1316 _
                & "|>+B" & 2256 _
                & "|>+B" & 1128 _
                & "|>+B" & 1128 _
                & "|>+B" & 1128 _
                & "|>+B" & 1128 _
                & "|>+B" & 1128 _
                & "|>+B" & 1128 _
                & "|>+B" & 1128
        ' Detail-row layout: the same as strLine(3) except that the first column gets the F font
        ' flag.
        strLine(6) = "^+BF" & 1316 _
                & "|>+B" & 752 _
                & "|>+B" & 1692 _
                & "|>+B" & 1316 _
                & "|>+B" & 2256 _
                & "|>+B" & 1128 _
                & "|>+B" & 1128 _
                & "|>+B" & 1128 _
                & "|>+B" & 1128 _
                & "|>+B" & 1128 _
                & "|>+B" & 1128 _
                & "|>+B" & 1128
        ' The second cell spans number, volume, distance and V×L (6016 twips), for the long label
        ' and distance-explanation rows. strLine(5) has the same widths with the 1 pt BB bottom
        ' rule that closes a section.
        strLine(4) = "+B>" & 1316 _
                & "|<+B" & 6016 _
                & "|>+B" & 1128 _
                & "|>+B" & 1128 _
                & "|>+B" & 1128 _
                & "|>+B" & 1128 _
                & "|>+B" & 1128 _
                & "|>+B" & 1128 _
                & "|>+B" & 1128
        strLine(5) = "+BB>" & 1316 _
                & "|<+BB" & 6016 _
                & "|>+BB" & 1128 _
                & "|>+BB" & 1128 _
                & "|>+BB" & 1128 _
                & "|>+BB" & 1128 _
                & "|>+BB" & 1128 _
                & "|>+BB" & 1128 _
                & "|>+BB" & 1128


        strBody = "運  搬|流  用  積  算|土   質   別   内   訳"
        rarea1.Children.Add(GetRenderTableJudanryuyo(strLine(0), strBody, fnt, True, False)) 'ﾍｯﾀﾞｰ

        strBody = "機  種|流 用|土  量|運搬距離|積    算|普通土|岩|"
        rarea1.Children.Add(GetRenderTableJudanryuyo(strLine(1), strBody, fnt, True, False)) 'ﾍｯﾀﾞｰ

        ' The last seven header cells are the soil names, so an empty slot prints an empty header
        ' cell.
        strBody = "区  分|番 号|Ｖ    (m3)|Ｌ   (m)|Ｖ×Ｌ    (m3・m)"
        For col = 0 To 6
            strBody = strBody & "|" & strDoshituName(col)
        Next
        rarea1.Children.Add(GetRenderTableJudanryuyo(strLine(2), strBody, fnt, True, False)) 'ﾍｯﾀﾞｰ

        '現在の行数/ページ
        rec = 0
        readrec = 0
        For col = 0 To 8
            dblTot(col) = 0
        Next

        '【流用するものが】１ページに収まらなくてはならない...
        '流用機械運搬
        fFirst = False
        ' Each section runs only if the row at rec has that category, so sections print in order 1
        ' to 4 and a category with no rows adds nothing.
        If strData(rec, 10) = 1 Then
            strBody = "ＢＤ運搬"
            Do While strData(rec, 10) = 1
                fFirst = True

                strBody = strBody & "|" & strData(rec, 0)
                strBody = strBody & "|" & Format(strData(rec, 8), "#,0.0")

                ' Adds the one-decimal formatted volume, converted back to a number under Option
                ' Strict Off, so the total matches the printed rows; e.g. 12.34 is added as 12.3.
                dblTot(0) = dblTot(0) + Format(strData(rec, 8), "#,0.0") 'ﾄｰﾀﾙ(土量)

                strBody = strBody & "|" & Format(strData(rec, 9), "#,0")
                ' V×L is computed from the displayed values: the volume to one decimal and the
                ' distance to whole metres. For example, 12.34 m3 at 48.6 m gives 12.3 × 49 =
                ' 602.7.
                strBody = strBody & "|" & Format(Format(strData(rec, 8), "#,0.0") * Format(strData(rec, 9), "#,0"), "#,0.0")

                dblTot(1) = dblTot(1) + Format(Format(strData(rec, 8), "#,0.0") * Format(strData(rec, 9), "#,0"), "#,0.0") 'ﾄｰﾀﾙ（V*L)

                For bytBank = 1 To 7
                    If strData(rec, bytBank) <> 0 Then
                        strBody = strBody & "|" & Format(strData(rec, bytBank), "#,0.0")
                    Else
                        strBody = strBody & "|"
                    End If
                    ' Soil totals go one slot higher than the strData column (dblTot(2) to
                    ' dblTot(8)), because dblTot(0) and dblTot(1) hold volume and V×L.
                    dblTot(bytBank + 1) = dblTot(bytBank + 1) + strData(rec, bytBank) 'ﾄｰﾀﾙ
                Next bytBank

                rarea1.Children.Add(GetRenderTableJudanryuyo(strLine(6), strBody, fnt, True, True)) 'ｾﾙ当たれのﾃｷｽﾄを表示する
                readrec = readrec + 1
                strBody = ""
                rec = rec + 1
                ' Break once this page's 28 body rows are filled. The returned area must replace
                ' rarea1, or later rows would go to the previous page.
                If (readrec) = (intRECinPAGE * intPage) Then
                    rarea1 = NextPage(C1PrintDocument1)
                End If
            Loop

            If fFirst = True Then
                ' The empty fields leave the number and distance cells blank, so dblTot(1) falls
                ' under V×L and dblTot(2) to dblTot(8) under the soil columns. Zero totals print
                ' as empty cells.
                strBody = "合計||" & Format(dblTot(0), "#,0.0") & "|"
                For col = 1 To 8
                    If dblTot(col) <> 0 Then
                        strBody = strBody & "|" & Format(dblTot(col), "#,0.0")
                    Else
                        strBody = strBody & "|"
                    End If
                Next col
                rarea1.Children.Add(GetRenderTableJudanryuyo(strLine(3), strBody, fnt, True, True)) 'ｾﾙ当たれのﾃｷｽﾄを表示する
                readrec = readrec + 1      'ｶｳﾝﾀのたしこみ
                '処理①終了後SPLIT　ﾘｽﾄ/ﾍｯﾀﾞｰのPRINT
                If readrec = (intRECinPAGE * intPage) Then rarea1 = NextPage(C1PrintDocument1)

                '処理①２行目
                strBody = "| ＢＤ平均運搬距離(5m 単位、二捨三入、七捨八入)|||||||"
                rarea1.Children.Add(GetRenderTableJudanryuyo(strLine(4), strBody, fnt, True, True)) 'ｾﾙ当たれのﾃｷｽﾄを表示する
                readrec = readrec + 1      'ｶｳﾝﾀのたしこみ
                '処理①終了後SPLIT　ﾘｽﾄ/ﾍｯﾀﾞｰのPRINT
                If readrec = (intRECinPAGE * intPage) Then rarea1 = NextPage(C1PrintDocument1)

                '処理②平均運搬距離 = Int(dblV*L / dblV + 0.5 )  5m単位で丸める
                col = Int(dblTot(1) / dblTot(0) + 0.5)
                strWork = col
                Do While col > 9
                    col = col - 10
                Loop

                ' A last digit of 0–2 rounds down to the ten, 3–7 moves to the 5, and 8–9 rounds
                ' up: 42 → 40, 43 → 45, 47 → 45, 48 → 50. strWork is a String converted implicitly
                ' for the arithmetic.
                Select Case col
                    Case 0 To 2
                        strWork = strWork - col
                    Case 3 To 5, 6 To 7
                        strWork = strWork + 5 - col
                    Case 8 To 9
                        strWork = strWork + 10 - col
                End Select

                strBody = "運搬距離| (参考値)Ｄ＝ " & Format(dblTot(1), "#,0.0") _
                        & " ÷ " & Format(dblTot(0), "#,0.0") _
                        & "＝ " & Format(dblTot(1) / dblTot(0), "#,0.0") _
                        & "m ≒ " & Format(strWork, "") _
                        & " m"

                rarea1.Children.Add(GetRenderTableJudanryuyo(strLine(5), strBody, fnt, True, True)) 'ｾﾙ当たれのﾃｷｽﾄを表示する
                readrec = readrec + 1       'ｶｳﾝﾀのたしこみ
                '処理①終了後SPLIT　ﾘｽﾄ/ﾍｯﾀﾞｰのPRINT
                If readrec = (intRECinPAGE * intPage) And strData(rec, 10) <> 0 Then rarea1 = NextPage(C1PrintDocument1)

            End If

        End If

        '流用DT運搬
        For col = 0 To 8
            ' Totals are cleared so the category-2 section sums only its own rows.
            dblTot(col) = 0
        Next

        fFirst = False
        ' The section opens with a blank separator row, which is why intSyubetu(2) counts one more
        ' extra row than category 1.
        If strData(rec, 10) = 2 Then             'ページ内収まる
            strBody = ""
            rarea1.Children.Add(GetRenderTableJudanryuyo(strLine(3), strBody, fnt, True, True)) 'ｾﾙ当たれのﾃｷｽﾄを表示する
            readrec = readrec + 1       'ｶｳﾝﾀのたしこみ
            '処理①終了後SPLIT　ﾘｽﾄ/ﾍｯﾀﾞｰのPRINT
            If readrec = (intRECinPAGE * intPage) Then rarea1 = NextPage(C1PrintDocument1)

            strBody = "ＤＴ運搬"
            Do While strData(rec, 10) = 2
                fFirst = True

                strBody = strBody & "|" & strData(rec, 0)
                strBody = strBody & "|" & Format(strData(rec, 8), "#,0.0")

                ' Same one-decimal accumulation as the category-1 section, so the total matches
                ' the printed rows.
                dblTot(0) = dblTot(0) + Format(strData(rec, 8), "#,0.0") 'ﾄｰﾀﾙ(土量)

                strBody = strBody & "|" & Format(strData(rec, 9), "#,0")
                strBody = strBody & "|" & Format(Format(strData(rec, 8), "#,0.0") * Format(strData(rec, 9), "#,0"), "#,0.0")

                dblTot(1) = dblTot(1) + Format(Format(strData(rec, 8), "#,0.0") * Format(strData(rec, 9), "#,0"), "#,0.0") 'ﾄｰﾀﾙ（V*L)

                For bytBank = 1 To 7
                    If strData(rec, bytBank) <> 0 Then
                        strBody = strBody & "|" & Format(strData(rec, bytBank), "#,0.0")
                    Else
                        strBody = strBody & "|"
                    End If
                    dblTot(bytBank + 1) = dblTot(bytBank + 1) + strData(rec, bytBank) 'ﾄｰﾀﾙ
                Next bytBank

                rarea1.Children.Add(GetRenderTableJudanryuyo(strLine(6), strBody, fnt, True, True)) 'ｾﾙ当たれのﾃｷｽﾄを表示する
                readrec = readrec + 1
                strBody = ""
                rec = rec + 1
                If (readrec) = (intRECinPAGE * intPage) Then
                    rarea1 = NextPage(C1PrintDocument1)
                End If

            Loop

            If fFirst = True Then
                strBody = "合計||" & Format(dblTot(0), "#,0.0") & "|"
                For col = 1 To 8
                    If dblTot(col) <> 0 Then
                        strBody = strBody & "|" & Format(dblTot(col), "#,0.0")
                    Else
                        strBody = strBody & "|"
                    End If
                Next col

                rarea1.Children.Add(GetRenderTableJudanryuyo(strLine(3), strBody, fnt, True, True)) 'ｾﾙ当たれのﾃｷｽﾄを表示する

                readrec = readrec + 1      'ｶｳﾝﾀのたしこみ
                If readrec = (intRECinPAGE * intPage) Then rarea1 = NextPage(C1PrintDocument1)

                '処理①２行目
                strBody = "| ＤＴ平均運搬距離(10m 単位、四捨五入)|||||||"
                rarea1.Children.Add(GetRenderTableJudanryuyo(strLine(4), strBody, fnt, True, True)) 'ｾﾙ当たれのﾃｷｽﾄを表示する
                readrec = readrec + 1      'ｶｳﾝﾀのたしこみ
                '処理①終了後SPLIT　ﾘｽﾄ/ﾍｯﾀﾞｰのPRINT
                If readrec = (intRECinPAGE * intPage) Then rarea1 = NextPage(C1PrintDocument1)

                '処理②平均運搬距離 = Int(dblV*L / dblV + 0.5 )  10m単位で丸める
                col = Int(dblTot(1) / dblTot(0) + 0.5)
                strWork = col
                Do While col > 9
                    col = col - 10
                Loop

                ' Plain half-up rounding to tens on the last digit: 44 → 40, 45 → 50, 49 → 50.
                Select Case col
                    Case 0 To 4
                        strWork = strWork - col
                    Case 5 To 9
                        strWork = strWork + 10 - col
                End Select

                strBody = "運搬距離| (参考値)Ｄ＝ " & Format(dblTot(1), "#,0.0") _
                        & " ÷ " & Format(dblTot(0), "#,0.0") _
                        & "＝ " & Format(dblTot(1) / dblTot(0), "#,0.0") _
                        & "m ≒ " & Format(strWork, "") _
                        & " m"


                rarea1.Children.Add(GetRenderTableJudanryuyo(strLine(5), strBody, fnt, True, True)) 'ｾﾙ当たれのﾃｷｽﾄを表示する
                readrec = readrec + 1       'ｶｳﾝﾀのたしこみ

                '処理①終了後SPLIT　ﾘｽﾄ/ﾍｯﾀﾞｰのPRINT
                If readrec = (intRECinPAGE * intPage) And strData(rec, 10) <> 0 Then rarea1 = NextPage(C1PrintDocument1)

            End If

        End If

        '比較用 strBody = [土量]から計上額まで　の合計
        For col = 0 To 8
            ' Cleared again so the category-3 totals start from zero.
            dblTot(col) = 0
        Next

        '残土処理 strBody = [土量]から計上額まで
        If strData(rec, 10) = 3 Then

            fFirst = False
            strBody = ""
            rarea1.Children.Add(GetRenderTableJudanryuyo(strLine(3), strBody, fnt, True, True)) 'ｾﾙ当たれのﾃｷｽﾄを表示する
            readrec = readrec + 1       'ｶｳﾝﾀのたしこみ
            '処理①終了後SPLIT　ﾘｽﾄ/ﾍｯﾀﾞｰのPRINT
            If readrec = (intRECinPAGE * intPage) Then rarea1 = NextPage(C1PrintDocument1)

            strBody = "残土処理"
            Do While strData(rec, 10) = 3
                fFirst = True

                ' A zero reuse number prints as an empty cell.
                If strData(rec, 0) <> 0 Then
                    strBody = strBody & "|" & strData(rec, 0)
                Else
                    strBody = strBody & "|"
                End If
                strBody = strBody & "|" & Format(strData(rec, 8), "#,0.0")
                dblTot(0) = dblTot(0) + Format(strData(rec, 8), "#,0.0") 'ﾄｰﾀﾙ
                ' The two empty fields leave the distance and V×L cells blank for this category.
                strBody = strBody & "||"

                For bytBank = 1 To 7
                    If strData(rec, bytBank) <> 0 Then
                        strBody = strBody & "|" & Format(strData(rec, bytBank), "#,0.0")
                    Else
                        strBody = strBody & "|"
                    End If
                    dblTot(bytBank + 1) = dblTot(bytBank + 1) + strData(rec, bytBank) 'ﾄｰﾀﾙ
                Next bytBank

                rarea1.Children.Add(GetRenderTableJudanryuyo(strLine(6), strBody, fnt, True, True)) 'ｾﾙ当たれのﾃｷｽﾄを表示する
                readrec = readrec + 1
                strBody = ""
                rec = rec + 1
                If (readrec) = (intRECinPAGE * intPage) Then
                    rarea1 = NextPage(C1PrintDocument1)
                End If
            Loop

            If fFirst = True Then
                strBody = "合計||" & Format(dblTot(0), "#,0.0") & "|"
                For col = 1 To 8
                    If dblTot(col) <> 0 Then
                        strBody = strBody & "|" & Format(dblTot(col), "#,0.0")
                    Else
                        strBody = strBody & "|"
                    End If
                Next col

                rarea1.Children.Add(GetRenderTableJudanryuyo(strLine(3), strBody, fnt, True, True)) 'ｾﾙ当たれのﾃｷｽﾄを表示する

                readrec = readrec + 1      'ｶｳﾝﾀのたしこみ
                ' The sentinel test again prevents opening a page when no rows remain.
                If readrec = (intRECinPAGE * intPage) And strData(rec, 10) <> 0 Then rarea1 = NextPage(C1PrintDocument1)
            End If

        End If

        '不足土 strBody = [土量]から計上額まで
        For col = 0 To 8
            dblTot(col) = 0
        Next
        ' Category 4 prints a separator row, then volume-only detail rows, then a total row.
        If strData(rec, 10) = 4 Then

            fFirst = False
            strBody = ""
            rarea1.Children.Add(GetRenderTableJudanryuyo(strLine(3), strBody, fnt, True, True)) 'ｾﾙ当たれのﾃｷｽﾄを表示する
            readrec = readrec + 1       'ｶｳﾝﾀのたしこみ
            '処理①終了後SPLIT　ﾘｽﾄ/ﾍｯﾀﾞｰのPRINT
            If readrec = (intRECinPAGE * intPage) Then rarea1 = NextPage(C1PrintDocument1)

            strBody = "不足土"
            Do While strData(rec, 10) = 4
                fFirst = True

                ' Only the volume cell is filled; every cell after it is empty, with any columns
                ' beyond the supplied fields padded by GetRenderTableJudanryuyo.
                strBody = strBody & "||" & Format(strData(rec, 8), "#,0.0") & "||||||||"

                ' Adds the raw volume rather than the one-decimal formatted value used in the
                ' other sections. Nothing else is accumulated here, so the total row below shows
                ' only a volume.
                dblTot(0) = dblTot(0) + strData(rec, 8) 'ﾄｰﾀﾙ


                rarea1.Children.Add(GetRenderTableJudanryuyo(strLine(6), strBody, fnt, True, True)) 'ｾﾙ当たれのﾃｷｽﾄを表示する
                readrec = readrec + 1
                strBody = ""
                rec = rec + 1
                If (readrec) = (intRECinPAGE * intPage) Then
                    rarea1 = NextPage(C1PrintDocument1)
                End If
            Loop

            If fFirst = True Then
                strBody = "合計||" & Format(dblTot(0), "#,0.0") & "|"
                For col = 1 To 8
                    If dblTot(col) <> 0 Then
                        strBody = strBody & "|" & dblTot(col)
                    Else
                        strBody = strBody & "|"
                    End If
                Next col
                rarea1.Children.Add(GetRenderTableJudanryuyo(strLine(3), strBody, fnt, True, True)) 'ｾﾙ当たれのﾃｷｽﾄを表示する

                ' No page-break test follows this total; the padding loop below stops at the next
                ' multiple of 28.
                readrec = readrec + 1      'ｶｳﾝﾀのたしこみ
            End If

        End If


        'ページの最後の行までとばす
        Do
            If readrec > intRECinPAGE Then
                If readrec = (intRECinPAGE * intPage) Then
                    Exit Do
                End If

                strBody = ""
                rarea1.Children.Add(GetRenderTableJudanryuyo(strLine(3), strBody, fnt, True, True)) 'ｾﾙ当たれのﾃｷｽﾄを表示する
                readrec = readrec + 1
            Else
                If readrec = (intRECinPAGE * intPage) Then
                    Exit Do
                End If

                strBody = ""
                rarea1.Children.Add(GetRenderTableJudanryuyo(strLine(3), strBody, fnt, True, True)) 'ｾﾙ当たれのﾃｷｽﾄを表示する
                readrec = readrec + 1
            End If
        Loop

        ' Lays out the document once all render objects are added.
        C1PrintDocument1.Generate()
        RS.Dispose()
        Finally
            Database.Close()
        End Try

        RS = Nothing
        Database = Nothing

        Return C1PrintDocument1

    End Function

    ''' <summary>
    ''' Builds a one-row table from two pipe-delimited strings. Each strBodyFormat field defines a
    ''' column's flags and width, and the matching strBody field is its text. Line adds thin
    ''' vertical grid lines, hight picks a 0.51 cm or 0.47 cm row height, and the table width is the
    ''' sum of the numeric column widths.
    ''' </summary>
    Public Function GetRenderTableJudanryuyo(ByVal strBodyFormat As String, ByVal strBody As String, ByVal fnt As Font, Optional ByVal Line As Boolean = True, Optional ByVal hight As Boolean = True) As RenderTable
        Dim RenderTable As New RenderTable
        Dim intRET As Integer

        ' Appending 60 empty fields gives strBody at least as many fields as the format string, so
        ' short texts such as an empty separator row leave the remaining cells blank.
        strBody = strBody & "||||||||||||||||||||||||||||||||||||||||||||||||||||||||||||"

        Dim strBodyField() As String '内容分押さえ
        Dim strFomatField() As String '書式分押さえ
        Dim bytRecount As Byte '1行当たりのフィールド数
        Dim col As Short
        strBodyField = Split(strBody, "|")
        strFomatField = Split(strBodyFormat, "|")
        ' The column count comes from the format string alone, so text fields beyond it are
        ' ignored.
        For col = 0 To UBound(strFomatField)
            With RenderTable.CellStyle.Padding
                .Left = "0.5mm"
                .Right = "0.5mm"
            End With

            If hight Then
                RenderTable.Cells(0, col).Text = strBodyField(col)
                RenderTable.Height = "0.51cm"
            Else
                RenderTable.Cells(0, col).Text = strBodyField(col)
                RenderTable.Height = "0.47cm"
            End If

            If Line Then
                RenderTable.Style.GridLines.Left = New LineDef("0.1pt", Color.Black)
                RenderTable.Style.GridLines.Right = New LineDef("0.1pt", Color.Black)
                RenderTable.Style.GridLines.Vert = New LineDef("0.1pt", Color.Black)
            End If
            RenderTable.Style.Font = fnt                   'ﾌｫﾝﾄの設定

            'ゴシック
            If strFomatField(col) Like "*F*" Then
                RenderTable.Cols(col).Style.Font = New Font("ＭＳ ゴシック", 11, GraphicsUnit.Point)
                strFomatField(col) = strFomatField(col).Replace("F", "")
            End If

            '罫線
            'RR 罫線右側を２本
            If strFomatField(col) Like "*RR*" Then
                RenderTable.Cols(col).Style.GridLines.Right = New LineDef("1pt", Color.Black)
                strFomatField(col) = strFomatField(col).Replace("RR", "")
            End If
            'LL 罫線左側を２本
            If strFomatField(col) Like "*LL*" Then
                RenderTable.Cols(col).Style.GridLines.Left = New LineDef("1pt", Color.Black)
                strFomatField(col) = strFomatField(col).Replace("LL", "")
            End If
            'BB 下線
            If strFomatField(col) Like "*BB*" Then
                RenderTable.Cols(col).Style.GridLines.Bottom = New LineDef("1pt", Color.Black)
                strFomatField(col) = strFomatField(col).Replace("B", "")
            ElseIf strFomatField(col) Like "*B*" Then
                RenderTable.Cols(col).Style.GridLines.Bottom = New LineDef("0.3pt", Color.Black)
                strFomatField(col) = strFomatField(col).Replace("B", "")
            End If
            'T 罫線上
            If strFomatField(col) Like "*T*" Then
                RenderTable.Cols(col).Style.GridLines.Top = New LineDef("0.5pt", Color.Black)
                strFomatField(col) = strFomatField(col).Replace("T", "")
            End If
            'V 点線を表わす
            If strFomatField(col) Like "*V*" Then
                RenderTable.Cols(col).Style.GridLines.Bottom = New LineDef("0.3pt", Color.Black, Drawing2D.DashStyle.Dot)
                strFomatField(col) = strFomatField(col).Replace("V", "")
            End If

            '文字位置設定 ">"；右寄せ,"<"；左寄せ, "^"；中央ぞろえ
            If strFomatField(col) Like "*>*" Then
                RenderTable.Cols(col).Style.TextAlignHorz = AlignHorzEnum.Right
                strFomatField(col) = strFomatField(col).Replace(">", "")
            End If
            If strFomatField(col) Like "*<*" Then
                RenderTable.Cols(col).Style.TextAlignHorz = AlignHorzEnum.Left
                strFomatField(col) = strFomatField(col).Replace("<", "")
            End If
            If strFomatField(col) Like "*^*" Then
                RenderTable.Cols(col).Style.TextAlignHorz = AlignHorzEnum.Center
                strFomatField(col) = strFomatField(col).Replace("^", "")
            End If
            '上下位置設定 "_"；下寄せ,"↑"；上寄せ, "+"；中央
            If strFomatField(col) Like "*_*" Then
                RenderTable.Cols(col).Style.TextAlignVert = AlignVertEnum.Bottom
                strFomatField(col) = strFomatField(col).Replace("_", "")
            End If
            If strFomatField(col) Like "*↑*" Then
                RenderTable.Cols(col).Style.TextAlignVert = AlignVertEnum.Top
                strFomatField(col) = strFomatField(col).Replace("↑", "")
            End If
            ' ~ is stripped without applying any style.
            If strFomatField(col) Like "*~*" Then
                strFomatField(col) = strFomatField(col).Replace("~", "")
            End If
            If strFomatField(col) Like "*+*" Then
                RenderTable.Cols(col).Style.TextAlignVert = AlignVertEnum.Center
                strFomatField(col) = strFomatField(col).Replace("+", "")
            End If


            ' A field whose remainder is not numeric gets no explicit width and adds nothing to
            ' the table width.
            If IsNumeric(strFomatField(col)) Then
                RenderTable.Cols(col).Width = New Unit(Val(strFomatField(col)), UnitTypeEnum.Twip)
                intRET = intRET + Val(strFomatField(col))
            End If

        Next

        ' The table width is the sum of the column widths, e.g. 15228 twips for the twelve-column
        ' layouts.
        RenderTable.Width = New Unit(intRET, UnitTypeEnum.Twip) '全長サイズ
        RenderTable.StretchColumns = StretchTableEnum.None
        RenderTable.ColumnSizingMode = TableSizingModeEnum.Auto


        Return RenderTable

    End Function

    ''' <summary>
    ''' Inserts an empty text with a page break before it and advances intPage. It then adds a new
    ''' content area with the same page-number line, name line, frame and three column-header rows
    ''' as the first page. The returned area is where the caller appends body rows; the header rows
    ''' added here are not counted in the caller's row counter.
    ''' </summary>
    Public Function NextPage(ByRef C1PrintDocument1 As C1PrintDocument) As RenderArea
        Dim fnt As Font                'ﾌｫﾝﾄ格納用

        Dim strLine(6) As String
        Dim bytBank As Short
        Dim strTitle As String

        '改ページ
        Dim txt As New RenderText
        txt.Text = ""
        txt.BreakBefore = BreakEnum.Page
        C1PrintDocument1.Body.Children.Add(txt)
        ' Incremented before the header is built, so the new page shows its own number, e.g. 2 /
        ' intPageMax.
        intPage = intPage + 1

        'ﾗｲﾝ設定
        Dim l2p1 As New LineDef("1pt", Color.Black)
        Dim l2p2 As New LineDef("2pt", Color.Black)
        Dim l3p3 As New LineDef("0.3pt", Color.Black)
        Dim l2p3 As New LineDef("0.3pt", Color.Black, Drawing2D.DashStyle.Dot)

        Dim strFname As String
        strFname = get_Rname("", "")

        Dim Font11 As New Font("ＭＳ 明朝", 10, GraphicsUnit.Point)
        Dim strPrtText As String 'ﾌﾟﾘﾝﾄﾜｰｸ
        Dim fntGo As New Font("ＭＳ ゴシック", 10, GraphicsUnit.Point)


        Dim strH As String
        Dim strPage As String
        Dim strDummy As String

        strPage = ">+" & 15040 '左上Ｘ座標
        strDummy = "<+" & 2632 & "<+" & 5640


        Dim rarea2 = New RenderArea
        rarea2.X = "1.4cm"
        rarea2.Y = "3.2cm"
        rarea2.Width = "28cm"
        C1PrintDocument1.Body.Children.Add(rarea2)

        '１行目ヘッダー
        strH = "Page:　 " & intPage & " /  " & intPageMax & ""
        rarea2.Children.Add(GetRenderTableJudanryuyo(strPage, strH, Font11, False, True))

        strH = strFname
        rarea2.Children.Add(GetRenderTableJudanryuyo(strDummy, strH, Font11, False, True))

        '枠線
        rarea2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), New Unit(28, UnitTypeEnum.Point), New Unit(15235.52, UnitTypeEnum.Twip), New Unit(28, UnitTypeEnum.Point), l2p1))
        rarea2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), New Unit(28, UnitTypeEnum.Point), New Unit(0, UnitTypeEnum.Twip), New Unit(473, UnitTypeEnum.Point), l2p2))
        rarea2.Children.Add(New RenderLine(New Unit(15228, UnitTypeEnum.Twip), New Unit(28, UnitTypeEnum.Point), New Unit(15228, UnitTypeEnum.Twip), New Unit(473, UnitTypeEnum.Point), l2p1))
        rarea2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), New Unit(473, UnitTypeEnum.Point), New Unit(15235.52, UnitTypeEnum.Twip), New Unit(473, UnitTypeEnum.Point), l2p1))


        '２行目ヘッダー
        strLine(0) = "^+" & 1316 & "|^+B" & 6016 & "|^+B" & 7896
        strLine(1) = "^+" & 1316 _
                & "|^+" & 752 _
                & "|^+V" & 1692 _
                & "|^+V" & 1316 _
                & "|^+V" & 2256 & "|^+B" & 4512 _
                & "|^+B" & 3384
        strLine(2) = "^+BB" & 1316 _
                & "|^+BB" & 752 _
                & "|^+BB" & 1692 _
                & "|^+BB" & 1316 _
                & "|^+BB" & 2256 _
                & "|^+BB" & 1128 _
                & "|^+BB" & 1128 _
                & "|^+BB" & 1128 _
                & "|^+BB" & 1128 _
                & "|^+BB" & 1128 _
                & "|^+BB" & 1128 _
                & "|^+BB" & 1128


        strPrtText = "運  搬|流  用  積  算|土   質   別   内   訳"
        rarea2.Children.Add(GetRenderTableJudanryuyo(strLine(0), strPrtText, Font11, True, False)) 'ﾍｯﾀﾞｰ

        strPrtText = "機  種|流 用|土  量|運搬距離|積    算|普通土|岩|"
        rarea2.Children.Add(GetRenderTableJudanryuyo(strLine(1), strPrtText, Font11, True, False)) 'ﾍｯﾀﾞｰ

        strPrtText = "区  分|番 号|Ｖ    (m3)|Ｌ   (m)|Ｖ×Ｌ    (m3・m)"
        ' Uses the soil names that PrintJudanryuyo stored in module state, so every page shows the
        ' same soil headers.
        For bytBank = 0 To 6
            strPrtText = strPrtText & "|" & strDoshituName(bytBank)
        Next
        rarea2.Children.Add(GetRenderTableJudanryuyo(strLine(2), strPrtText, Font11, True, False)) 'ﾍｯﾀﾞｰ
        strPrtText = ""
        Return rarea2

    End Function

End Module
