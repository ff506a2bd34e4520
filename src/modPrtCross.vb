' Builds the landscape A4 "全体数量計算チェック表" as a C1PrintDocument from the temporary database, filtered
' by the current planMode. dat_Doshitu supplies the caption and the ratio C of each of the seven
' quantity columns, which are kept in X. dat_Tenatu rows with bytlineNo above 12 are looked up by
' key and supply the figures for the fill block (items ①–④) and the cut block (items ⑤–⑨). Each
' block ends by comparing a stored total with a stored calculated value, and prints ＯＫ when their
' absolute difference is under 3. Every row is a one-line table built from a pipe-separated string
' by GetRenderTable. Horizontal rules are placed at a running offset rh, which each block keeps
' separately.
Option Strict Off
Option Explicit On

Imports C1.C1Preview

Partial Module ModPrt

    '------------------------------------------
    '   全体数量計算チェック表
    '------------------------------------------
    Public Function PrintAllSuryoChk() As C1.C1Preview.C1PrintDocument
        ' The document is generated just before it is returned, so callers receive it already laid
        ' out.
        Dim r As New C1.C1Preview.C1PrintDocument
        ' Counts the dat_Doshitu rows for each bytDkbn group (1 and 2). Each count also gives the
        ' next free slot in X for its group.
        Dim fKoushu(2) As Byte
        Dim strKouNameL(2) As String        '工事名（分類名+工種名+機械施工+盛土施工　連結）
        Dim strKouNameC(2) As String        '変化率（Ｃ＝　連結）
        Dim strTitle As String              '表名
        Dim RtDat As OleDb.OleDbConnection
        Dim rs As DataTable
        Dim rc As DataRow
        Dim w1 As String
        Dim w2 As String
        Dim w3 As String
        Dim TitleFt As String
        ' X(1)..X(7) hold the ratio C of each quantity column: slots 1–4 for group 1 and slots 5–7
        ' for group 2, matching sngDoryo11–14 and sngDoryo21–23. Slot 0 is never filled, and any
        ' slot without a dat_Doshitu row stays 0.
        Dim X(7) As Single
        Dim w4 As String, w5 As String, w6 As String, w7 As String, w8 As String, w9 As String
        Dim fDan As Byte
        ' For the item being printed, dblKei totals its f=1 row and dblGokei totals its f=C row.
        Dim dblVal, dblKei As Double
        ' dblSumKei(1..7) holds per-column totals across the items of one block. dblGokeiSek first
        ' holds the block's stored total and later the absolute difference that is judged.
        Dim dblSumKei(7), dblGokei, dblGokeiSek As Double
        ' ld is the thick rule at block borders, ls is the thin rule between items, and ln is the
        ' dotted rule between the f=1 and f=C rows of one item.
        Dim ld As New C1.C1Preview.LineDef(New C1.C1Preview.Unit("1pt"), Color.Black)
        Dim ls As New C1.C1Preview.LineDef(New C1.C1Preview.Unit("0.3pt"), Color.Black)
        Dim ln As New C1.C1Preview.LineDef(New C1.C1Preview.Unit("0.3pt"), Color.Black, Drawing2D.DashStyle.Dot)

        Dim ft2 As Font
        Dim M1 As Integer
        Dim rh As Integer

        strTitle = get_Rname("", "")
        '
        ' 用紙設定
        '
        r.DocumentInfo.Title = "全体数量計算チェック表"      'ドキュメントのタイトルを設定する
        With r.PageLayout
            .PageSettings.PaperKind = Printing.PaperKind.A4          ' 用紙サイズ
            .PageSettings.Landscape = True
            .PageHeader = New C1.C1Preview.RenderText("全体数量計算チェック表")
            .PageHeader.Style.FontName = "ＭＳ ゴシック"
            .PageHeader.Style.FontSize = 18
            .PageHeader.Style.TextAlignHorz = AlignHorzEnum.Left
            .PageSettings.TopMargin = New C1.C1Preview.Unit("2.5cm")       ' 上余白
            ' 850.5 twips is about 1.5 cm, since there are 1440 twips per inch and 2.54 cm per
            ' inch.
            .PageSettings.LeftMargin = New C1.C1Preview.Unit(850.5, UnitTypeEnum.Twip)  ' 左余白
            .PageSettings.RightMargin = 0       ' 右余白
            .PageSettings.BottomMargin = 0     ' 下余白
        End With

        ft2 = New System.Drawing.Font("ＭＳ 明朝", 10, GraphicsUnit.Point)
        ' M1 is added to rh once per printed row, and rh is later passed as millimetres when
        ' placing rules, so each row is assumed to be M1 mm tall.
        M1 = TextHeight(ft2)

        ' The trailing pipe leaves the third caption cell (the narrow f column) empty before the
        ' soil-type names are appended.
        TitleFt = "分 類|工　　種|"

        ' RtDat stays open for the whole method and is closed only after the document is
        ' generated.
        RtDat = OpenDatabase("Tmp.ewj", GPath)          '一時ファイルDBオープン
        'strKouNameL, strKouNameC添字　１：機械施工　２：盛土
        'fKoushu添字　１：機械施工　２：盛土

        For i As Integer = 1 To 2
            strKouNameL(i) = ""
            strKouNameC(i) = ""
        Next

        ' Ordering by group and then by bytDoshituJyun means each group's captions and ratios fill
        ' from left to right in that order.
        rs = OpenRecordset("SELECT dat_Doshitu.bytDkbn, dat_Doshitu.bytDoshituJyun, dat_Doshitu.strDoshituNameS, dat_Doshitu.strHenkaC" & _
                " From dat_Doshitu" & _
                " Where (((dat_Doshitu.bytSekkeijyotai) = " & CStr(planMode) & "))" & _
                " ORDER BY dat_Doshitu.bytDkbn, dat_Doshitu.bytDoshituJyun;", RtDat)

        For Each rc In rs.Rows
            ' bytDkbn is used directly as the array index, so only values 0 to 2 fit fKoushu and
            ' the caption arrays.
            fKoushu(rc("bytDkbn")) += 1
            strKouNameL(rc("bytDkbn")) = strKouNameL(rc("bytDkbn")) & "|" & rc("strDoshituNameS")
            strKouNameC(rc("bytDkbn")) = strKouNameC(rc("bytDkbn")) & "|Ｃ＝" & rc("strHenkaC")
            ' Example: group-1 ratios 0.9 and 1.1 and one group-2 ratio 1.2 give X(1)=0.9,
            ' X(2)=1.1 and X(5)=1.2, while X(3), X(4), X(6) and X(7) stay 0.
            If rc("bytDkbn") = 1 Then
                X(fKoushu(1)) = Val(rc("strHenkaC"))
            Else
                X(4 + fKoushu(2)) = Val(rc("strHenkaC"))
            End If
        Next
        rs.Dispose()

        ' Column order matters: rc(fDan) for fDan 1..7 reads positions 1..7, which are
        ' sngDoryo11..sngDoryo23. Position 0 is bytlineNo, and sngSumDoryo is always read by name.
        rs = OpenRecordset("SELECT dat_Tenatu.bytlineNo, dat_Tenatu.sngDoryo11, dat_Tenatu.sngDoryo12, dat_Tenatu.sngDoryo13, dat_Tenatu.sngDoryo14, dat_Tenatu.sngDoryo21, dat_Tenatu.sngDoryo22, dat_Tenatu.sngDoryo23, dat_Tenatu.sngSumDoryo" & _
                " From dat_Tenatu" & _
                " Where (((dat_Tenatu.bytlineNo) > 12) And ((dat_Tenatu.bytSekkeijyotai) = " & CStr(planMode) & "))" & _
                " ORDER BY dat_Tenatu.bytlineNo;", RtDat)

        ' Rows.Find needs a primary key, and DataRowCollection.Find throws when none is set. The
        ' key makes lookups such as Find(90) work.
        rs.PrimaryKey = New DataColumn() {rs.Columns("bytlineNo")}       '主キーを設定すると検索時に高速

        ' Pads group 1 to four caption cells so that group 2 always starts in the fifth quantity
        ' column. With fKoushu(1)=2, for example, two empty cells are added; with 4, the loop body
        ' does not run.
        For i As Integer = fKoushu(1) + 1 To 4               'tegata購入時、深い掘削（3列目ー欠番）対応
            strKouNameL(1) = strKouNameL(1) + "|"
            strKouNameC(1) = strKouNameC(1) + "|"
        Next i
        ' Pads group 2 to three cells in the same way, which always gives seven quantity columns
        ' in total.
        For i As Integer = fKoushu(2) + 1 To 3              'tegata購入時、深い掘削（3列目ー欠番）対応
            strKouNameL(2) = strKouNameL(2) + "|"
            strKouNameC(2) = strKouNameC(2) + "|"
        Next i
        ' Gives 13 caption cells: 分類, 工種, the empty f cell, seven soil columns, 不足土量, 合計 and 判定.
        TitleFt = TitleFt & strKouNameL(1) & strKouNameL(2) & "|不足土量|合　計(m3)|判　定"

        ' The ratio row puts 補正 in the f column and "Ｃ＝value" under each soil column. The padded
        ' columns have empty cells.
        w9 = "||補正" & strKouNameC(1) & strKouNameC(2)
        '
        ' ヘッダー初期化
        '
        w8 = "^+" & CStr(880) & _
            "|^+" & CStr(1980) & _
            "|^+" & CStr(660) & _
            "|^+" & CStr(1100) & _
            "|^+" & CStr(1100) & _
            "|^+" & CStr(1100) & _
            "|^+" & CStr(1100) & _
            "|^+" & CStr(1100) & _
            "|^+" & CStr(1100) & _
            "|^+" & CStr(1100) & _
            "|^+" & CStr(1100) & _
            "|^+" & CStr(1320) & _
            "|^+" & CStr(1320)
        '
        ' データライン初期化
        '
        w3 = "^+" & CStr(880) & _
            "|<+" & CStr(1980) & _
            "|^+" & CStr(660) & _
            "|>+" & CStr(1100) & _
            "|>+" & CStr(1100) & _
            "|>+" & CStr(1100) & _
            "|>+" & CStr(1100) & _
            "|>+" & CStr(1100) & _
            "|>+" & CStr(1100) & _
            "|>+" & CStr(1100) & _
            "|>+" & CStr(1100) & _
            "|>+" & CStr(1320) & _
            "|<+" & CStr(1320)
        '
        ' データライン初期化２
        '
        w4 = "^+" & CStr(880) & _
             "|<+" & CStr(1980) & _
             "|<+" & CStr(10780) & _
             "|<+" & CStr(1320)
        '
        ' データライン初期化３
        '
        w5 = "^+" & CStr(880) & _
             "|<+" & CStr(14080)
        '
        ' データライン初期化４
        '
        w6 = "^+" & CStr(880) & _
             "|<+" & CStr(1980) & _
             "|>+" & CStr(10780) & _
             "|<+" & CStr(1320)
        '
        ' データライン初期化５
        '
        w7 = "^+" & CStr(880) & _
              "|>+" & CStr(1980) & _
              "|^+" & CStr(660) & _
              "|>+" & CStr(1100) & _
              "|>+" & CStr(1100) & _
              "|>+" & CStr(1100) & _
              "|>+" & CStr(1100) & _
              "|>+" & CStr(1100) & _
              "|>+" & CStr(1100) & _
              "|>+" & CStr(1100) & _
              "|>+" & CStr(1100) & _
              "|>+" & CStr(1320) & _
              "|<+" & CStr(1320)

        ' Each layout string above spans 14960 twips. The 13-column ones are
        ' 880+1980+660+8×1100+2×1320; w4 and w6 are 880+1980+10780+1320, where 10780 merges
        ' columns 3–12; w5 is 880+14080. That is why full-width rules end at 14960. DoEvents lets
        ' the UI handle pending messages between sections.
        Application.DoEvents()

        r.Body.Children.Add(New C1.C1Preview.RenderText(strTitle, ft2))

        ' ra holds the whole fill block, so every rule offset rh in it is measured from the top of
        ' ra.
        Dim ra As New C1.C1Preview.RenderArea
        r.Body.Children.Add(ra)
        ' The header row gets a thick top border that closes the table frame.
        Dim rt As C1.C1Preview.RenderTable = GetRenderTable(w8, TitleFt, ft2, 0)
        rt.Style.GridLines.Top = ld
        ra.Children.Add(rt)

        rh = rh + M1

        ' The thick rule runs across the full width, at the bottom of the header row.
        ra.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(0, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        New C1.C1Preview.Unit(14960, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        ld))
        Application.DoEvents()

        ' Base-ratio row: 地山 goes in the f column and a ratio of 1 goes under all seven soil
        ' columns.
        w1 = "|変化率|地山|1|1|1|1|1|1|1|"
        ra.Children.Add(GetRenderTable(w7, w1, ft2, 0))
        rh = rh + M1
        ' The dotted rule runs from 2860 (=880+1980) to 13640 (=14960−1320). It spans the f column
        ' through 合計, and leaves the category, item and 判定 columns unbroken.
        ra.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(2860, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        New C1.C1Preview.Unit(13640, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        ln))

        w1 = w9
        ra.Children.Add(GetRenderTable(w7, w1, ft2, 0))
        rh = rh + M1
        ' Starting at 880 keeps the category column free of rules, so its label area reads as one
        ' cell.
        ra.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(880, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        New C1.C1Preview.Unit(14960, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        ls))

        Application.DoEvents()
        ' Each item prints two rows: f=1 shows the stored quantities, and f=C shows them
        ' multiplied by the column's ratio.
        w1 = "|①横断流用|f=1"
        w2 = "||f=C"
        dblKei = 0
        dblGokei = 0

        rc = rs.Rows.Find(90)
        If Not rc Is Nothing Then
            For fDan = 1 To 7
                w1 = w1 & "|"
                w2 = w2 & "|"
                ' A DBNull cell counts as 0. Otherwise the value goes through Format as a string
                ' and back to Double under Option Strict Off.
                If IsDBNull(rc(fDan)) Then dblVal = 0 Else dblVal = Format(rc(fDan), "")
                ' Zero quantities leave the cell blank and add nothing to any total.
                If dblVal <> 0 And Not IsDBNull(dblVal) Then
                    w1 = w1 & Format(dblVal, "0.0")
                    ' Example: 120.0 in a column with C=0.9 prints 120.0 on the f=1 row and 108.0
                    ' on the f=C row.
                    w2 = w2 & Format(dblVal * X(fDan), "0.0")
                    ' Format rounds to one decimal before adding, so the column totals add up the
                    ' figures as printed.
                    dblSumKei(fDan) = dblSumKei(fDan) + Format(dblVal * X(fDan), "0.0")
                    dblKei = Format(dblKei + dblVal, "0.0")
                    dblGokei = Format(dblGokei + dblVal * X(fDan), "0.0")
                End If
            Next fDan
            ' Tail cells: － under 不足土量, the row total under 合計, and an empty 判定 cell. When every
            ' quantity was zero, 合計 is left blank.
            If dblKei <> 0 Then
                w1 = w1 & "|－|" & Format(dblKei, "0.0") & "|"
                w2 = w2 & "|－|" & Format(dblGokei, "0.0") & "|"
            Else
                w1 = w1 & "|－||"
                w2 = w2 & "|－||"
            End If
        Else
            ' Without the row, the item prints seven blank quantity cells, － under 不足土量, and blank
            ' 合計 and 判定 cells.
            w1 = w1 & "||||||||－||"
            w2 = w2 & "||||||||－||"
        End If
        rc = Nothing

        ' The f=1 row is followed by a dotted rule, and the f=C row by a thin rule.
        ra.Children.Add(GetRenderTable(w3, w1, ft2, 0))
        rh = rh + M1
        ra.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(2860, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        New C1.C1Preview.Unit(13640, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        ln))
        ra.Children.Add(GetRenderTable(w3, w2, ft2, 0))
        rh = rh + M1
        ra.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(880, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        New C1.C1Preview.Unit(14960, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        ls))

        Application.DoEvents()
        w1 = "|②縦断流用|f=1"
        w2 = "||f=C"
        dblKei = 0
        dblGokei = 0

        rc = rs.Rows.Find(91)
        If Not rc Is Nothing Then
            For fDan = 1 To 7
                w1 = w1 & "|"
                w2 = w2 & "|"
                If IsDBNull(rc(fDan)) Then dblVal = 0 Else dblVal = Format(rc(fDan), "")
                If dblVal <> 0 And Not IsDBNull(dblVal) Then
                    w1 = w1 & Format(dblVal, "0.0")
                    w2 = w2 & Format(dblVal * X(fDan), "0.0")
                    dblSumKei(fDan) = dblSumKei(fDan) + Format(dblVal * X(fDan), "0.0")
                    dblKei = Format(dblKei + dblVal, "0.0")
                    dblGokei = Format(dblGokei + dblVal * X(fDan), "0.0")
                End If
            Next fDan
            If dblKei <> 0 Then
                w1 = w1 & "|－|" & Format(dblKei, "0.0") & "|"
                w2 = w2 & "|－|" & Format(dblGokei, "0.0") & "|"
            Else
                w1 = w1 & "|－||"
                w2 = w2 & "|－||"
            End If
        Else
            w1 = w1 & "||||||||－||"
            w2 = w2 & "||||||||－||"
        End If
        rc = Nothing

        ra.Children.Add(GetRenderTable(w3, w1, ft2, 0))
        rh = rh + M1
        ra.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(2860, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        New C1.C1Preview.Unit(13640, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        ln))
        ra.Children.Add(GetRenderTable(w3, w2, ft2, 0))
        rh = rh + M1
        ra.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(880, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        New C1.C1Preview.Unit(14960, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        ls))

        Application.DoEvents()
        ' The category label 盛 土 is printed alone on its own row, in the first column.
        w1 = "盛 土"
        w2 = "|③不足土量||－　|－　|－　|－　|－　|－　|－　|"
        rc = rs.Rows.Find(92)		'不足土量
        If Not rc Is Nothing Then
            ' The shortfall value goes under both 不足土量 and 合計.
            w2 = w2 & Format(rc("sngSumDoryo"), "0.0") & "|" & Format(rc("sngSumDoryo"), "0.0")
        End If
        ra.Children.Add(GetRenderTable(w3, w1, ft2, 0))
        rh = rh + M1
        ra.Children.Add(GetRenderTable(w3, w2, ft2, 0))
        rh = rh + M1
        ra.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(880, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        New C1.C1Preview.Unit(14960, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        ls))

        Application.DoEvents()
        ' The item ④ label and its formula take two rows with no figures.
        w1 = "|④盛土全体土量"
        ra.Children.Add(GetRenderTable(w3, w1, ft2, 0))
        rh = rh + M1
        w1 = "|　＝①+②+③"
        ra.Children.Add(GetRenderTable(w3, w1, ft2, 0))
        rh = rh + M1

        dblGokeiSek = 0
        w1 = "|　    　合　計|"
        ' Column totals of the f=C values of ① and ②. A zero total prints as a blank cell.
        For fDan = 1 To 7  'tegata購入時、深い掘削（3列目ー欠番）対応
            w1 = w1 & "|" & IIf(dblSumKei(fDan) = 0, "", Format(dblSumKei(fDan), "0.0"))
        Next fDan
        w1 = w1 & "|"
        If Not rc Is Nothing Then
            w1 = w1 & Format(rc("sngSumDoryo"), "0.0")
        End If
        rc = Nothing

        rc = rs.Rows.Find(93)		'盛土合計（全体土量）
        w1 = w1 & "|"
        If Not rc Is Nothing Then
            dblGokeiSek = rc("sngSumDoryo")
            w1 = w1 & Format(dblGokeiSek, "0.0")
        End If
        ra.Children.Add(GetRenderTable(w3, w1, ft2, 0))
        rh = rh + M1
        ra.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(880, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        New C1.C1Preview.Unit(14960, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        ls))

        Application.DoEvents()
        ' In layout w4 the third cell covers columns 3–12, so 差 lands under 判定.
        w1 = "|||差"
        ra.Children.Add(GetRenderTable(w4, w1, ft2, 0))
        rh = rh + M1
        w1 = "||"
        rc = Nothing
        rc = rs.Rows.Find(94)		'計算差（誤差値）
        If rc Is Nothing Then
            w1 = w1 & ""
        Else
            ' The third cell shows "total ＝ calculated", and the fourth cell starts with ＝,
            ' followed by the difference.
            w1 = w1 & Format(dblGokeiSek, "0.0") & " ＝ " & Format(rc("sngSumDoryo"), "0.0") & "|＝"
            ' Example: totals of 1520.4 and 1518.9 give a difference of 1.5.
            dblGokeiSek = Format(Math.Abs(dblGokeiSek - rc("sngSumDoryo")), "0.0")
        End If
        w1 = w1 & Format(dblGokeiSek, "0.0").PadLeft(8)
        ra.Children.Add(GetRenderTable(w6, w1, ft2, 0))
        rh = rh + M1
        w1 = "|チェック結果|誤差値３ｍ3未満は許容範囲内とする。|"
        ' Differences under 3 print ＯＫ; 3 or more prints ＮＧ.
        w1 = w1 + IIf(dblGokeiSek < 3, " ＯＫ", " ＮＧ")
        ra.Children.Add(GetRenderTable(w4, w1, ft2, 0))
        rh = rh + M1
        ra.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(0, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        New C1.C1Preview.Unit(14960, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        ld))

        ' A one-space line separates the two blocks.
        r.Body.Children.Add(New C1.C1Preview.RenderText(" "))
        Application.DoEvents()


        ' rh restarts at 0 because offsets in ra2 are measured from the top of ra2.
        rh = 0
        Dim ra2 As New C1.C1Preview.RenderArea
        r.Body.Children.Add(ra2)
        ' The cut block repeats the caption, base-ratio and 補正 rows of the fill block.
        Dim rt2 As C1.C1Preview.RenderTable = GetRenderTable(w8, TitleFt, ft2, 0)
        rt2.Style.GridLines.Top = ld
        ra2.Children.Add(rt2)

        rh = rh + M1

        ra2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(0, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        New C1.C1Preview.Unit(14960, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        ld))
        Application.DoEvents()

        w1 = "|変化率|地山|1|1|1|1|1|1|1|"
        ra2.Children.Add(GetRenderTable(w7, w1, ft2, 0))
        rh = rh + M1

        ra2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(2860, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        New C1.C1Preview.Unit(13640, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        ln))
        Application.DoEvents()

        w1 = w9
        ra2.Children.Add(GetRenderTable(w7, w1, ft2, 0))
        rh = rh + M1
        ra2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(880, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        New C1.C1Preview.Unit(14960, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        ls))

        ' Clears the column totals so that ⑨ sums only the cut items.
        For fDan = 1 To 7  'tegata購入時、深い掘削（3列目ー欠番）対応
            dblSumKei(fDan) = 0
        Next fDan

        Application.DoEvents()
        w1 = "|⑤盛 土 量|f=1"
        w2 = "||f=C"
        dblKei = 0
        dblGokei = 0

        rc = Nothing
        rc = rs.Rows.Find(101)
        ' For ⑤ and ⑥ the f=C row is always blank; only the f=1 row carries figures.
        w2 = w2 & "||||||||－||"
        If rc Is Nothing Then
            w1 = w1 & "||||||||－||"
        Else
            For fDan = 1 To 7  'tegata購入時、深い掘削（3列目ー欠番）対応
                w1 = w1 & "|"
                If IsDBNull(rc(fDan)) Then dblVal = 0 Else dblVal = Format(rc(fDan), "")
                If dblVal <> 0 And Not IsDBNull(dblVal) Then
                    w1 = w1 & Format(dblVal, "0.0")
                    ' Stored values are added without applying X.
                    dblSumKei(fDan) = Format(dblSumKei(fDan) + dblVal, "0.0")
                    dblKei = Format(dblKei + dblVal, "0.0")
                End If
            Next fDan
            If dblKei <> 0 Then
                w1 = w1 & "|－|" & Format(dblKei, "0.0") & "|"
            Else
                w1 = w1 & "|－||"
            End If
        End If
        ra2.Children.Add(GetRenderTable(w3, w1, ft2, 0))
        rh = rh + M1
        ra2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(2860, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        New C1.C1Preview.Unit(13640, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        ln))
        ra2.Children.Add(GetRenderTable(w3, w2, ft2, 0))
        rh = rh + M1
        ra2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(880, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        New C1.C1Preview.Unit(14960, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        ls))

        Application.DoEvents()
        w1 = "|⑥埋 戻 土 量|f=1"
        w2 = "||f=C"
        dblKei = 0
        dblGokei = 0

        rc = Nothing
        rc = rs.Rows.Find(102)		'埋戻計
        w2 = w2 & "||||||||－||"
        If rc Is Nothing Then
            w1 = w1 & "||||||||－||"
        Else
            For fDan = 1 To 7  'tegata購入時、深い掘削（3列目ー欠番）対応
                w1 = w1 & "|"
                If IsDBNull(rc(fDan)) Then dblVal = 0 Else dblVal = Format(rc(fDan), "")
                If dblVal <> 0 And Not IsDBNull(dblVal) Then
                    w1 = w1 & Format(dblVal, "0.0")
                    dblSumKei(fDan) = Format(dblSumKei(fDan) + dblVal, "0.0")
                    dblKei = Format(dblKei + dblVal, "0.0")
                End If
            Next fDan
            If dblKei <> 0 Then
                w1 = w1 & "|－|" & Format(dblKei, "0.0") & "|"
            Else
                w1 = w1 & "|－||"
            End If
        End If
        ra2.Children.Add(GetRenderTable(w3, w1, ft2, 0))
        rh = rh + M1
        ra2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(2860, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        New C1.C1Preview.Unit(13640, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        ln))
        ra2.Children.Add(GetRenderTable(w3, w2, ft2, 0))
        rh = rh + M1
        ra2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(880, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        New C1.C1Preview.Unit(14960, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        ls))

        Application.DoEvents()
        ' The first cell also carries the category label 切 土.
        w1 = "切 土|⑦残 土 量|f=1"
        w2 = "||f=C"
        dblKei = 0
        dblGokei = 0

        rc = Nothing
        rc = rs.Rows.Find(103)		'残土量
        If rc Is Nothing Then
            w1 = w1 & "||||||||－||"
            w2 = w2 & "||||||||－||"
        Else
            For fDan = 1 To 7  'tegata購入時、深い掘削（3列目ー欠番）対応
                w1 = w1 & "|"
                w2 = w2 & "|"
                If IsDBNull(rc(fDan)) Then dblVal = 0 Else dblVal = Format(rc(fDan), "")
                If dblVal <> 0 And Not IsDBNull(dblVal) Then
                    ' Here the stored value is the f=C figure, and the f=1 row shows it divided by
                    ' C. Example: 90.0 with C=0.9 prints 100.0 on f=1 and 90.0 on f=C.
                    w1 = w1 & Format(dblVal / X(fDan), "0.0")
                    w2 = w2 & Format(dblVal, "0.0")
                    ' The column total adds the stored value, which is the f=C figure, rounded to
                    ' one decimal.
                    dblSumKei(fDan) = Val(Format(dblSumKei(fDan) + dblVal, "0.0"))
                    dblKei = Val(Format(dblKei + dblVal / X(fDan), "0.0"))
                    dblGokei = Val(Format(dblGokei + dblVal, "0.0"))
                End If
            Next fDan
            If dblKei <> 0 Then
                w1 = w1 & "|－|" & Format(dblKei, "0.0") & "|"
                w2 = w2 & "|－|" & Format(dblGokei, "0.0") & "|"
            Else
                w1 = w1 & "|－||"
                w2 = w2 & "|－||"
            End If
        End If
        ra2.Children.Add(GetRenderTable(w3, w1, ft2, 0))
        rh = rh + M1
        ra2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(2860, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        New C1.C1Preview.Unit(13640, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        ln))
        ra2.Children.Add(GetRenderTable(w3, w2, ft2, 0))
        rh = rh + M1
        ra2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(880, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        New C1.C1Preview.Unit(14960, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        ls))

        Application.DoEvents()
        w1 = ""
        w2 = "|⑧(－)不足土量||－　|－　|－　|－　|－　|－　|－　|"
        rc = Nothing
        rc = rs.Rows.Find(104)
        If Not rc Is Nothing Then
            w2 = w2 & Format(rc("sngSumDoryo"), "0.0") & "|" & Format(rc("sngSumDoryo"), "0.0")
        End If
        ra2.Children.Add(GetRenderTable(w3, w2, ft2, 0))
        rh = rh + M1
        ra2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(880, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        New C1.C1Preview.Unit(14960, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        ls))

        Application.DoEvents()
        w1 = "|⑨切土全体土量"
        ra2.Children.Add(GetRenderTable(w3, w1, ft2, 0))
        rh = rh + M1
        w1 = "|　＝⑤+⑥+⑦+⑧"
        ra2.Children.Add(GetRenderTable(w3, w1, ft2, 0))
        rh = rh + M1

        dblGokeiSek = 0
        ' Per-column totals here combine the f=1 figures of ⑤ and ⑥ with the stored figures of ⑦.
        w1 = "|　    　合　計|"
        For fDan = 1 To 7  'tegata購入時、深い掘削（3列目ー欠番）対応
            w1 = w1 & "|" & IIf(dblSumKei(fDan) = 0, "", Format(dblSumKei(fDan), "0.0"))
        Next fDan
        w1 = w1 & "|"
        If Not rc Is Nothing Then
            w1 = w1 & Format(rc("sngSumDoryo"), "0.0")
        End If
        rc = Nothing

        rc = rs.Rows.Find(105)		'切土合計（全体土量）
        If rc Is Nothing Then
            w1 = w1 & ""
        Else
            dblGokeiSek = rc("sngSumDoryo")
            w1 = w1 & "|" & Format(dblGokeiSek, "0.0")
        End If
        ra2.Children.Add(GetRenderTable(w3, w1, ft2, 0))
        rh = rh + M1
        ra2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(4, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        New C1.C1Preview.Unit(14960, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        ld))

        Application.DoEvents()
        w1 = "|||差"
        ra2.Children.Add(GetRenderTable(w4, w1, ft2, 0))
        rh = rh + M1
        w1 = "||"
        rc = Nothing
        rc = rs.Rows.Find(106)		'計算差（誤差値）
        If rc Is Nothing Then
            w1 = w1 & ""
        Else
            w1 = w1 & Format(dblGokeiSek, "0.0") & " ＝ " & Format(rc("sngSumDoryo"), "0.0") & "|＝"
            dblGokeiSek = Format(Math.Abs(dblGokeiSek - rc("sngSumDoryo")), "0.0")
        End If
        w1 = w1 & Format(dblGokeiSek, "0.0").PadLeft(7)
        ra2.Children.Add(GetRenderTable(w6, w1, ft2, 0))
        rh = rh + M1
        w1 = "|チェック結果|誤差値３ｍ3未満は許容範囲内とする。|"
        ' Same tolerance as the fill block: under 3 prints ＯＫ.
        w1 = w1 + IIf(dblGokeiSek < 3, " ＯＫ", " ＮＧ")
        ra2.Children.Add(GetRenderTable(w4, w1, ft2, 0))
        rh = rh + M1
        ra2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(0, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        New C1.C1Preview.Unit(14960, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        ld))

        Application.DoEvents()
        ' The remarks box has four two-column rows, with 備 考 in the first cell of the second row.
        ra2.Children.Add(GetRenderTable(w5, "", ft2, 0))
        rh = rh + M1
        ra2.Children.Add(GetRenderTable(w5, "備 考", ft2, 0))
        rh = rh + M1
        ra2.Children.Add(GetRenderTable(w5, "", ft2, 0))
        rh = rh + M1
        ra2.Children.Add(GetRenderTable(w5, "", ft2, 0))
        rh = rh + M1

        ra2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(0, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        New C1.C1Preview.Unit(14960, C1.C1Preview.UnitTypeEnum.Twip), _
                        New C1.C1Preview.Unit(rh, C1.C1Preview.UnitTypeEnum.Mm), _
                        ld))
        Application.DoEvents()

        ' Generate lays out the pages so the returned document is ready to preview or print.
        r.Generate()

        ' The recordset and the temporary database connection are released only after generation.
        rs.Dispose()
        RtDat.Close()
        rs = Nothing
        RtDat = Nothing

        Return r
    End Function

End Module
