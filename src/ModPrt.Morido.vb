' Builds a landscape A4 print document that lists embankment quantities per station, 22 rows a
' page, with a page subtotal row and a grand-total row on the last page. Station names and
' quantity rows are read from two tables filtered by the current planMode and walked in step by
' lngJyunban. Each quantity row also carries earlier "Mae" values. When planMode is not Moto, any
' cell whose value differs from its earlier value is shown in colour fc on colour printers, or in
' a bold font otherwise. Running arrays carry sums from each page into the subtotals and the final
' totals.
Option Strict Off
Option Explicit On

Imports C1.Win.C1Preview
Imports C1.C1Preview

Partial Module ModPrt
    Public Function PrintMorido() As C1PrintDocument

        Dim pd As C1PrintDocument
        pd = New C1PrintDocument()


        Dim cn As OleDb.OleDbConnection
        Dim rsSNAME, rsSRYO As DataTable


        ' Rows per page. Both the page count and the running row number use it, so page 2, row 3
        ' is numbered 3 + (2 - 1) * 22 = 25.
        Const EXTRAROWS As Integer = 22

        Dim AL(10) As String
        Dim j As Integer

        Dim i As Integer
        Dim Page As Integer = 1
        Dim LastSALL As Integer

        ' Grand totals for the ten value columns: 0 is the embankment amount, 1-4 and 5-8 are the
        ' two groups of four width bands, and 9 is the row total.
        Dim KeisukeiTotal(9) As Single
        ' Page totals for the same ten columns. They are reset after the page subtotal row is
        ' written.
        Dim GdTotal(9) As Single
        ' Per-column flags marking a value that changed from its earlier value. They are cleared
        ' only at the start of each page, so a flag set on one row stays set for the rest of that
        ' page and for its subtotal row.
        Dim GdNashi(9) As Boolean

        Dim GdAttend As Boolean
        ' Per-column flags that stay set for the whole document once any page flagged that column.
        ' They decide which grand-total cells are highlighted.
        Dim FGenten(9) As Boolean

        Dim IS_COLOR As Boolean
        Dim fc As Color = Color.Red

        ' Chooses between highlighting changed values with text colour and with the bold font
        ' MyFont.
        IS_COLOR = sdmCommon.IsCOLORPrinter("")


        cn = sdmCommon.OpenDatabase("Tmp.ewj", GPath)

        ' Station names in lngJyunban order. The row-matching loop below relies on this order.
        rsSNAME = sdmCommon.OpenRecordset( _
                   "SELECT lngJyunban, strSokutenmei, strKosyumei" _
                 & " FROM dat_Sokuten Where (((bytSekkeijyotai) = " & planMode & "))" _
                 & " ORDER BY lngJyunban", cn)

        ' Quantity rows for the same plan mode, also in lngJyunban order, so both tables can be
        ' advanced with forward-only cursors.
        rsSRYO = sdmCommon.OpenRecordset( _
                   "SELECT *" _
                 & " From dat_MoridoRyo" _
                 & " Where (((bytSekkeijyotai) = " & planMode & "))" _
                 & " ORDER BY lngJyunban;", cn)

        ' With no quantity rows, the tables and connection are released and the function returns
        ' Nothing, not the empty document.
        If rsSRYO.Rows.Count <= 0 Then
            rsSNAME.Dispose()
            rsSRYO.Dispose()
            cn.Close()
            rsSNAME = Nothing
            rsSRYO = Nothing
            cn = Nothing
            Exit Function
        End If


        ' The quantity row count drives the page count and the end-of-loop test.
        LastSALL = rsSRYO.Rows.Count

        Dim html2 As String
        Dim y As RenderText

        ' Rich-text header repeated on every page, written with RTF escapes in code page 932.
        html2 = "{\rtf1\ansi\ansicpg932\deff0\deflang1033\deflangfe1041{\fonttbl {\f0\fmodern\fprq1\fcharset128 \'82\'6c\'82\'72 \'83\'53\'83\'56\'83\'62\'83\'4e;}}" _
                & "\uc1\pard\lang1041\ulnone\f0\fs36\'90\'b7\'93\'79\'94\'ad\'90\'b6\'97\'ca" & "  " & "\'8f\'57\'8c\'76\'95\'5c" & " " & " \fs18" & " (\'90\'94\'92\'6c\'82\'cd\'95\'5c\'8c\'60\'8e\'ae\'8b\'79\'82\'d1\'91\'aa\'93\'5f\'96\'88\'92\'66\'96\'ca\'90\'cf\'93\'fc\'97\'cd\'95\'5c\'82\'c6\'98\'41\'93\'ae\'82\'b5\'82\'c4\'82\'a2\'82\'e9)\par" _
                & "\par" _
                & "\'82\'50\'81\'44\'90\'94\'92\'6c\'82\'cd\'92\'6e\'8e\'52\'93\'79\'97\'ca\'82\'c6\'82\'b7\'82\'e9\'81\'42\par" _
                & "\par" _
                & "\'82\'51\'81\'44\'89\'5e\'94\'c0\'95\'fb\'96\'40\'82\'cd\'8a\'ee\'96\'7b\'93\'49\'82\'c9\'93\'79\'90\'cf\'90\'7d\'82\'c5\'8c\'88\'92\'e8\'82\'b3\'82\'ea\'82\'e9\'81\'42" & "\par" _
                & "\par}"

        pd.DocumentInfo.Title = "盛土発生量　集計表"

        With pd.PageLayout
            .PageSettings.PaperKind = Printing.PaperKind.A4
            .PageSettings.Landscape = True
            .PageHeader = New C1.C1Preview.RenderRichText(html2)
            .PageHeader.Style.TextAlignHorz = AlignHorzEnum.Near
            .PageSettings.TopMargin = "2cm"
            .PageSettings.LeftMargin = "2cm"
            .PageSettings.RightMargin = 0
            .PageSettings.BottomMargin = 0
        End With

        ' The highlight colour depends only on whether the plan mode is Seisan.
        If sdmCommon.planMode <> sdmCommon.enumPlanMode.Seisan Then
            fc = sdmCommon.EW_P_Henkou
        Else
            fc = sdmCommon.EW_P_Seisan
        End If

        Dim pFontK As New Font("ＭＳ 明朝", 10, GraphicsUnit.Point)
        Dim pFont As New Font("ＭＳ 明朝", 8, GraphicsUnit.Point)
        Dim MyFont As New Font("ＭＳ ゴシック", 8, FontStyle.Bold, GraphicsUnit.Point)

        Dim Style(2) As String
        ' The widths 2160 + 2520 add up to 4680, the same as the label cell of StyleB(1). Each
        ' 3780 equals four 945 columns, so the two group headings sit over their band columns.
        Style(0) = "^" & 2160 & "|^" & 2520 & "RR|^+~" & 1080 & "|^+~B" & 3780 & "|^+~B" & 3780 & "|^+~" & 1440
        Style(1) = "^+~" & 2160 & "|^+~" & 2520 & "RR|^+~" & 1080 & "|"
        ' Eight 945-wide band columns plus the 1440-wide total column.
        Style(2) = "^+~" & 945.0# & "|^+~" & 945.0# & "|^+~" & 945.0# & "|^+~" & 945.0# & "|^+~" & 945.0# & "|^+~" & 945.0# & "|^+~" & 945.0# & "|^+~" & 945.0# & "|>+~" & 1440

        Dim Text(2) As String
        Text(0) = "測点名|工種名|盛土発生|路体盛土|路床盛土|合計"
        Text(1) = "||(－)数量|"
        Text(2) = "W＜1.0|1≦W＜2.5|2.5≦W＜4|4.0≦W|W＜1.0|1≦W＜2.5|2.5≦W＜4|4.0≦W|(m3)"

        Dim StyleB(6) As String
        ' Data-row layout: number 540 + station 1620 + work type 2520 = 4680, then the amount
        ' column, eight band columns and the total. Data column index i + 3 therefore matches
        ' value slot i.
        StyleB(0) = ">+~B" & 540 & "|<+~B" & 1620 & "|<+~BRR" & 2520 & "|>+~B" & 1080 & "|>+~B" & 945.0# & "|>+~B" & 945.0# & "|>+~B" & 945.0# & "|>+~B" & 945.0# & "|>+~B" & 945.0# & "|>+~B" & 945.0# & "|>+~B" & 945.0# & "|>+~B" & 945.0# & "|>+~B" & 1440
        ' Subtotal and total layout: a single 4680 label cell replaces the first three data
        ' columns, so value slot i is column i + 1.
        StyleB(1) = ">+~BRR" & 4680 & "|>+~B" & 1080 & "|>+~B" & 945.0# & "|>+~B" & 945.0# & "|>+~B" & 945.0# & "|>+~B" & 945.0# & "|>+~B" & 945.0# & "|>+~B" & 945.0# & "|>+~B" & 945.0# & "|>+~B" & 945.0# & "|>+~B" & 1440

        Dim prtRow As String

        Page = 1

        ' Clearing the document-wide flags before the first page.
        For j = 0 To 9
            FGenten(j) = False
        Next j

        ' 印刷エリア作成
        Dim area As New RenderArea
        ' The first page's area is added to the body at once, and later pages get their own area
        ' after a page break.
        pd.Body.Children.Add(area)

        ' Cursors into the station table and the quantity table. They persist across pages so each
        ' page continues where the last one stopped.
        Dim rsSNAME_cnt As Integer = 0
        Dim rsSRYO_cnt As Integer = 0

        ' Each pass writes one page: a heading with page x of n, two header tables, 22 body rows,
        ' a subtotal row, and either the grand total or a blank total row.
        While True
            '枠名出力
            area.Children.Add(GetRenderText(11160, 0, PrintDate(Page, Int(LastSALL / EXTRAROWS + 0.99), -1, -1), pFontK, 0))
            area.Children.Add(New RenderText(" "))
            area.Children.Add(New RenderText(" "))

            ' The top header table gets the upper rule and the second gets the lower rule, so
            ' together they frame the column headings.
            Dim t1 As RenderTable = GetRenderTable(Style(0), Text(0), pFontK, 0)
            t1.Style.GridLines.Top = New LineDef("0.5pt", Color.Black)
            area.Children.Add(t1)

            Dim t2 As RenderTable = GetRenderTable(Style(1) & "|" & Style(2), Text(1) & "|" & Text(2), pFont, 0)
            t2.Cols(2).Style.Font = pFontK

            t2.Style.GridLines.Bottom = New LineDef("0.5pt", Color.Black)
            t2.Height = New Unit(TextHeight(pFontK), UnitTypeEnum.Point)
            area.Children.Add(t2)

            ' 初期化
            For j = 0 To 9
                ' The page-level change flags are reset here, not per row.
                GdNashi(j) = False
            Next j

            ' Reads the station row at the current cursor. This fails if the station table is
            ' empty while quantity rows exist.
            Dim row As DataRow = rsSNAME.Rows(rsSNAME_cnt)
            Dim matchrow As DataRow = Nothing
            ' Fills exactly EXTRAROWS rows. Once the quantity rows run out, the remaining rows are
            ' printed with only their row number.
            For k = 1 To EXTRAROWS
                GdAttend = False
                If rsSRYO_cnt < rsSRYO.Rows.Count Then
                    matchrow = rsSRYO.Rows(rsSRYO_cnt)
                    ' Advances through the station table until it reaches the station for this
                    ' quantity row. Every quantity lngJyunban must therefore appear at or after
                    ' the current station position, or the index runs past the end.
                    While row("lngJyunban") <> matchrow("lngJyunban")
                        rsSNAME_cnt += 1
                        row = rsSNAME.Rows(rsSNAME_cnt)
                        Windows.Forms.Application.DoEvents()
                    End While

                    ' Re-dimensioning clears the previous row's earlier values, so a null earlier
                    ' value compares as an empty string.
                    ReDim AL(10)
                    If Not IsDBNull(matchrow("strMaeMorido")) Then
                        AL(0) = matchrow("strMaeMorido")
                    End If
                    For i = 1 To 4
                        If Not IsDBNull(matchrow("strMaeRotai" & CStr(i))) Then
                            AL(i) = matchrow("strMaeRotai" & i)
                        End If
                    Next i
                    For i = 5 To 8
                        If Not IsDBNull(matchrow("strMaeRotoko" & CInt(i - 4))) Then
                            AL(i) = matchrow("strMaeRotoko" & CInt(i - 4))
                        End If
                    Next i
                    If Not IsDBNull(matchrow("strMaeTotal")) Then
                        AL(9) = matchrow("strMaeTotal")
                    End If

                    '印刷
                    If matchrow("bytSekkeijyotai") = sdmCommon.planMode And matchrow("lngJyunban") = row("lngJyunban") Then

                        ' Cells are joined with "|" in the order number, station, work type,
                        ' amount, four bands from the first group, four from the second, then
                        ' total. This must match StyleB(0).
                        prtRow = CStr(k + (Page - 1) * EXTRAROWS) _
                        & "|" & row("strSokutenmei") _
                        & "|" & row("strKosyumei")

                        '盛土発生量
                        If Not IsDBNull(matchrow("strMorido")) Then
                            prtRow = prtRow & "|" & matchrow("strMorido")
                        Else
                            prtRow = prtRow & "| "
                        End If

                        ' In Moto mode no comparison is made, so nothing is highlighted.
                        If sdmCommon.planMode <> sdmCommon.enumPlanMode.Moto Then

                            ' A difference in any value column marks the row through GdAttend,
                            ' which later flags the total column as well.
                            If sdmCommon2.cvNullToString(AL(0)) <> sdmCommon2.cvNullToString(matchrow("strMorido")) Then
                                GdAttend = True
                                GdNashi(0) = True

                                If IS_COLOR Then
                                    If sdmCommon.planMode <> sdmCommon.enumPlanMode.Seisan Then
                                    End If
                                Else
                                End If

                            End If

                        End If

                        ' Val reads the leading number of the stored text, so a non-numeric value
                        ' adds 0 to the page total.
                        If Not IsDBNull(matchrow("strMorido")) Then
                            GdTotal(0) = GdTotal(0) + Val(matchrow("strMorido"))
                        End If

                        For i = 1 To 4
                            prtRow = prtRow & "|"
                            If Not IsDBNull(matchrow("strRotai" & CStr(i))) Then
                                prtRow = prtRow & matchrow("strRotai" & CStr(i))
                            End If

                            If sdmCommon.planMode <> sdmCommon.enumPlanMode.Moto Then

                                ' Slots 1-4 of the earlier values are compared with the strRotai
                                ' columns with the same suffix.
                                If sdmCommon2.cvNullToString(AL(i)) <> "" & matchrow("strRotai" & CStr(i)) Then
                                    GdAttend = True
                                    GdNashi(i) = True

                                    If IS_COLOR Then
                                        If sdmCommon.planMode <> sdmCommon.enumPlanMode.Seisan Then
                                        End If
                                    End If

                                End If

                            End If

                            If Not IsDBNull(matchrow("strRotai" & CStr(i))) Then
                                GdTotal(i) = GdTotal(i) + Val(matchrow("strRotai" & CStr(i)))
                            End If

                        Next i

                        For i = 1 To 4
                            prtRow = prtRow & "|"
                            If Not IsDBNull(matchrow("strRotoko" & CStr(i))) Then
                                prtRow = prtRow & matchrow("strRotoko" & CStr(i))
                            End If

                            If sdmCommon.planMode <> sdmCommon.enumPlanMode.Moto Then

                                ' The second group is held in slots 5-8, so suffix i maps to slot
                                ' i + 4.
                                If sdmCommon2.cvNullToString(AL(i + 4)) <> ("" & matchrow("strRotoko" & CStr(i))) Then
                                    GdAttend = True
                                    GdNashi(i + 4) = True

                                    If IS_COLOR Then
                                        If sdmCommon.planMode <> sdmCommon.enumPlanMode.Seisan Then
                                        End If
                                    End If

                                End If

                            End If

                            If Not IsDBNull(matchrow("strRotoko" & CStr(i))) Then
                                GdTotal(i + 4) = GdTotal(i + 4) + Val(matchrow("strRotoko" & CStr(i)))
                            End If

                        Next i

                        prtRow = prtRow & "|"
                        If Not IsDBNull(matchrow("strTotal")) Then
                            prtRow = prtRow & matchrow("strTotal")
                        End If

                        ' The total column is flagged only when some other column in this row
                        ' changed.
                        If sdmCommon.planMode <> sdmCommon.enumPlanMode.Moto And GdAttend = True Then

                            GdNashi(9) = True

                            If IS_COLOR Then
                                If sdmCommon.planMode <> sdmCommon.enumPlanMode.Seisan Then
                                End If
                            End If
                        End If

                        ' Highlighting is applied per column from the page-level flags, using
                        ' column offset i + 3 to skip the number, station and work-type cells.
                        Dim t3 As RenderTable = GetRenderTable(StyleB(0), prtRow, pFontK, 0)

                        If sdmCommon.planMode <> sdmCommon.enumPlanMode.Moto Then
                            For i = 0 To 9
                                If GdNashi(i) = True Then
                                    If IS_COLOR Then
                                        t3.Cols(i + 3).Style.TextColor = fc
                                    Else
                                        t3.Cols(i + 3).Style.Font = MyFont
                                    End If
                                End If
                            Next i
                        End If

                        area.Children.Add(t3)

                        ' The row total is added to the page total only after the row is rendered.
                        ' It is not compared against an earlier total.
                        If Not IsDBNull(matchrow("strTotal")) Then
                            GdTotal(9) = GdTotal(9) + Val(matchrow("strTotal"))
                        End If

                    ElseIf matchrow("bytSekkeijyotai") = sdmCommon.planMode And matchrow("lngJyunban") = row("lngJyunban") Then
                        rsSRYO_cnt -= 1
                        matchrow = rsSRYO.Rows(rsSRYO_cnt)
                    End If
                Else
                    ' A filler row with the running number and empty cells keeps every page at 22
                    ' rows.
                    area.Children.Add(GetRenderTable(StyleB(0), CStr(k + (Page - 1) * EXTRAROWS) & "||||||||||||", pFontK, 0))
                End If

                prtRow = ""
                ' Advances the quantity cursor for the next row, but never past the row count.
                ' This is what switches the later rows to filler rows.
                If rsSRYO_cnt < rsSRYO.Rows.Count Then
                    rsSRYO_cnt += 1
                End If

                Windows.Forms.Application.DoEvents()
            Next k

            '小計出力
            prtRow = "小計"
            prtRow = prtRow & "|"
            ' A zero total leaves the cell blank. Otherwise the value is formatted with thousands
            ' separators and one decimal, so 1234.56 prints as 1,234.6.
            If GdTotal(0) <> 0 Then
                prtRow = prtRow & Format(GdTotal(0), "#,###,##0.0")
            End If
            If sdmCommon.planMode <> sdmCommon.enumPlanMode.Moto And GdNashi(0) = True Then
                FGenten(0) = True
            End If

            ' For the band columns 1-8, the page total is added into the grand total and cleared
            ' inside this loop. Columns 0 and 9 are handled after the subtotal row.
            j = 1
            Do While j <= 8
                If sdmCommon.planMode <> sdmCommon.enumPlanMode.Moto And GdNashi(j) = True Then
                    FGenten(j) = True
                End If
                prtRow = prtRow & "|"
                If GdTotal(j) <> 0 Then prtRow = prtRow & Format(GdTotal(j), "#,###,##0.0")

                ' The grand total is updated before the reset, so the page's band sums are not
                ' lost.
                KeisukeiTotal(j) = KeisukeiTotal(j) + GdTotal(j)
                GdTotal(j) = 0

                Windows.Forms.Application.DoEvents()
                j = j + 1
            Loop

            prtRow = prtRow & "|"
            If GdTotal(9) <> 0 Then
                prtRow = prtRow & Format(GdTotal(9), "#,###,##0.0")
            End If

            If sdmCommon.planMode <> sdmCommon.enumPlanMode.Moto And GdNashi(9) = True Then
                FGenten(9) = True
            End If

            ' Subtotal cells use column offset i + 1 because of the single label cell.
            Dim t4 As RenderTable = GetRenderTable(StyleB(1), prtRow, pFontK, 0)
            If sdmCommon.planMode <> sdmCommon.enumPlanMode.Moto Then
                For i = 0 To 9
                    If GdNashi(i) = True Then
                        If IS_COLOR Then
                            t4.Cols(i + 1).Style.TextColor = fc
                        Else
                            t4.Cols(i + 1).Style.Font = MyFont
                        End If
                    End If
                Next i
            End If

            area.Children.Add(t4)

            '累計出力
            KeisukeiTotal(0) = KeisukeiTotal(0) + GdTotal(0)
            ' Columns 0 and 9 are carried into the grand totals only here, after the subtotal row
            ' has printed them.
            KeisukeiTotal(9) = KeisukeiTotal(9) + GdTotal(9)

            GdTotal(0) = 0
            GdTotal(9) = 0

            ' Page count rounds up by adding 0.99 before truncation. For example, 45 rows gives 45
            ' / 22 + 0.99 = 3.03, so 3 pages, while 44 rows gives 2.99, so 2 pages.
            If Page = Int(LastSALL / EXTRAROWS + 0.99) Then
                prtRow = "合計|"
                If KeisukeiTotal(0) <> 0 Then
                    prtRow = prtRow & Format(KeisukeiTotal(0), "#,###,##0.0")
                End If
                i = 1
                Do While i <= 8
                    prtRow = prtRow & "|"
                    If KeisukeiTotal(i) <> 0 Then
                        prtRow = prtRow & Format(KeisukeiTotal(i), "#,###,##0.0")
                    End If
                    Windows.Forms.Application.DoEvents()
                    i = i + 1
                Loop

                prtRow = prtRow & "|"
                If KeisukeiTotal(9) <> 0 Then
                    prtRow = prtRow & Format(KeisukeiTotal(9), "#,###,##0.0")
                End If


                Dim t5 As RenderTable = GetRenderTable(StyleB(1), prtRow, pFontK, 0)

                If sdmCommon.planMode <> sdmCommon.enumPlanMode.Moto Then
                    For i = 0 To 9
                        If FGenten(i) = True Then
                            If IS_COLOR Then
                                t5.Cols(i + 1).Style.TextColor = fc
                            Else
                                t5.Cols(i + 1).Style.Font = MyFont
                            End If
                        End If
                    Next i
                End If

                area.Children.Add(t5)
            Else
                ' Pages before the last get an empty total row so that every page has the same
                ' layout.
                area.Children.Add(GetRenderTable(StyleB(1), "||||||||||", pFontK, 0))
            End If

            ' Leaves the loop once the pages written cover all quantity rows. For 44 rows this
            ' happens on page 2, which is also the page where the total was written.
            If Page * EXTRAROWS >= LastSALL Then  'LastRow
                '最終ページの出力後、出力を終了する
                Exit While
            End If
            ' An empty text with a page break before it starts the next page, and a fresh area
            ' holds that page's content.
            y = New RenderText
            y.Text = ""
            y.BreakBefore = BreakEnum.Page
            pd.Body.Children.Add(y)
            area = New RenderArea
            pd.Body.Children.Add(area)
            Page = Page + 1

            Windows.Forms.Application.DoEvents()

        End While

        ' The document is laid out only after all content is added, and it is returned ready for
        ' preview or printing.
        pd.Generate()

        Return pd
    End Function

End Module
