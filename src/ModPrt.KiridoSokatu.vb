Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports C1.C1Preview

Partial Module ModPrt
    '1904 切土・盛土土工総括表 プレビュー
    '引数　blnPrev＝True：プレビューモード, False:印刷モード
    '　　　calcOnlysw = 0:計算書＋一覧表　1:一覧表のみ　2:計算書のみ
    Function PrintKiridoSokatu1904(ByVal blnPrev As Boolean, ByVal calcOnlySW As Integer) As C1.C1Preview.C1PrintDocument
        ' Builds the cut summary as a landscape A4 document, saves the per-column cut totals to
        ' dat_KiridoDokouTotal, and appends the fill and surplus-soil summaries. The database
        ' writes happen on every call, in preview and print alike.
        Dim tmpC1Print As New C1.C1Preview.C1PrintDocument
        ' Wrec holds one query result at a time. Each quantity loop below replaces it with a fresh
        ' DataTable and then drops the reference, so no record data carries over from one printed
        ' row to the next.
        Dim Wrec As DataTable
        Dim buf As String
        Dim dbCn As OleDbConnection
        ' strSQLw is used only for the soil list; every quantity query below builds its text in
        ' strSQL.
        Dim strSQLw As String

        ' ij counts the filled entries of the current column group. The per-column arrays declared
        ' below are new on each call, so they all start at 0 or False, and tRisseki begins every
        ' report from zero.
        Dim ij As Integer
        '掘削費 盛土費 サマリー
        Dim tRisseki(6) As Single
        '各段(土質)ごとの合計数量
        Dim dblSum(6) As Single
        '各段(土質)ごとの変化率
        Dim dblHenka(6) As Single
        '各段(土質)ごとの変化率L
        Dim dblHenkaL(6) As Single
        '各段(土質)ごとの掘削ID
        Dim intDoshituID(6) As Integer
        '各段(土質)ごとの盛土条件 True:車体 False:一般
        Dim blnMoridoJyoken(6) As Boolean
        '開始Ｙ座標
        Dim pTopMargin As Long

        ' The text returned here is printed under the title after a blank spacer line. The
        ' function is called with two empty strings and its result is used unchanged.
        buf = get_Rname("", "")
        ' The same connection serves the reads and both writes, the intBDave update and the saved
        ' cut totals.
        dbCn = OpenDatabase("Tmp.ewj", GPath)
        ' This Try has no Catch. A failed query, command or implicit cast still reaches Finally,
        ' which closes the connection, and the exception then leaves the function without
        ' returning a document. OpenDatabase runs before the Try, so a failure to open leaves
        ' nothing to close. Variables declared inside the block are out of scope after End Try,
        ' which is why dbCn is declared above it.
        Try


        ' j is the column index, 0-6, shared by every loop below. Soil loops use 0-3 and rock
        ' loops use 4-6.
        Dim j As Integer
        Dim aFont As Font
        Dim gFont As Font
        Dim wHeight As Integer
        ' aFont (Mincho) is used for the data rows and sets the row height. gFont (Gothic) is used
        ' for the header lines, the section headings and the label cell of the total row.
        aFont = New Font("ＭＳ 明朝", 10)
        gFont = New Font("ＭＳ ゴシック", 10)
        ' wHeight is the step that advances pTopMargin, and the separator lines treat it as
        ' points.
        wHeight = TextHeight(aFont)

        'セット罫線：細
        Dim ld As New C1.C1Preview.LineDef("0.1pt", Color.Black)
        ' ld1, the 0.5pt line, marks the heavier boundaries: the box around the header, the lines
        ' around each section heading and the line before the total row. Ordinary row separators
        ' use the thin ld.
        Dim ld1 As New C1.C1Preview.LineDef("0.5pt", Color.Black)

        'C1Documentオブジェクトの作成
        With tmpC1Print.PageLayout
            ' This title is document metadata only. The heading printed on the page is the
            ' separate RenderText added to pt below.
            .Document.DocumentInfo.Title = "切土・盛土土工総括表"
            .PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
            .PageSettings.Landscape = True
            ' The right and bottom margins are zero. The table is 15345 twips wide, about 271 mm,
            ' which fits in the 297 mm landscape width after the 15 mm left margin.
            .PageSettings.RightMargin = 0
            ' 1134 twips is 20 mm and 850.5 twips is 15 mm (1440 twips per inch).
            .PageSettings.TopMargin = New C1.C1Preview.Unit(1134, C1.C1Preview.UnitTypeEnum.Twip)
            .PageSettings.LeftMargin = New C1.C1Preview.Unit(850.5, C1.C1Preview.UnitTypeEnum.Twip)
            .PageSettings.BottomMargin = 0

        End With
        '帳票ヘッダーー------------------------------------------------------------------
        Dim strPrintMoji As String
        Dim strKiriMoji As String
        Dim subT1 As String
        Dim subT1_1 As String
        Dim subT1_2 As String
        Dim subT1_3 As String
        Dim subT2 As String
        Dim strSQL As String
        ' pt holds the title block and pt2 holds the whole table. They go into the body in this
        ' order, and each object later added to pt2 stacks in the order of its Add call, so the
        ' code order below is the printed row order.
        Dim pt As New C1.C1Preview.RenderArea
        Dim pt2 As New C1.C1Preview.RenderArea
        tmpC1Print.Body.Children.Add(pt)
        pt.Children.Add(New C1.C1Preview.RenderText("切土土工総括表", New Font("ＭＳ ゴシック", 18)))

        ' Column widths are in twips. The six label columns take 744 + 1860 + 558 + 2697 + 744 +
        ' 930 = 7533, and the quantity block takes 7812, which subT1_1 splits into seven 1116-twip
        ' columns (7 × 1116 = 7812). Their total, 15345, is where every separator line ends.
        subT1 = "+^~" & (744) & "|^+~" & (1860) & "|^+~" & (558) & "|^+~" & (2697) & "|^+~" & (744) & "|^+~RR" & (930) & "|^+~B" & (7812)
        ' subT1_1 keeps the first six widths of subT1 and splits the 7812-twip block into one
        ' column per soil or rock type. Both header lines therefore share their left edges, and
        ' the data rows built with subT2 line up under them.
        subT1_1 = "+^~" & (744) & "|^+~" & (1860) & "|^+~" & (558) & "|^+~" & (2697) & "|^+~" & (744) & "|^+~RR" & (930) & "|^+~" & (1116) & "|^+~" & (1116) & "|^+~" & (1116) & "|^+~" & (1116) & "|^+~" & (1116) & "|^+~" & (1116) & "|^+~" & (1116)
        ' 5859 = 744 + 1860 + 558 + 2697, so a section heading spans the four label columns. The
        ' unit, number and quantity columns keep their positions.
        subT1_2 = "+~" & (5859) & "|^+~" & (744) & "|+~RR" & (930) & "|^+~" & (7812)
        ' Seven cells match the seven columns of subT1. The five left label columns stay empty,
        ' コード falls in the 930-twip number column, and the soil-name caption fills the quantity
        ' block.
        subT1_3 = "|||||コード" & "|土　　質　　名"
        ' These six labels fill the label columns of the second header line. The soil names found
        ' below are appended after them, one cell each, in column order.
        strPrintMoji = "変化率|工　種　名|状態|積　算　条　件" & "|単位|番号|"
        strKiriMoji = " 切  土||||"

        pt.Children.Add(New C1.C1Preview.RenderText(" "))
        pt.Children.Add(New C1.C1Preview.RenderText(buf, aFont))

        tmpC1Print.Body.Children.Add(pt2)
        Dim pTable1 As RenderTable
        ' The first header line uses subT1, whose last cell spans the whole 7812-twip quantity
        ' block for the コード/土質名 caption.
        pTable1 = GetRenderTable(subT1, subT1_3, gFont, 0)
        ' This heavy line on top of the first header line pairs with the heavy bottom line set on
        ' the second, so the two-line header is boxed.
        pTable1.Style.GridLines.Top = ld1
        pt2.Children.Add(pTable1)
        ' pTopMargin starts at 0 and grows by wHeight for each table row added to pt2, and every
        ' separator takes its Y coordinate from it. A row added without the matching increment
        ' shifts every later line by one row. Example: after the two header lines and the 切土
        ' heading it stands at 3 × wHeight.
        pTopMargin += wHeight

        '土質名の取得数量データがある場合のみ処理(不整合データ等)
        '2018/7/9 追加
        strSQLw = "SELECT dat_Doshitu.* " & _
                 "From dat_Doshitu " & _
                 "Where (((dat_Doshitu.bytSekkeijyotai) = " & planMode & ")) " & _
                 "ORDER BY dat_Doshitu.bytDkbn , dat_Doshitu.bytDoshituJyun;"
        ' planMode is joined into the SQL text as is and matched against bytSekkeijyotai, as in
        ' every quantity query below.
        Wrec = OpenRecordset(strSQLw, dbCn)

        ' With no matching soil rows the header gets no names and every column ID stays 0. All
        ' quantity queries then look up bytDoshituID = 0.
        If Wrec.Rows.Count > 0 Then
            ' Soil types are placed first, into indices 0-3.
            ij = 0
            ' Columns 0-3 take soil types with ID below 7 and columns 4-6 take those with ID 7 or
            ' above, in query order (bytDkbn, then bytDoshituJyun). Every per-column array and
            ' every row below relies on this split. The arrays hold seven entries (0-6), so at
            ' most four and three types fit. A fifth soil type would land in column 4, where the
            ' rock loop writes over it, and an eighth entry overflows the arrays.
            For Each dR As DataRow In Wrec.Rows
                ' Under Option Strict Off the DataRow values are Objects that are compared and
                ' assigned by late binding. That is why no casts appear here or in any quantity
                ' loop.
                If dR("bytDoshituID") < 7 Then
                    strPrintMoji = strPrintMoji & dR("strDoshituNameS") & "|"
                    intDoshituID(ij) = dR("bytDoshituID")
                    ' strHenkaL and strHenkaC are text columns converted implicitly to Single. An
                    ' empty or non-numeric value throws InvalidCastException here.
                    dblHenkaL(ij) = dR("strHenkaL")
                    dblHenka(ij) = dR("strHenkaC")
                    ' blnMoridoJyoken is read again in the two rows built from codes '49'/'11' and
                    ' '47'/'9'. There it chooses which table a soil column reads and whether its
                    ' value is divided by the change rate C.
                    blnMoridoJyoken(ij) = dR("blnMoridoJyoken1")
                    ij = ij + 1
                End If
            Next dR
            ' 足りない段は空白
            For j = ij To 3
                ' Padding keeps four soil cells in the name row however many soil types were
                ' found. Example: two soil types leave ij = 2, so this runs for j = 2 and 3,
                ' adding two empty cells and ID 0 for both. With four or more soil types, ij is at
                ' least 4 and nothing is added.
                strPrintMoji = strPrintMoji & "|"
                intDoshituID(j) = 0
            Next j

            ' Restarting ij at 0 lets ij + 4 address the rock entries at indices 4, 5 and 6.
            ij = 0
            ' A second pass over the same rows fills the rock columns, starting at index 4.
            For Each dR2 As DataRow In Wrec.Rows
                ' For whole-number IDs, > 6 selects the same rows as >= 7. Each soil row is
                ' therefore taken by exactly one of the two passes.
                If dR2("bytDoshituID") > 6 Then
                    strPrintMoji = strPrintMoji & dR2("strDoshituNameS") & "|"
                    intDoshituID(ij + 4) = dR2("bytDoshituID")
                    dblHenkaL(ij + 4) = dR2("strHenkaL")
                    dblHenka(ij + 4) = dR2("strHenkaC")
                    blnMoridoJyoken(ij + 4) = dR2("blnMoridoJyoken1")
                    ij = ij + 1
                End If
            Next dR2
            ' 足りない段は空白
            For j = ij To 2
                ' This pads the rock name cells to three. Example: one rock type ends with ij = 1,
                ' so j runs 1 and 2, adding two empty cells and setting ID 0 at indices 5 and 6.
                strPrintMoji = strPrintMoji & "|"
                intDoshituID(j + 4) = 0
            Next j

        End If

        ' From here on the column layout lives only in intDoshituID, dblHenka, dblHenkaL and
        ' blnMoridoJyoken. The soil list itself is not read again.
        Wrec.Dispose()
        Wrec = Nothing
        ' The second header line carries the seven soil names. Their order here is the column
        ' order of every row below.
        pTable1 = GetRenderTable(subT1_1, strPrintMoji, gFont, 0)
        pTable1.Style.GridLines.Bottom = ld1
        pt2.Children.Add(pTable1)
        ' The next table is the 切土 section heading. It uses the four-cell subT1_2 layout, so the
        ' label spans the four label columns and the quantity block stays empty.
        pTopMargin += wHeight
        '
        '
        pt2.Children.Add(GetRenderTable(subT1_2, strKiriMoji, gFont, 0))
        ' The line added after this increment runs from 0 to 15345 twips, the full table width, at
        ' Y = pTopMargin points. The same pattern follows every row that needs a separator.
        pTopMargin += wHeight
        ' 横線
        pt2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(0, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), _
                New C1.C1Preview.Unit(15345, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), ld1))
        '
        '#4115 盛土我積両方出す
        subT2 = "+^~" & (744) & "|+~" & (1860) & "|^+~" & (558) & "|+~" & (2697) & "|^+~" & (744) & "|+~RR" & (930) & "|>+~" & (1116) & "|>+~" & (1116) & "|>+~" & (1116) & "|>+~" & (1116) & "|>+~" & (1116) & "|>+~" & (1116) & "|>+~" & (1116)

        ' 山積 30*0.8
        '
        For j = 0 To 3
            '山積平均の施工期間掘削費
            strSQL = "SELECT dat_Risseki.* FROM dat_Risseki WHERE (((dat_Risseki.bytSekkeijyotai)=" & _
                              planMode & ") AND((dat_Risseki.strCyoshoBunrui)='2')" & _
                              " AND ((dat_Risseki.bytDoshituID)=" & intDoshituID(j) & "));"
            ' From here each soil cell comes from one query per column, filtered by plan mode, a
            ' classification code and the column's soil ID. An empty column therefore still runs
            ' its query with ID 0, except in the two rows that check the ID first.
            Wrec = OpenRecordset(strSQL, dbCn)
            ' dblSum is reset per column here, so each printed cell holds only the records of this
            ' row.
            dblSum(j) = 0

            For Each dR As DataRow In Wrec.Rows
                ' Records holding 0 are skipped. Example: records 12.34, 0 and 5.06 give 12.3
                ' after the first, are unchanged by the second, and give 17.4 after the third,
                ' since 12.3 + 5.06 = 17.36.
                If dR("sngrisseki") <> 0 Then
                    ' Format returns a string that is converted back to Single, so the running
                    ' total is rounded to one decimal after every record rather than once at the
                    ' end. Example: three records of 0.04 give 0.0 at each step and a sum of 0.0,
                    ' where rounding the exact sum 0.12 would give 0.1.
                    dblSum(j) = Format(dblSum(j) + dR("sngrisseki"), "0.0")
                    ' tRisseki is never reset, so each column keeps a running total across every
                    ' row of the table. It feeds the 合計 row and the saved totals.
                    tRisseki(j) = Format(tRisseki(j) + dR("sngrisseki"), "0.0")
                End If
            Next dR

            Wrec = Nothing
        Next

        ' This is the first soil row. It holds 変化率 f=1, the 工種名, 状態 地山, an empty 積算条件, the unit m3
        ' and the code SQ001 in the number column.
        strPrintMoji = "f=1|人力掘削制約有り|地山||m3| SQ001|"
        '山積平均の施工合計、数量
        For j = 0 To 3
            ' Only dblSum(0)-(3) are printed in this row. The rock sums for the next row are
            ' queried separately.
            If dblSum(j) <> 0 Then
                ' A zero sum prints an empty cell rather than 0.0.
                strPrintMoji = strPrintMoji & Format(dblSum(j), "#0.0") & " |"
            Else
                strPrintMoji = strPrintMoji & "|"
            End If
        Next j
        ' Each data row has 13 cells: six label cells, four soil cells and three rock cells. The
        ' dashes fill the rock columns this soil-only row does not use.
        strPrintMoji = strPrintMoji & "－   " & "|－   " & "|－   |"

        ' Every data row uses subT2 and aFont, so its seven quantity cells sit under the soil
        ' names of the header.
        pt2.Children.Add(GetRenderTable(subT2, strPrintMoji, aFont, 0))
        pTopMargin += wHeight
        ' 横線
        pt2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(0, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), _
                New C1.C1Preview.Unit(15345, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), ld))

        ' The rock cells of the 岩掘削制約有り row come from dat_Risseki filtered on intKosyuID = 2, a
        ' different field from the strCyoshoBunrui = '2' filter of the soil row above.
        For j = 4 To 6
            strSQL = "SELECT dat_Risseki.* FROM dat_Risseki WHERE (((dat_Risseki.bytSekkeijyotai)=" & _
                              planMode & ") AND((dat_Risseki.intKosyuID)=2)" & _
                              " AND ((dat_Risseki.bytDoshituID)=" & intDoshituID(j) & "));"
            Wrec = OpenRecordset(strSQL, dbCn)
            ' The reset works as in the soil loop. These sums are printed in the next row and also
            ' added to tRisseki(4)-(6).
            dblSum(j) = 0
            For Each dR As DataRow In Wrec.Rows
                If dR("sngrisseki") <> 0 Then
                    dblSum(j) = Format(dblSum(j) + dR("sngrisseki"), "0.0")
                    tRisseki(j) = Format(tRisseki(j) + dR("sngrisseki"), "0.0")
                End If
            Next dR
            Wrec = Nothing
        Next
        ' Rock rows put the four dashes in the soil columns first, then the three rock values.
        strPrintMoji = "〃|岩掘削制約有り|〃||〃| SQ001|" _
                     & "－   " & "|－   " & "|－   " & "|－   |"

        ' Only rock columns 4-6 carry values in this row, and a zero sum prints an empty cell.
        For j = 4 To 6
            If dblSum(j) <> 0 Then
                strPrintMoji = strPrintMoji & Format(dblSum(j), "#0.0") & " |"
            Else
                strPrintMoji = strPrintMoji & "|"
            End If
        Next j

        pt2.Children.Add(GetRenderTable(subT2, strPrintMoji, aFont, 0))
        pTopMargin += wHeight
        ' 横線
        pt2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(0, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), _
                New C1.C1Preview.Unit(15345, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), ld))
        ' No separator follows this caption row, so it stays joined to the data row below.
        strPrintMoji = "|||0.8m3<50,000m3<1.4m3||||||||||"
        ' The caption row shares the subT2 layout. Its text sits in the 積算条件 column and every
        ' quantity cell is empty.
        pt2.Children.Add(GetRenderTable(subT2, strPrintMoji, aFont, 0))
        pTopMargin += wHeight

        '山積平均 施工期間（掘削費及び処分地搬入）
        For j = 0 To 3
            ' Soil quantities for the ＢＨ山積 土砂片切 row come from dat_DosekiCyosyo, with codes '30'
            ' and '48' summed together from sglDoryo. Unlike the dat_Risseki loops, this loop
            ' leaves tRisseki alone; the value is added only after the division by the change rate
            ' in the print loop.
            strSQL = "SELECT dat_DosekiCyosyo.* " & _
                     "From dat_DosekiCyosyo " & _
                     "WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & planMode & ")" & _
                     " AND ((dat_DosekiCyosyo.strCyoshoBunrui) IN ('30','48')) " & _
                     "AND ((dat_DosekiCyosyo.bytDoshituID)=" & intDoshituID(j) & "));"
            Wrec = OpenRecordset(strSQL, dbCn)
            dblSum(j) = 0
            For Each dR As DataRow In Wrec.Rows
                If dR("sglDoryo") <> 0 Then
                    dblSum(j) = Format(dblSum(j) + dR("sglDoryo"), "0.0")
                End If
            Next dR
            Wrec = Nothing
        Next
        ' 〃 is the ditto mark, repeating the value of the same column in the row above.
        strPrintMoji = "〃|土砂片切|〃|ＢＨ山積0.8～1.4m3積|〃| SQ001|"
        '２－１山積平均の施工期間掘削数量
        '２－２（横断流用量）
        For j = 0 To 3
            If dblSum(j) <> 0 Then
                ' Dividing by the change rate C converts the quantity before it is shown and
                ' totalled. For example, 120.0 with a rate of 0.9 prints 133.3. The division runs
                ' only when the sum is non-zero, so empty columns are never divided. The rate must
                ' be non-zero for any column that has quantities.
                dblSum(j) = Format(dblSum(j) / dblHenka(j), "0.0")
                '再算出 数量確定●●●　実数にて計算
                tRisseki(j) = Format(tRisseki(j) + dblSum(j), "0.0")
                strPrintMoji = strPrintMoji & Format(dblSum(j), "#0.0") & " |"
            Else
                strPrintMoji = strPrintMoji & "|"
            End If
        Next j
        strPrintMoji = strPrintMoji & "－   " & "|－   " & "|－   |"
        pt2.Children.Add(GetRenderTable(subT2, strPrintMoji, aFont, 0))
        ' The separator after this row starts at 2604 twips (744 + 1860). That leaves the 変化率 and
        ' 工種名 columns unruled between this row and the next.
        pTopMargin += wHeight
        ' 横線
        pt2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(2604, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), _
                New C1.C1Preview.Unit(15345, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), ld))

        For j = 0 To 3

            ' dblSum is reset before the ID check, so a column that skips its query prints an
            ' empty cell instead of an earlier row's value.
            dblSum(j) = 0
            ' Column ID 0 means no soil type, so the query is skipped and the cell stays blank.
            If intDoshituID(j) <> 0 Then
                ' A True flag reads sglDoryo from dat_DosekiCyosyo with code '49', and only values
                ' read this way are later divided by the change rate. A False flag reads
                ' dat_Risseki with code '11', and that value is used as read.
                If blnMoridoJyoken(j) = True Then
                    strSQL = "SELECT dat_DosekiCyosyo.* " & _
                             "From dat_DosekiCyosyo " & _
                             "WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & planMode & ")" & _
                             " AND ((dat_DosekiCyosyo.strCyoshoBunrui)='49') " & _
                             "AND ((dat_DosekiCyosyo.bytDoshituID)=" & intDoshituID(j) & "));"
                Else
                    ' Aliasing sngRisseki as sglDoryo lets the same reading loop serve both
                    ' sources.
                    strSQL = "SELECT dat_Risseki.sngRisseki as sglDoryo FROM dat_Risseki" & _
                             " WHERE (((dat_Risseki.bytSekkeijyotai)=" & planMode & ")" & _
                             " AND((dat_Risseki.strCyoshoBunrui)='11')" & _
                             " AND ((dat_Risseki.bytDoshituID)=" & intDoshituID(j) & "));"
                End If
                Wrec = OpenRecordset(strSQL, dbCn)
                For Each dR As DataRow In Wrec.Rows
                    If dR("sglDoryo") <> 0 Then
                        dblSum(j) = Format(dblSum(j) + dR("sglDoryo"), "0.0")
                    End If
                Next dR
                Wrec = Nothing
            End If
        Next
        ' The empty 変化率 and 工種名 cells continue the 土砂片切 group above.
        strPrintMoji = "||〃|ＢＨ山積0.8～1.4m3積|〃| SQ001|"
        For j = 0 To 3
            If dblSum(j) <> 0 Then
                ' 再計算
                If blnMoridoJyoken(j) = True Then
                    ' The division applies only to columns read from dat_DosekiCyosyo. Example: a
                    ' sum of 90.0 with rate 0.9 prints 100.0 when blnMoridoJyoken is True, while a
                    ' dat_Risseki sum of 90.0 prints 90.0 unchanged.
                    dblSum(j) = Format(dblSum(j) / dblHenka(j), "0.0")
                End If
                ' Both sources are added to tRisseki here, after any division, so the total row
                ' sees the printed value.
                tRisseki(j) = Format(tRisseki(j) + dblSum(j), "0.0")
                strPrintMoji = strPrintMoji & Format(dblSum(j), "#0.0") & " |"
            Else
                strPrintMoji = strPrintMoji & "|"
            End If
        Next j
        strPrintMoji = strPrintMoji & "－   " & "|－   " & "|－   |"

        pt2.Children.Add(GetRenderTable(subT2, strPrintMoji, aFont, 0))
        pTopMargin += wHeight
        ' 横線
        pt2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(0, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), _
                New C1.C1Preview.Unit(15345, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), ld))

        ' Caption row only; it stays joined to the row below without a separator.
        strPrintMoji = "|||この工事のみの数量||||||||||"
        pt2.Children.Add(GetRenderTable(subT2, strPrintMoji, aFont, 0))
        pTopMargin += wHeight


        For j = 0 To 3

            dblSum(j) = 0

            If intDoshituID(j) <> 0 Then
                ' The choice is the same as in the row above, with code '47' for dat_DosekiCyosyo
                ' and '9' for dat_Risseki.
                If blnMoridoJyoken(j) = True Then
                    strSQL = "SELECT dat_DosekiCyosyo.* " & _
                             "From dat_DosekiCyosyo " & _
                             "WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & planMode & ")" & _
                             " AND ((dat_DosekiCyosyo.strCyoshoBunrui)='47') " & _
                             "AND ((dat_DosekiCyosyo.bytDoshituID)=" & intDoshituID(j) & "));"
                Else
                    strSQL = "SELECT dat_Risseki.sngRisseki as sglDoryo FROM dat_Risseki" & _
                             " WHERE (((dat_Risseki.bytSekkeijyotai)=" & planMode & ")" & _
                             " AND((dat_Risseki.strCyoshoBunrui)='9')" & _
                             " AND ((dat_Risseki.bytDoshituID)=" & intDoshituID(j) & "));"
                End If
                Wrec = OpenRecordset(strSQL, dbCn)
                For Each dR As DataRow In Wrec.Rows
                    If dR("sglDoryo") <> 0 Then
                        dblSum(j) = Format(dblSum(j) + dR("sglDoryo"), "0.0")
                    End If
                Next dR
                Wrec = Nothing
            End If
        Next
        strPrintMoji = "〃|ＢＨ掘削積込|〃|ＢＨ山積0.8～1.4m3積|〃| SQZ007|"

        For j = 0 To 3
            If dblSum(j) <> 0 Then
                ' 再計算
                If blnMoridoJyoken(j) = True Then
                    ' As in the row above, only dat_DosekiCyosyo values are divided by the change
                    ' rate.
                    dblSum(j) = Format(dblSum(j) / dblHenka(j), "0.0")
                End If
                tRisseki(j) = Format(tRisseki(j) + dblSum(j), "0.0")
                strPrintMoji = strPrintMoji & Format(dblSum(j), "#0.0") & " |"
            Else
                strPrintMoji = strPrintMoji & "|"
            End If
        Next j
        strPrintMoji = strPrintMoji & "－   " & "|－   " & "|－   |"

        pt2.Children.Add(GetRenderTable(subT2, strPrintMoji, aFont, 0))
        pTopMargin += wHeight
        ' 横線
        pt2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(2604, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), _
                New C1.C1Preview.Unit(15345, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), ld))
        'ルース
        For j = 0 To 6
            ' The loose-volume row queries all seven columns with intKosyuID = 30 and adds each
            ' record to tRisseki. Both the soil totals and the rock totals therefore include it.
            strSQL = "SELECT dat_Risseki.* FROM dat_Risseki WHERE (((dat_Risseki.bytSekkeijyotai)=" & _
                              planMode & ") AND((dat_Risseki.intKosyuID)=30)" & _
                              " AND ((dat_Risseki.bytDoshituID)=" & intDoshituID(j) & "));"
            Wrec = OpenRecordset(strSQL, dbCn)
            dblSum(j) = 0
            For Each dR As DataRow In Wrec.Rows
                If dR("sngrisseki") <> 0 Then
                    dblSum(j) = Format(dblSum(j) + dR("sngrisseki"), "0.0")
                    tRisseki(j) = Format(tRisseki(j) + dR("sngrisseki"), "0.0")
                End If
            Next dR
            Wrec = Nothing
        Next
        ' This row has no dash cells: seven values follow the six label cells.
        strPrintMoji = "||ﾙｰｽﾞ|（切土発生土量）|〃||"
        For j = 0 To 3
            If dblSum(j) <> 0 Then
                strPrintMoji = strPrintMoji & Format(dblSum(j), "#0.0") & " |"
            Else
                strPrintMoji = strPrintMoji & "|"
            End If
        Next j
        '#4115 表示数増える(項)
        For j = 4 To 6
            If dblSum(j) <> 0 Then
                strPrintMoji = strPrintMoji & Format(dblSum(j), "#0.0") & " |"
            Else
                strPrintMoji = strPrintMoji & "|"
            End If
        Next j
        pt2.Children.Add(GetRenderTable(subT2, strPrintMoji, aFont, 0))
        pTopMargin += wHeight
        ' 横線
        pt2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(0, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), _
                New C1.C1Preview.Unit(15345, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), ld))

        '３小規模土工
        For j = 0 To 3
            ' The two 小規模土工 rows, intKosyuID 218 and 219, follow the plain dat_Risseki pattern for
            ' the soil columns only, adding each record to tRisseki.
            strSQL = "SELECT dat_Risseki.* FROM dat_Risseki WHERE (((dat_Risseki.bytSekkeijyotai)=" & _
                              planMode & ") AND((dat_Risseki.intKosyuID)=218)" & _
                              " AND ((dat_Risseki.bytDoshituID)=" & intDoshituID(j) & "));"
            Wrec = OpenRecordset(strSQL, dbCn)
            dblSum(j) = 0
            For Each dR As DataRow In Wrec.Rows
                If dR("sngrisseki") <> 0 Then
                    dblSum(j) = Format(dblSum(j) + dR("sngrisseki"), "0.0")
                    tRisseki(j) = Format(tRisseki(j) + dR("sngrisseki"), "0.0")
                End If
            Next dR
            Wrec = Nothing
        Next

        strPrintMoji = "||地山|小規模土工 BH山積0.13m3積|〃| SQ001|"
        For j = 0 To 3
            If dblSum(j) <> 0 Then
                strPrintMoji = strPrintMoji & Format(dblSum(j), "#0.0") & " |"
            Else
                strPrintMoji = strPrintMoji & "|"
            End If
        Next j
        strPrintMoji = strPrintMoji & "－   " & "|－   " & "|－   |"

        pt2.Children.Add(GetRenderTable(subT2, strPrintMoji, aFont, 0))
        pTopMargin += wHeight
        ' 横線
        pt2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(2604, C1.C1Preview.UnitTypeEnum.Twip), _
            New C1.C1Preview.Unit(pTopMargin & "pt"), _
            New C1.C1Preview.Unit(15345, C1.C1Preview.UnitTypeEnum.Twip), _
            New C1.C1Preview.Unit(pTopMargin & "pt"), ld))

        For j = 0 To 3
            strSQL = "SELECT dat_Risseki.* FROM dat_Risseki WHERE (((dat_Risseki.bytSekkeijyotai)=" & _
                              planMode & ") AND((dat_Risseki.intKosyuID)=219)" & _
                              " AND ((dat_Risseki.bytDoshituID)=" & intDoshituID(j) & "));"
            Wrec = OpenRecordset(strSQL, dbCn)
            dblSum(j) = 0
            For Each dR As DataRow In Wrec.Rows
                If dR("sngrisseki") <> 0 Then
                    dblSum(j) = Format(dblSum(j) + dR("sngrisseki"), "0.0")
                    tRisseki(j) = Format(tRisseki(j) + dR("sngrisseki"), "0.0")
                End If
            Next dR
            Wrec = Nothing
        Next
        strPrintMoji = "〃|土砂掘削|〃|小規模土工 BH山積0.28m3積|〃| SQ001|"
        For j = 0 To 3
            If dblSum(j) <> 0 Then
                strPrintMoji = strPrintMoji & Format(dblSum(j), "#0.0") & " |"
            Else
                strPrintMoji = strPrintMoji & "|"
            End If
        Next j
        strPrintMoji = strPrintMoji & "－   " & "|－   " & "|－   |"

        pt2.Children.Add(GetRenderTable(subT2, strPrintMoji, aFont, 0))
        pTopMargin += wHeight
        ' 横線
        pt2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(0, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), _
                New C1.C1Preview.Unit(15345, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), ld))
        ' Caption row only; the quantities for it follow in the next row.
        strPrintMoji = "|ＢＤ地山掘削押土||切土後に直接横断流用||||||||||"

        pt2.Children.Add(GetRenderTable(subT2, strPrintMoji, aFont, 0))
        pTopMargin += wHeight

        For j = 0 To 3
            ' The 横断流用 quantity comes from dat_DosekiCyosyo code '27'. As with the 土砂片切 row,
            ' tRisseki is updated only after the division in the print loop, so the saved total
            ' holds the converted value.
            strSQL = "SELECT dat_DosekiCyosyo.* " & _
                     "From dat_DosekiCyosyo " & _
                     "WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & planMode & ")" & _
                     " AND ((dat_DosekiCyosyo.strCyoshoBunrui)='27') " & _
                     "AND ((dat_DosekiCyosyo.bytDoshituID)=" & intDoshituID(j) & "));"
            ' Here dblSum is reset before the query is opened, the reverse of most loops, with the
            ' same result.
            dblSum(j) = 0
            Wrec = OpenRecordset(strSQL, dbCn)
            For Each dR As DataRow In Wrec.Rows
                If dR("sglDoryo") <> 0 Then
                    dblSum(j) = Format(dblSum(j) + dR("sglDoryo"), "0.0")
                End If
            Next dR
            Wrec = Nothing
        Next
        '４横断流用分
        For j = 4 To 6
            ' The rock sums are zeroed even though this row prints dashes for them. tRisseki is
            ' not touched, so the rock totals are unaffected.
            dblSum(j) = 0
        Next

        ' This writes to the database while the report is built. Calculation-condition rows for
        ' this plan mode whose intBDave is still 0 get 20. Rows holding any other value are left
        ' alone, so repeated runs change nothing further.
        strSQL = "update dat_KeisanJyoken set intBDave = 20 " & _
                 "WHERE (dat_KeisanJyoken.bytSekkeijyotai=" & _
                 planMode & ") and intBDave=0"

        ' The update runs on the report's connection between reading and printing the 横断流用分 row.
        ' It uses none of the values computed in this function.
        Using xCm = New OleDbCommand(strSQL, dbCn)
            xCm.ExecuteNonQuery()
        End Using

        strPrintMoji = "〃|横断流用分|〃||〃| SQ001|"
        ' ３－１． 施工期間（掘削及び処分地搬入）
        '   　     掘削数量
        For j = 0 To 3
            If dblSum(j) <> 0 Then
                ' Example: a sum of 45.0 with rate 0.9 gives 50.0, which is both printed and added
                ' to tRisseki.
                dblSum(j) = Format(dblSum(j) / dblHenka(j), "0.0")
                '再算出数量確定
                tRisseki(j) = Format(tRisseki(j) + dblSum(j), "0.0")
                strPrintMoji = strPrintMoji & Format(dblSum(j), "#0.0") & " |"
            Else
                strPrintMoji = strPrintMoji & "|"
            End If
        Next j
        ' Rock columns always print a dash in this row, whatever dblSum holds.
        For j = 4 To 6
            strPrintMoji = strPrintMoji & "－   |"

        Next j

        pt2.Children.Add(GetRenderTable(subT2, strPrintMoji, aFont, 0))
        pTopMargin += wHeight
        ' 横線
        pt2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(0, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), _
                New C1.C1Preview.Unit(15345, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), ld))

        strPrintMoji = "|ＢＤ地山掘削押土||切土後に直接縦断流用||||||||||"

        pt2.Children.Add(GetRenderTable(subT2, strPrintMoji, aFont, 0))
        pTopMargin += wHeight

        For j = 0 To 3
            ' The 縦断流用 quantity uses code '44' and follows the same path as the 横断流用 row: sum the
            ' records, divide by the rate, then add the result to the total.
            strSQL = "SELECT dat_DosekiCyosyo.* " & _
                     "From dat_DosekiCyosyo " & _
                     "WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & planMode & ")" & _
                     " AND ((dat_DosekiCyosyo.strCyoshoBunrui)='44') " & _
                     "AND ((dat_DosekiCyosyo.bytDoshituID)=" & intDoshituID(j) & "));"
            dblSum(j) = 0
            Wrec = OpenRecordset(strSQL, dbCn)
            For Each dR As DataRow In Wrec.Rows
                If dR("sglDoryo") <> 0 Then
                    dblSum(j) = Format(dblSum(j) + dR("sglDoryo"), "0.0")
                End If
            Next dR
            Wrec = Nothing
        Next
        '４縦断流用分
        For j = 4 To 6
            ' As in the 横断流用 row, the rock sums are zeroed and the rock cells print dashes.
            dblSum(j) = 0
        Next

        strPrintMoji = "〃|縦断流用分|〃||〃| SQ001|"
        ' ３－２． 施工期間（掘削及び処分地搬入）
        '   　     掘削数量
        For j = 0 To 3
            If dblSum(j) <> 0 Then
                dblSum(j) = Format(dblSum(j) / dblHenka(j), "0.0")
                '再算出数量確定
                tRisseki(j) = Format(tRisseki(j) + dblSum(j), "0.0")
                strPrintMoji = strPrintMoji & Format(dblSum(j), "#0.0") & " |"
            Else
                strPrintMoji = strPrintMoji & "|"
            End If
        Next j
        For j = 4 To 6
            ' This adds one dash cell per rock column, three in all.
            strPrintMoji = strPrintMoji & "－   |"

        Next j

        pt2.Children.Add(GetRenderTable(subT2, strPrintMoji, aFont, 0))
        pTopMargin += wHeight
        ' 横線
        pt2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(0, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), _
                New C1.C1Preview.Unit(15345, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), ld))
        'ＢＨ掘削押土後 ２車線未満 岩片切 掘削
        For j = 4 To 6
            ' From here to the end of the 切土 section, each rock row reads dat_Risseki for columns
            ' 4-6 only, one intKosyuID per row (3, 4, 7, 8, 9 and 283). Each record is added to
            ' tRisseki as it is read.
            strSQL = "SELECT dat_Risseki.* FROM dat_Risseki WHERE (((dat_Risseki.bytSekkeijyotai)=" & _
                              planMode & ") AND((dat_Risseki.intKosyuID)=3)" & _
                              " AND ((dat_Risseki.bytDoshituID)=" & intDoshituID(j) & "));"
            Wrec = OpenRecordset(strSQL, dbCn)
            dblSum(j) = 0
            For Each dR As DataRow In Wrec.Rows
                If dR("sngrisseki") <> 0 Then
                    dblSum(j) = Format(dblSum(j) + dR("sngrisseki"), "0.0")
                    tRisseki(j) = Format(tRisseki(j) + dR("sngrisseki"), "0.0")
                End If
            Next dR
            Wrec = Nothing
        Next
        ' Like the 岩掘削制約有り row, rock rows print the four soil dashes first.
        strPrintMoji = "||〃|火薬併用機械掘削|〃| SQ001|" _
                     & "－   " & "|－   " & "|－   " & "|－   |"
        ' An empty result prints a dash in the first two rock columns and a blank in the third.
        For j = 4 To 6
            If dblSum(j) <> 0 Then
                strPrintMoji = strPrintMoji & Format(dblSum(j), "#0.0") & " |"
            ElseIf j >= 4 And j <= 5 Then
                strPrintMoji = strPrintMoji & "－   |"
            Else
                strPrintMoji = strPrintMoji & "|"
            End If

        Next j
        pt2.Children.Add(GetRenderTable(subT2, strPrintMoji, aFont, 0))
        pTopMargin += wHeight
        ' 横線
        pt2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(2604, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), _
                New C1.C1Preview.Unit(15345, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), ld))
        For j = 4 To 6
            strSQL = "SELECT dat_Risseki.* FROM dat_Risseki WHERE (((dat_Risseki.bytSekkeijyotai)=" & _
                              planMode & ") AND((dat_Risseki.intKosyuID)=4)" & _
                              " AND ((dat_Risseki.bytDoshituID)=" & intDoshituID(j) & "));"
            Wrec = OpenRecordset(strSQL, dbCn)
            dblSum(j) = 0
            For Each dR As DataRow In Wrec.Rows
                If dR("sngrisseki") <> 0 Then
                    dblSum(j) = Format(dblSum(j) + dR("sngrisseki"), "0.0")
                    tRisseki(j) = Format(tRisseki(j) + dR("sngrisseki"), "0.0")
                End If
            Next dR
            Wrec = Nothing
        Next
        ' In this row all three rock columns print an empty cell when their sum is zero.
        strPrintMoji = "〃|岩・片切|〃|人力併用機械掘削|〃| SQ001|" _
                     & "－   " & "|－   " & "|－   " & "|－   |"
        For j = 4 To 6
            If dblSum(j) <> 0 Then
                strPrintMoji = strPrintMoji & Format(dblSum(j), "#0.0") & " |"
            Else
                strPrintMoji = strPrintMoji & "|"
            End If

        Next j
        pt2.Children.Add(GetRenderTable(subT2, strPrintMoji, aFont, 0))
        pTopMargin += wHeight
        ' 横線
        pt2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(0, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), _
                New C1.C1Preview.Unit(15345, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), ld))
        For j = 4 To 6
            strSQL = "SELECT dat_Risseki.* FROM dat_Risseki WHERE (((dat_Risseki.bytSekkeijyotai)=" & _
                              planMode & ") AND((dat_Risseki.intKosyuID)=7)" & _
                              " AND ((dat_Risseki.bytDoshituID)=" & intDoshituID(j) & "));"
            Wrec = OpenRecordset(strSQL, dbCn)
            dblSum(j) = 0
            For Each dR As DataRow In Wrec.Rows
                If dR("sngrisseki") <> 0 Then
                    dblSum(j) = Format(dblSum(j) + dR("sngrisseki"), "0.0")
                    tRisseki(j) = Format(tRisseki(j) + dR("sngrisseki"), "0.0")
                End If
            Next dR
            Wrec = Nothing
        Next
        strPrintMoji = "||〃|リッパドーザ掘削|〃| SQ001|" _
                     & "－   " & "|－   " & "|－   " & "|－   |"
        ' Here only the third rock column prints a dash when empty; the first two stay blank.
        For j = 4 To 6
            If dblSum(j) <> 0 Then
                strPrintMoji = strPrintMoji & Format(dblSum(j), "#0.0") & " |"
            ElseIf j = 6 Then
                strPrintMoji = strPrintMoji & "－   |"
            Else
                strPrintMoji = strPrintMoji & "|"
            End If

        Next j
        pt2.Children.Add(GetRenderTable(subT2, strPrintMoji, aFont, 0))
        pTopMargin += wHeight
        ' 横線
        pt2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(2604, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), _
                New C1.C1Preview.Unit(15345, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), ld))
        For j = 4 To 6
            strSQL = "SELECT dat_Risseki.* FROM dat_Risseki WHERE (((dat_Risseki.bytSekkeijyotai)=" & _
                              planMode & ") AND((dat_Risseki.intKosyuID)=8)" & _
                              " AND ((dat_Risseki.bytDoshituID)=" & intDoshituID(j) & "));"
            Wrec = OpenRecordset(strSQL, dbCn)
            dblSum(j) = 0
            For Each dR As DataRow In Wrec.Rows
                If dR("sngrisseki") <> 0 Then
                    dblSum(j) = Format(dblSum(j) + dR("sngrisseki"), "0.0")
                    tRisseki(j) = Format(tRisseki(j) + dR("sngrisseki"), "0.0")
                End If
            Next dR
            Wrec = Nothing
        Next
        strPrintMoji = "〃|岩・オープン|〃|火薬併用リッパ掘削|〃| SQ001|" _
                     & "－   " & "|－   " & "|－   " & "|－   |"
        ' As in the explosive-assisted row, an empty result prints a dash in the first two rock
        ' columns and a blank in the third.
        For j = 4 To 6
            If dblSum(j) <> 0 Then
                strPrintMoji = strPrintMoji & Format(dblSum(j), "#0.0") & " |"
            ElseIf j >= 4 And j <= 5 Then
                strPrintMoji = strPrintMoji & "－   |"
            Else
                strPrintMoji = strPrintMoji & "|"
            End If

        Next j
        pt2.Children.Add(GetRenderTable(subT2, strPrintMoji, aFont, 0))
        pTopMargin += wHeight
        ' 横線
        pt2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(2604, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), _
                New C1.C1Preview.Unit(15345, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), ld))
        For j = 4 To 6
            strSQL = "SELECT dat_Risseki.* FROM dat_Risseki WHERE (((dat_Risseki.bytSekkeijyotai)=" & _
                              planMode & ") AND((dat_Risseki.intKosyuID)=9)" & _
                              " AND ((dat_Risseki.bytDoshituID)=" & intDoshituID(j) & "));"
            Wrec = OpenRecordset(strSQL, dbCn)
            dblSum(j) = 0
            For Each dR As DataRow In Wrec.Rows
                If dR("sngrisseki") <> 0 Then
                    dblSum(j) = Format(dblSum(j) + dR("sngrisseki"), "0.0")
                    tRisseki(j) = Format(tRisseki(j) + dR("sngrisseki"), "0.0")
                End If
            Next dR
            Wrec = Nothing
        Next
        strPrintMoji = "||〃|大型ブレーカ掘削障害有り|〃| SQ001|" _
                     & "－   " & "|－   " & "|－   " & "|－   |"
        For j = 4 To 6
            If dblSum(j) <> 0 Then
                strPrintMoji = strPrintMoji & Format(dblSum(j), "#0.0") & " |"
            Else
                strPrintMoji = strPrintMoji & "|"
            End If

        Next j
        pt2.Children.Add(GetRenderTable(subT2, strPrintMoji, aFont, 0))
        pTopMargin += wHeight
        ' 横線
        pt2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(2604, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), _
                New C1.C1Preview.Unit(15345, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), ld))

        For j = 4 To 6
            dblSum(j) = 0
            strSQL = "SELECT dat_Risseki.* FROM dat_Risseki WHERE (((dat_Risseki.bytSekkeijyotai)=" & _
                              planMode & ") AND((dat_Risseki.intKosyuID)=283)" & _
                              " AND ((dat_Risseki.bytDoshituID)=" & intDoshituID(j) & "));"
            Wrec = OpenRecordset(strSQL, dbCn)
            dblSum(j) = 0
            For Each dR As DataRow In Wrec.Rows
                If dR("sngrisseki") <> 0 Then
                    dblSum(j) = Format(dblSum(j) + dR("sngrisseki"), "0.0")
                    tRisseki(j) = Format(tRisseki(j) + dR("sngrisseki"), "0.0")
                End If
            Next dR
            Wrec = Nothing
        Next
        strPrintMoji = "||〃|大型ブレーカ掘削障害無し|〃| SQ001|" _
                     & "－   " & "|－   " & "|－   " & "|－   |"
        For j = 4 To 6
            If dblSum(j) <> 0 Then
                strPrintMoji = strPrintMoji & Format(dblSum(j), "#0.0") & " |"
            Else
                strPrintMoji = strPrintMoji & "|"
            End If

        Next j
        pt2.Children.Add(GetRenderTable(subT2, strPrintMoji, aFont, 0))
        ' The heavy line that follows closes the 切土 quantity rows before the 床掘 section heading.
        pTopMargin += wHeight
        ' 横線
        pt2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(0, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), _
                New C1.C1Preview.Unit(15345, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), ld1))
        ' The 床掘 heading uses the four-cell subT1_2 layout like the 切土 heading, and its quantity
        ' block is left blank.
        strPrintMoji = " 床　掘||" & " ||"
        pt2.Children.Add(GetRenderTable(subT1_2, strPrintMoji, gFont, 0))
        pTopMargin += wHeight
        ' 横線
        pt2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(0, C1.C1Preview.UnitTypeEnum.Twip), _
        New C1.C1Preview.Unit(pTopMargin & "pt"), _
        New C1.C1Preview.Unit(15345, C1.C1Preview.UnitTypeEnum.Twip), _
        New C1.C1Preview.Unit(pTopMargin & "pt"), ld1))

        ' The 床掘 rows read dat_Risseki for the soil columns only, one intKosyuID per row (10, 12,
        ' 13, 204, 201 and 202). Each record is added to tRisseki, so these quantities count
        ' toward the same totals as the cut rows.
        For j = 0 To 3
            strSQL = "SELECT dat_Risseki.* FROM dat_Risseki WHERE (((dat_Risseki.bytSekkeijyotai)=" & _
                              planMode & ") AND((dat_Risseki.intKosyuID)=10)" & _
                              " AND ((dat_Risseki.bytDoshituID)=" & intDoshituID(j) & "));"
            Wrec = OpenRecordset(strSQL, dbCn)
            dblSum(j) = 0
            For Each dR As DataRow In Wrec.Rows
                If dR("sngrisseki") <> 0 Then
                    dblSum(j) = Format(dblSum(j) + dR("sngrisseki"), "0.0")
                    tRisseki(j) = Format(tRisseki(j) + dR("sngrisseki"), "0.0")
                End If
            Next dR
            Wrec = Nothing
        Next

        ' The 床掘 rows carry the code SQZ012 in the number column.
        strPrintMoji = "f=1|床掘り制約有り|地山||m3| SQZ012|"
        For j = 0 To 3
            If dblSum(j) <> 0 Then
                strPrintMoji = strPrintMoji & Format(dblSum(j), "#0.0") & " |"
            Else
                strPrintMoji = strPrintMoji & "|"
            End If
        Next j
        strPrintMoji = strPrintMoji & "－   " & "|－   " & "|－   |"
        pt2.Children.Add(GetRenderTable(subT2, strPrintMoji, aFont, 0))
        pTopMargin += wHeight
        ' 横線
        pt2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(0, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), _
                New C1.C1Preview.Unit(15345, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), ld))
        For j = 0 To 3
            strSQL = "SELECT dat_Risseki.* FROM dat_Risseki WHERE (((dat_Risseki.bytSekkeijyotai)=" & _
                              planMode & ") AND((dat_Risseki.intKosyuID)=12)" & _
                              " AND ((dat_Risseki.bytDoshituID)=" & intDoshituID(j) & "));"
            Wrec = OpenRecordset(strSQL, dbCn)
            dblSum(j) = 0
            For Each dR As DataRow In Wrec.Rows
                If dR("sngrisseki") <> 0 Then
                    dblSum(j) = Format(dblSum(j) + dR("sngrisseki"), "0.0")
                    tRisseki(j) = Format(tRisseki(j) + dR("sngrisseki"), "0.0")
                End If
            Next dR
            Wrec = Nothing
        Next

        ' The same condition label appears again under 水替床掘, read with intKosyuID 201. Only the
        ' row's place in its 工種名 group tells the two apart on the page.
        strPrintMoji = "||〃|1.0≦Ｗ＜2.0|〃| SQZ012|"
        For j = 0 To 3
            If dblSum(j) <> 0 Then
                strPrintMoji = strPrintMoji & Format(dblSum(j), "#0.0") & " |"
            Else
                strPrintMoji = strPrintMoji & "|"
            End If
        Next j
        strPrintMoji = strPrintMoji & "－   " & "|－   " & "|－   |"
        pt2.Children.Add(GetRenderTable(subT2, strPrintMoji, aFont, 0))
        pTopMargin += wHeight
        ' 横線
        pt2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(2604, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), _
                New C1.C1Preview.Unit(15345, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), ld))

        For j = 0 To 3
            strSQL = "SELECT dat_Risseki.* FROM dat_Risseki WHERE (((dat_Risseki.bytSekkeijyotai)=" & _
                              planMode & ") AND((dat_Risseki.intKosyuID)=13)" & _
                              " AND ((dat_Risseki.bytDoshituID)=" & intDoshituID(j) & "));"
            Wrec = OpenRecordset(strSQL, dbCn)
            dblSum(j) = 0
            For Each dR As DataRow In Wrec.Rows
                If dR("sngrisseki") <> 0 Then
                    dblSum(j) = Format(dblSum(j) + dR("sngrisseki"), "0.0")
                    tRisseki(j) = Format(tRisseki(j) + dR("sngrisseki"), "0.0")
                End If
            Next dR
            Wrec = Nothing
        Next
        strPrintMoji = "〃|床掘り|〃|Ｗ≧2.0|〃| SQZ012|"
        For j = 0 To 3
            If dblSum(j) <> 0 Then
                strPrintMoji = strPrintMoji & Format(dblSum(j), "#0.0") & " |"
            Else
                strPrintMoji = strPrintMoji & "|"
            End If
        Next j
        strPrintMoji = strPrintMoji & "－   " & "|－   " & "|－   |"
        pt2.Children.Add(GetRenderTable(subT2, strPrintMoji, aFont, 0))
        pTopMargin += wHeight
        ' 横線
        pt2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(2604, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), _
                New C1.C1Preview.Unit(15345, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), ld))
        For j = 0 To 3
            strSQL = "SELECT dat_Risseki.* FROM dat_Risseki WHERE (((dat_Risseki.bytSekkeijyotai)=" & _
                              planMode & ") AND((dat_Risseki.intKosyuID)=204)" & _
                              " AND ((dat_Risseki.bytDoshituID)=" & intDoshituID(j) & "));"
            Wrec = OpenRecordset(strSQL, dbCn)
            dblSum(j) = 0
            For Each dR As DataRow In Wrec.Rows
                If dR("sngrisseki") <> 0 Then
                    dblSum(j) = Format(dblSum(j) + dR("sngrisseki"), "0.0")
                    tRisseki(j) = Format(tRisseki(j) + dR("sngrisseki"), "0.0")
                End If
            Next dR
            Wrec = Nothing
        Next
        strPrintMoji = "||〃|小規模土工|〃| SQZ012|"
        For j = 0 To 3
            If dblSum(j) <> 0 Then
                strPrintMoji = strPrintMoji & Format(dblSum(j), "#0.0") & " |"
            Else
                strPrintMoji = strPrintMoji & "|"
            End If
        Next j
        strPrintMoji = strPrintMoji & "－   " & "|－   " & "|－   |"
        pt2.Children.Add(GetRenderTable(subT2, strPrintMoji, aFont, 0))
        pTopMargin += wHeight
        ' 横線
        pt2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(0, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), _
                New C1.C1Preview.Unit(15345, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), ld))
        For j = 0 To 3
            strSQL = "SELECT dat_Risseki.* FROM dat_Risseki WHERE (((dat_Risseki.bytSekkeijyotai)=" & _
                              planMode & ") AND((dat_Risseki.intKosyuID)=201)" & _
                              " AND ((dat_Risseki.bytDoshituID)=" & intDoshituID(j) & "));"
            Wrec = OpenRecordset(strSQL, dbCn)
            dblSum(j) = 0
            For Each dR As DataRow In Wrec.Rows
                If dR("sngrisseki") <> 0 Then
                    dblSum(j) = Format(dblSum(j) + dR("sngrisseki"), "0.0")
                    tRisseki(j) = Format(tRisseki(j) + dR("sngrisseki"), "0.0")
                End If
            Next dR
            Wrec = Nothing
        Next

        strPrintMoji = "||〃|1.0≦Ｗ＜2.0|〃| SQZ012|"
        For j = 0 To 3
            If dblSum(j) <> 0 Then
                strPrintMoji = strPrintMoji & Format(dblSum(j), "#0.0") & " |"
            Else
                strPrintMoji = strPrintMoji & "|"
            End If
        Next j
        strPrintMoji = strPrintMoji & "－   " & "|－   " & "|－   |"
        pt2.Children.Add(GetRenderTable(subT2, strPrintMoji, aFont, 0))
        pTopMargin += wHeight
        ' 横線
        pt2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(2604, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), _
                New C1.C1Preview.Unit(15345, C1.C1Preview.UnitTypeEnum.Twip), _
                New C1.C1Preview.Unit(pTopMargin & "pt"), ld))

        For j = 0 To 3
            strSQL = "SELECT dat_Risseki.* FROM dat_Risseki WHERE (((dat_Risseki.bytSekkeijyotai)=" & _
                              planMode & ") AND((dat_Risseki.intKosyuID)=202)" & _
                              " AND ((dat_Risseki.bytDoshituID)=" & intDoshituID(j) & "));"
            Wrec = OpenRecordset(strSQL, dbCn)
            dblSum(j) = 0
            For Each dR As DataRow In Wrec.Rows
                If dR("sngrisseki") <> 0 Then
                    dblSum(j) = Format(dblSum(j) + dR("sngrisseki"), "0.0")
                    tRisseki(j) = Format(tRisseki(j) + dR("sngrisseki"), "0.0")
                End If
            Next dR
            Wrec = Nothing
        Next
        '水替床掘り Ｗ≧2.0
        strPrintMoji = "〃|水替床掘|〃|Ｗ≧2.0|〃| SQZ012|"

        For j = 0 To 3
            If dblSum(j) <> 0 Then
                strPrintMoji = strPrintMoji & Format(dblSum(j), "#0.0") & " |"
            Else
                strPrintMoji = strPrintMoji & "|"
            End If
        Next j
        strPrintMoji = strPrintMoji & "－   " & "|－   " & "|－   |"
        pt2.Children.Add(GetRenderTable(subT2, strPrintMoji, aFont, 0))
        ' The line that follows is the heavy ld1, which separates the last 床掘 row from the total
        ' row.
        pTopMargin += wHeight
        ' 横線
        pt2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(0, C1.C1Preview.UnitTypeEnum.Twip), _
        New C1.C1Preview.Unit(pTopMargin & "pt"), _
        New C1.C1Preview.Unit(15345, C1.C1Preview.UnitTypeEnum.Twip), _
        New C1.C1Preview.Unit(pTopMargin & "pt"), ld1))

        ' 合  計
        strPrintMoji = " 合  計|m3||"

        '項目(切土・盛土)の切土　||計 終了
        subT2 = "+~" & (5859) & "|^+~" & (744) & "|+~RR" & (930) & "|>+~" & (1116) & "|>+~" & (1116) & "|>+~" & (1116) & "|>+~" & (1116) & "|>+~" & (1116) & "|>+~" & (1116) & "|>+~" & (1116)

        ''061121 切土合計を保存
        strSQL = "Delete dat_KiridoDokouTotal.intPlanMode" & _
            " From dat_KiridoDokouTotal" & _
            " WHERE (((dat_KiridoDokouTotal.intPlanMode)=" & _
            planMode & "));"

        ' The plan mode's saved rows are removed before the inserts, so repeated runs keep one row
        ' per column. The delete and the inserts are separate commands with no transaction. An
        ' exception after this point leaves the old totals gone and only the columns inserted so
        ' far.
        Using xCm = New OleDbCommand(strSQL, dbCn)
            ' Before this delete, the total-row layout switches subT2 to one 5859-twip label cell.
            ' It keeps the unit and number widths and the seven 1116-twip quantity widths, so each
            ' total falls under the same column as its data rows.
            xCm.ExecuteNonQuery()
        End Using
        ' planMode is joined into the SQL text, while the three per-column values are passed as
        ' parameters.
        strSQL = "insert into dat_KiridoDokouTotal(intPlanMode,intDoshituID,sngHenkaC,dblDoryou) values(" & planMode & ",@intDoshituID,@sngHenkaC,@dblDoryou)"
        ' One command serves every insert. Its parameters are added once, and their values are
        ' replaced for each column before it runs.
        Using xCm = New OleDbCommand(strSQL, dbCn)
            ' OLE DB binds these by position, not by name, so the Add order must match the order
            ' of the placeholders in the VALUES list.
            xCm.Parameters.Add("@intDoshituID", OleDbType.Integer)
            xCm.Parameters.Add("@sngHenkaC", OleDbType.Single)
            xCm.Parameters.Add("@dblDoryou", OleDbType.Double)
            ' Only columns with a non-zero total get a row. A soil type whose cut total is zero
            ' has no saved row for this plan mode.
            For j = 0 To 6
                ' tRisseki holds every value added during this report: each dat_Risseki record of
                ' the cut and 床掘 rows plus the converted dat_DosekiCyosyo values. Example: a soil
                ' column with 120.0 from 人力掘削 and 133.3 from 土砂片切 totals 253.3, which is both
                ' printed and saved.
                If tRisseki(j) <> 0 Then
                    strPrintMoji = strPrintMoji & Format(tRisseki(j), "#0.0") & " |"
                    xCm.Parameters("@intDoshituID").Value = intDoshituID(j)
                    ' The change rate C is saved with each total, next to the column's soil ID.
                    xCm.Parameters("@sngHenkaC").Value = Val(dblHenka(j))
                    ' Val reads only a period as the decimal separator. The stored value matches
                    ' the printed total only where Format writes a period.
                    xCm.Parameters("@dblDoryou").Value = Val(Format(tRisseki(j), "0.0"))
                    xCm.ExecuteNonQuery()
                Else
                    ' A zero total prints an empty cell, which keeps seven quantity cells after
                    ' the label, unit and number cells.
                    strPrintMoji = strPrintMoji & "|"
                End If

            Next j

        End Using

        Dim bt As C1.C1Preview.RenderTable
        ' In the total row, the label spans the four label columns (5859), then come the unit and
        ' number cells, then seven totals. Zero totals print blank.
        bt = GetRenderTable(subT2, strPrintMoji, aFont, 0)
        ' The 0.5pt bottom line closes the 切土 table.
        bt.Style.GridLines.Bottom = New C1.C1Preview.LineDef("0.5pt", Color.Black)
        ' Only the label column uses the Gothic font; the totals stay in Mincho like the data
        ' rows.
        bt.Cols(0).Style.Font = gFont
        ' The total row is the last object added to pt2.
        pt2.Children.Add(bt)


        Finally
        ' This is closed before the fill and surplus pages are built; those calls take no
        ' connection from here.
            dbCn.Close()
            dbCn = Nothing
        End Try

        'すべての項目を出力後
        Dim ptb As New C1.C1Preview.RenderArea
        Dim pText As New C1.C1Preview.RenderText

        pText.Text = ""
        ' An empty text with a page break before it starts the fill summary on a new page.
        pText.BreakBefore = C1.C1Preview.BreakEnum.Page

        tmpC1Print.Body.Children.Add(pText)

        '盛土総括表
        tmpC1Print.Body.Children.Add(PrintMoridoSokatu1904())

        Dim pTextc As New C1.C1Preview.RenderText
        pTextc.Text = ""
        ' The surplus-soil summary likewise starts on its own page.
        pTextc.BreakBefore = C1.C1Preview.BreakEnum.Page

        tmpC1Print.Body.Children.Add(pTextc)
        '残土総括表
        tmpC1Print.Body.Children.Add(PrintZandoSokatu1904())

        ' The returned document holds three parts in body order: the cut table, then the objects
        ' from PrintMoridoSokatu1904 and PrintZandoSokatu1904, each after a page break.
        Return tmpC1Print

    End Function

End Module
