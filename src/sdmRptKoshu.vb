' Builds a landscape A4 print document listing every row of the mst_Kosyu table in intSeqNo order.
' PrintKosyuIchiran reads the rows and assembles each page from one-row tables. It stacks a title
' table, a block of header rows and then the data rows. GetRenderTableKoshu builds each of those
' tables from two pipe-separated strings: a format string with one segment per column (border and
' alignment markers plus a width in twips) and a text string with one field per column. Page 1 has
' 22 data rows under the full header block. Each later page has 28 rows under a single capping
' line.
Imports System.Data.OleDb

Module sdmRptKoshu
    Public Function PrintKosyuIchiran() As C1.C1Preview.C1PrintDocument
        Dim C1PrintDocument1 As C1.C1Preview.C1PrintDocument = New C1.C1Preview.C1PrintDocument()

        Dim strSheetTitle As String

        Dim strFormatHead As String
        Dim strFormatHdr1 As String
        Dim strFormatHdr1Nob As String
        Dim strFormatHdr2 As String
        Dim strFormatHdr3 As String
        Dim strFormatBody As String
        Dim strFormatBodyLast As String
        Dim strFormatBodyTdd As String

        Dim fntMincho As Font
        Dim fntGothic As Font

        Dim strVersionInfo As String
        Dim intKosyuIndex As Integer
        Dim intDataIndex As Integer
        Dim strAllData As String

        Dim oDs As DataTable

        strVersionInfo = ""
        ' The version text obtained here is shown in every page title as "Ver." followed by the
        ' value.
        Call sdmCommon.findOptionValue(2, strVersionInfo)
        'データベースのオープン
        Dim hDbc As OleDbConnection = sdmCommon.OpenDatabase("SysConf320.ewj", sdmCommon.GPath)

        ' Row order in the report is the intSeqNo order from this query; rows are then addressed
        ' by position, not by key.
        oDs = sdmCommon.OpenRecordset("SELECT * " _
                                 & "FROM mst_Kosyu " _
                                 & "ORDER BY mst_Kosyu.intSeqNo", hDbc)

        ' With zero rows no layout or tables are added, so an empty document is generated and
        ' returned.
        Dim kosyuMaxRow As Integer = oDs.Rows.Count()
        If kosyuMaxRow > 0 Then

            'レイアウトのプロパティを設定する
            With C1PrintDocument1

                .DocumentInfo.Title = "登録工種名一覧"
                With .PageLayout
                    .PageSettings.PaperKind = Drawing.Printing.PaperKind.A4
                    .PageSettings.Landscape = True
                    ' 1440 twips make an inch, so 1417.5 twips is about 2.5 cm and 765.45 twips is
                    ' about 1.35 cm.
                    .PageSettings.TopMargin = New C1.C1Preview.Unit(1417.5, C1.C1Preview.UnitTypeEnum.Twip)     '上部余白
                    .PageSettings.LeftMargin = New C1.C1Preview.Unit(765.45, C1.C1Preview.UnitTypeEnum.Twip)    '左余白
                    .PageSettings.RightMargin = 0               '右余白
                    .PageSettings.BottomMargin = 0              '下部余白
                End With
            End With

            ' Format segments are parsed by GetRenderTableKoshu. F gives that column an 11 pt
            ' Gothic font, so here the version and page text is smaller than the 18 pt title in
            ' the first column. "_" bottom-aligns both cells.
            strFormatHead = "<_~" & 2790.0 & "|<_F~" & 11088.0

            'タイトル行
            strFormatHdr1 = "+BB~" & 720 & "|<+BB~" & 14687.999999999998

            '列見出し行
            strFormatHdr2 = "^+LL~" & 558.0 _
                          & "|^+~" & 378.0 _
                          & "|^+~" & 5256.0 _
                          & "|^+~" & 3456.0 _
                          & "|^+~" & 1044.0 _
                          & "|^+~RR" & 503.99999999999994 _
                          & "|^+~BRR" & 4212.0

            '列見出し行
            strFormatHdr1Nob = "^+~LL" & 558.0 _
                          & "|^+~" & 378.0 _
                          & "|^+~" & 5256.0 _
                          & "|^+~" & 3456.0 _
                          & "|^+~" & 1044.0 _
                          & "|^+~RR" & 503.99999999999994 _
                          & "|^+~B" & 468.0 & "|^+~B" & 468.0 & "|^+~B" & 468.0 & "|^+~B" & 468.0 _
                          & "|^+~B" & 468.0 & "|^+~B" & 468.0 & "|^+~B" & 468.0 & "|^+~B" & 468.0 _
                          & "|^+~BRR" & 468.0

            '列見出し行
            Dim strFormatHdr1a As String = "^+LL~" & 558.0 _
                          & "|^+~" & 378.0 _
                          & "|^+~" & 5256.0 _
                          & "|^+~" & 3456.0 _
                          & "|^+~" & 1044.0 _
                          & "|^+~RR" & 503.99999999999994 _
                          & "|^+~" & 468.0 & "|^+~" & 468.0 & "|^+~" & 468.0 & "|^+~" & 468.0 _
                          & "|^+~" & 468.0 & "|^+~" & 468.0 & "|^+~" & 468.0 & "|^+~" & 468.0 _
                          & "|^+~RR" & 468.0

            '列見出し行
            Dim strFormatHdr1b As String = "^+LL~" & 558.0 _
                          & "|^+~" & 378.0 _
                          & "|^+~" & 5256.0 _
                          & "|^+~B" & 3456.0 _
                          & "|^+~" & 1044.0 _
                          & "|^+~RR" & 503.99999999999994 _
                          & "|^+~" & 468.0 & "|^+~" & 468.0 & "|^+~" & 468.0 & "|^+~" & 468.0 _
                          & "|^+~" & 468.0 & "|^+~" & 468.0 & "|^+~" & 468.0 & "|^+~" & 468.0 _
                          & "|^+~RR" & 468.0

            '列見出し行
            Dim strFormatHdr1aa As String = "^+~LL" & 558.0 _
                          & "|^+~" & 378.0 _
                          & "|^+~" & 5256.0 _
                          & "|^+~" & 1152.0 _
                          & "|^+~" & 1152.0 _
                          & "|^+~" & 1152.0 _
                          & "|^+~" & 1044.0 _
                          & "|^+~RR" & 503.99999999999994 _
                          & "|^+~" & 468.0 & "|^+~" & 468.0 & "|^+~" & 468.0 & "|^+~" & 468.0 _
                          & "|^+~" & 468.0 & "|^+~" & 468.0 & "|^+~" & 468.0 & "|^+~" & 468.0 _
                          & "|^+~RR" & 468.0

            ' One full-width cell with a thick bottom rule caps the rows on pages after the first.
            ' Its 15408 twips equals the summed column widths of every row format, so all table
            ' edges line up.
            strFormatHdr3 = "^+~BB" & 15407.999999999998

            ' Format of the first data row. Tracing the first segment ">+~LLBT558": LL gives a
            ' thick left rule, B gives a thin bottom rule, T gives a thick top rule, ">"
            ' right-aligns, "~" and "+" are stripped (with "+" centring vertically), and 558
            ' remains as the column width. The 17 segments match the 17 fields built per data row.
            strFormatBody = ">+~LLBT" & 558.0 _
                           & "|^+~BT" & 378.0 _
                           & "|<+~BT" & 5256.0 _
                           & "|^+~BT" & 1152.0 _
                           & "|^+~BT" & 1152.0 _
                           & "|^+~BT" & 1152.0 _
                           & "|^+~BT" & 1044.0 _
                           & "|^+~BRRT" & 503.99999999999994 _
                           & "|^+~BT" & 468.0 & "|^+~BT" & 468.0 & "|^+~BT" & 468.0 & "|^+~BT" & 468.0 _
                           & "|^+~BT" & 468.0 & "|^+~BT" & 468.0 & "|^+~BT" & 468.0 & "|^+~BT" & 468.0 _
                           & "|^+~BRRT" & 468.0

            ' Used for the rows between the first and the last on a page: thin bottom rules and no
            ' thick top rule.
            strFormatBodyLast = ">+~LLB" & 558.0 _
                           & "|^+~B" & 378.0 _
                           & "|<+~B" & 5256.0 _
                           & "|^+~B" & 1152.0 _
                           & "|^+~B" & 1152.0 _
                           & "|^+~B" & 1152.0 _
                           & "|^+~B" & 1044.0 _
                           & "|^+~BRR" & 503.99999999999994 _
                           & "|^+~B" & 468.0 & "|^+~B" & 468.0 & "|^+~B" & 468.0 & "|^+~B" & 468.0 _
                           & "|^+~B" & 468.0 & "|^+~B" & 468.0 & "|^+~B" & 468.0 & "|^+~B" & 468.0 _
                           & "|^+~BRR" & 468.0

            ' Used for the last row of each page. BB gives every column a thick bottom rule that
            ' closes the grid.
            strFormatBodyTdd = ">+~LLBB" & 558.0 _
                           & "|^+~BB" & 378.0 _
                           & "|<+~BB" & 5256.0 _
                           & "|^+~BB" & 1152.0 _
                           & "|^+~BB" & 1152.0 _
                           & "|^+~BB" & 1152.0 _
                           & "|^+~BB" & 1044.0 _
                           & "|^+~BBRR" & 503.99999999999994 _
                           & "|^+~BB" & 468.0 & "|^+~BB" & 468.0 & "|^+~BB" & 468.0 & "|^+~BB" & 468.0 _
                           & "|^+~BB" & 468.0 & "|^+~BB" & 468.0 & "|^+~BB" & 468.0 & "|^+~BB" & 468.0 _
                           & "|^+~BBRR" & 468.0

            'フォントの設定
            fntMincho = New Font("ＭＳ 明朝", 10, GraphicsUnit.Point)
            ' The Mincho font is shared by all header and data tables. The Gothic font is used
            ' only for the title table.
            fntGothic = New Font("ＭＳ ゴシック", 18, GraphicsUnit.Point)

            'ボーダーの設定
            Dim lneTop As New C1.C1Preview.LineDef("1pt", Color.Black)
            Dim lneBottom As New C1.C1Preview.LineDef("2pt", Color.Black)

            'セルのスタイルを設定するには、テーブルを作成してセルの文字列を設定する必要があります。

            Dim pageNo As Integer = 1 'ページ番号

            ' The title and the body go in separately positioned areas. The body area starts 1 cm
            ' below the title area.
            Dim PrintArea1 As New C1.C1Preview.RenderArea
            PrintArea1.X = "1.3cm"
            PrintArea1.Y = "2.5cm"
            PrintArea1.Width = "28cm"

            C1PrintDocument1.Body.Children.Add(PrintArea1)
            ' The text after "|" goes into the second column of strFormatHead, so the version and
            ' page number print right of the title.
            strSheetTitle = "登録工種名一覧" & "|" & "Ver." & strVersionInfo & "  ( " & pageNo & " )"
            ' Line is False, so the title table gets no outer or vertical grid lines.
            PrintArea1.Children.Add(GetRenderTableKoshu(strFormatHead, strSheetTitle, fntGothic, False, "0.62cm"))

            Dim PrintArea2 As New C1.C1Preview.RenderArea
            PrintArea2.X = "1.3cm"
            PrintArea2.Y = "3.5cm"
            PrintArea2.Width = "28cm"

            C1PrintDocument1.Body.Children.Add(PrintArea2)
            ' The leading "|" leaves the narrow first column empty; the note prints in the wide
            ' second column.
            strSheetTitle = "|●印の工種は土積調査書（流用）へデータ伝送"

            PrintArea2.Children.Add(GetRenderTableKoshu(strFormatHdr1, strSheetTitle, fntMincho, False, "0.544cm"))


            strSheetTitle = "||||||土質名"
            ' Header captions are written one character per row across the following tables, so
            ' they read downward in each column. The last segment here (4212 = 9 × 468 twips)
            ' spans all nine soil columns.
            PrintArea2.Children.Add(GetRenderTableKoshu(strFormatHdr2, strSheetTitle, fntMincho, True, "0.4cm"))

            ' The soil labels skip S6, matching the data loop that never outputs strS6.
            strSheetTitle = "|適|||||S1|S2|S3|S4|S5|S7|S8|S9|S10"
            PrintArea2.Children.Add(GetRenderTableKoshu(strFormatHdr1Nob, strSheetTitle, fntMincho, True, "0.4cm"))

            strSheetTitle = "番||||単|精|砂|砂|粘|礫|岩|軟|軟|中|硬"
            PrintArea2.Children.Add(GetRenderTableKoshu(strFormatHdr1a, strSheetTitle, fntMincho, True, "0.4cm"))

            strSheetTitle = "|用||省略名称||||質|性|質|塊|岩|岩|硬|岩"
            PrintArea2.Children.Add(GetRenderTableKoshu(strFormatHdr1a, strSheetTitle, fntMincho, True, "0.4cm"))

            strSheetTitle = "||工種名称|||||土|土|土|・|Ⅰ|Ⅱ|岩|Ⅰ"
            PrintArea2.Children.Add(GetRenderTableKoshu(strFormatHdr1a, strSheetTitle, fntMincho, True, "0.4cm"))

            strSheetTitle = "|工|||||||||玉||||"
            PrintArea2.Children.Add(GetRenderTableKoshu(strFormatHdr1a, strSheetTitle, fntMincho, True, "0.4cm"))

            strSheetTitle = "号||||位|度|||||石||||"
            PrintArea2.Children.Add(GetRenderTableKoshu(strFormatHdr1b, strSheetTitle, fntMincho, True, "0.4cm"))

            strSheetTitle = "|種||画面表示|||||||混||||"
            PrintArea2.Children.Add(GetRenderTableKoshu(strFormatHdr1b, strSheetTitle, fntMincho, True, "0.4cm"))

            strSheetTitle = "|||上段名称|中段名称|下段名称|||||||り||||"
            ' This format splits the 3456-twip area into three 1152-twip columns, one for each
            ' short-name field printed in the data rows.
            PrintArea2.Children.Add(GetRenderTableKoshu(strFormatHdr1aa, strSheetTitle, fntMincho, True, "0.4cm"))

            ' Page 1 has room for 22 data rows below the header block. Positions past the last
            ' table row are still printed as blank rows so the grid reaches the bottom.
            For intKosyuIndex = 1 To 22
                ' On page 1 pageNo is 1, so the data index equals the row slot, 1 to 22.
                intDataIndex = intKosyuIndex + 28 * (pageNo - 1)
                If intDataIndex <= kosyuMaxRow Then
                    ' DataRow positions are zero-based while intDataIndex counts from 1.
                    Dim KosyuRow As DataRow = oDs.Rows(intDataIndex - 1)

                    strAllData = KosyuRow("intKosyuID").ToString & "|"
                    ' A ● goes in the second column only when strCyoshoBunrui is judged non-empty.
                    ' This ties to the note line printed above the header.
                    If isInputDbNullOrEmpty(KosyuRow("strCyoshoBunrui")) = False Then
                        strAllData += "●|"
                    Else
                        strAllData += "|"
                    End If
                    strAllData = strAllData + KosyuRow("strKosyuName") + "|"
                    strAllData = strAllData + KosyuRow("strKosyuShort1") + "|"
                    strAllData = strAllData + KosyuRow("strKosyuShort2") + "|"
                    strAllData = strAllData + KosyuRow("strKosyuShort3") + "|"
                    strAllData = strAllData + KosyuRow("strTanni") + "|"
                    strAllData = strAllData + KosyuRow("strSeido") + "|"
                    ' Each of S1 to S10 except S6 becomes one cell: "0" prints ×, "1" prints ○,
                    ' and any other value prints －. That gives nine cells for the nine soil
                    ' columns.
                    For intKosyuCol = 1 To 10
                        If (intKosyuCol = 6) Then
                            'S6は出力しない
                        ElseIf (KosyuRow("strS" & intKosyuCol.ToString).ToString) = "0" Then
                            strAllData = strAllData + "×|"
                        ElseIf (KosyuRow("strS" & intKosyuCol.ToString).ToString) = "1" Then
                            strAllData = strAllData + "○|"
                        Else
                            strAllData = strAllData + "－|"
                        End If
                    Next
                Else
                    ' A filler row with empty fields. GetRenderTableKoshu pads the text, so all 17
                    ' columns are still drawn.
                    strAllData = "|||||"
                End If
                ' The first slot takes the thick top rule, slot 22 takes the thick bottom rule,
                ' and slots 2 to 21 use the thin-bottom format.
                If intKosyuIndex = 1 Then
                    PrintArea2.Children.Add(GetRenderTableKoshu(strFormatBody, strAllData, fntMincho, True, "0.544cm"))
                ElseIf intKosyuIndex = 22 Then
                    PrintArea2.Children.Add(GetRenderTableKoshu(strFormatBodyTdd, strAllData, fntMincho, True, "0.544cm"))
                ElseIf intKosyuIndex < 22 Then
                    PrintArea2.Children.Add(GetRenderTableKoshu(strFormatBodyLast, strAllData, fntMincho, True, "0.544cm"))
                End If
            Next


            '----------------------------------------------------------------------------------
            '1ページ目が終わって２ページになった場合の設定
            '----------------------------------------------------------------------------------
            If (kosyuMaxRow > 22) Then

                ' Runs only when more rows remain than page 1 holds. Each pass emits one further
                ' page of 28 rows. The loop repeats while pageNo × 28 − 6 is still below the row
                ' count: with 60 rows, page 2 ends at row 50, so page 3 is emitted and stops at
                ' 78.
                Do
                    ' An empty text object whose BreakBefore forces the next added areas onto a
                    ' new page.
                    Dim oPage As New C1.C1Preview.RenderText
                    oPage.Text = ""
                    '区切り位置を設定する（改ページを挿入）
                    oPage.BreakBefore = C1.C1Preview.BreakEnum.Page

                    C1PrintDocument1.Body.Children.Add(oPage)

                    '2ページ目以降
                    pageNo = pageNo + 1

                    For intKosyuIndex = 1 To 28
                        ' On the first slot of each later page, fresh title and body areas are
                        ' created at the same positions as on page 1. The body area starts with
                        ' the capping line instead of the header block.
                        If intKosyuIndex = 1 Then
                            'ページ用完成
                            PrintArea1 = New C1.C1Preview.RenderArea
                            PrintArea1.X = "1.3cm"
                            PrintArea1.Y = "2.5cm"
                            PrintArea1.Width = "28cm"
                            C1PrintDocument1.Body.Children.Add(PrintArea1)
                            strSheetTitle = "登録工種名一覧" & "|" & "Ver." & strVersionInfo & "  ( " & pageNo & " )"
                            PrintArea1.Children.Add(GetRenderTableKoshu(strFormatHead, strSheetTitle, fntGothic, False, "0.62cm"))


                            PrintArea2 = New C1.C1Preview.RenderArea
                            PrintArea2.X = "1.3cm"
                            PrintArea2.Y = "3.5cm"
                            PrintArea2.Width = "28cm"

                            C1PrintDocument1.Body.Children.Add(PrintArea2)
                            strAllData = ""
                            PrintArea2.Children.Add(GetRenderTableKoshu(strFormatHdr3, strAllData, fntMincho, False, "0.544cm"))

                        End If

                        ' The −6 shifts later pages to follow page 1's 22 rows. Page 2 slots 1 to
                        ' 28 give rows 1 + 28 − 6 = 23 through 50, and page 3 gives rows 51
                        ' through 78.
                        intDataIndex = intKosyuIndex + 28 * (pageNo - 1) - 6
                        If intDataIndex <= kosyuMaxRow Then
                            Dim KosyuRow As DataRow = oDs.Rows(intDataIndex - 1)

                            strAllData = KosyuRow("intKosyuID").ToString & "|"
                            If isInputDbNullOrEmpty(KosyuRow("strCyoshoBunrui")) = False Then
                                strAllData += "●|"
                            Else
                                strAllData += "|"
                            End If
                            strAllData = strAllData + KosyuRow("strKosyuName") + "|"
                            strAllData = strAllData + KosyuRow("strKosyuShort1") + "|"
                            strAllData = strAllData + KosyuRow("strKosyuShort2") + "|"
                            strAllData = strAllData + KosyuRow("strKosyuShort3") + "|"
                            strAllData = strAllData + KosyuRow("strTanni") + "|"
                            strAllData = strAllData + KosyuRow("strSeido") + "|"
                            For intKosyuCol = 1 To 10
                                If (intKosyuCol = 6) Then
                                    'S6は出力しない
                                ElseIf (KosyuRow("strS" & intKosyuCol.ToString).ToString) = "0" Then
                                    strAllData = strAllData + "×|"
                                ElseIf (KosyuRow("strS" & intKosyuCol.ToString).ToString) = "1" Then
                                    strAllData = strAllData + "○|"
                                Else
                                    strAllData = strAllData + "－|"
                                End If
                            Next
                        Else
                            strAllData = "|||||"
                        End If
                        ' Only the last slot gets the thick bottom rule. Unlike page 1, no row on
                        ' these pages uses strFormatBody's thick top rule; the capping line above
                        ' takes its place.
                        If intKosyuIndex = 28 Then
                            PrintArea2.Children.Add(GetRenderTableKoshu(strFormatBodyTdd, strAllData, fntMincho, True, "0.544cm"))
                        ElseIf (intKosyuIndex < 28) Then
                            PrintArea2.Children.Add(GetRenderTableKoshu(strFormatBodyLast, strAllData, fntMincho, True, "0.544cm"))
                        End If


                    Next

                Loop While (pageNo * 28 - 6) < kosyuMaxRow
            End If
        End If

        ' Lays out all added render objects so the returned document is ready to preview or print.
        C1PrintDocument1.Generate()

        '---------------------------------------------------------------------
        'メモリ解放
        oDs.Dispose()
        '----------------------------------------------------------------------------------

        'DBクローズ
        hDbc.Close()
        oDs = Nothing
        hDbc = Nothing


        ' The document is returned even when no rows were found.
        Return C1PrintDocument1


    End Function


    ''' <summary>
    ''' Builds a one-row table whose columns come from the format segments. Cell texts come from the
    ''' matching fields of strBody. Line adds grid lines, and Hight sets the row height.
    ''' </summary>
    Public Function GetRenderTableKoshu(strBodyFormat As String, _
                                       strBody As String, _
                                       fnt As Font, _
                                       Optional ByVal Line As Boolean = True, _
                                       Optional ByVal Hight As String = "0.544cm") As C1.C1Preview.RenderTable


        '   セル内の余白
        '   描画線の太さ
        '   フォント
        '   水平方向の配置

        Dim cellInfo() As String
        Dim cellText() As String
        Dim i As Short
        Dim lLen As Integer = 0

        Dim oTable As New C1.C1Preview.RenderTable

        'Error対策で空文字を追加
        strBody = strBody & "||||||||||||||||||||||||||||||||||||||||||||||||||||||||||||"

        '文字列を"|"で分ける
        cellInfo = Split(strBody, "|")
        ' strBody was extended with a long run of "|" first. That lets cellInfo(i) exist for every
        ' format column even when the text has fewer fields, and extra columns then get empty
        ' text.
        cellText = Split(strBodyFormat, "|")

        ' The column count is set by the format string alone; extra text fields beyond it are
        ' ignored.
        For i = 0 To UBound(cellText)
            'セル内の余白 
            With oTable.CellStyle.Padding
                .Left = "0.5mm"
                .Right = "0.5mm"
            End With

            oTable.Cells(0, i).Text = cellInfo(i)
            oTable.Height = Hight

            ' When Line is True, every column gets the outer left and right rules and the thin
            ' vertical separators.
            If Line = True Then
                '描画線の太さ
                oTable.Style.GridLines.Left = New C1.C1Preview.LineDef("0.5pt", Color.Black)
                oTable.Style.GridLines.Right = New C1.C1Preview.LineDef("0.5pt", Color.Black)
                oTable.Style.GridLines.Vert = New C1.C1Preview.LineDef("0.1pt", Color.Black)

            End If


            'フォント 
            oTable.Style.Font = fnt

            ' Markers are checked and stripped one at a time so that only the width number is left
            ' for IsNumeric. An unrecognised character left in a segment keeps that column from
            ' getting a width and from being counted in the table width.
            If cellText(i) Like "*F*" Then
                'セル単位でも可能
                oTable.Cols(i).Style.Font = New Font("ＭＳ ゴシック", 11, GraphicsUnit.Point)

                cellText(i) = cellText(i).Replace("F", "")

            End If

            ' RR is stripped before the B checks, so "BRR" ends as "B" (thin bottom) and "BBRR"
            ' ends as "BB" (thick bottom).
            If cellText(i) Like "*RR*" Then
                '右罫線（太線）
                'セル単位でも可能

                oTable.Cols(i).Style.GridLines.Right = New C1.C1Preview.LineDef("1pt", Color.Black)
                cellText(i) = cellText(i).Replace("RR", "")

            End If

            If cellText(i) Like "*LL*" Then
                '左罫線（太線）
                'セル単位でも可能

                oTable.Cols(i).Style.GridLines.Left = New C1.C1Preview.LineDef("1pt", Color.Black)
                cellText(i) = cellText(i).Replace("LL", "")

            End If

            ' BB is tested first because a segment with BB also matches "*B*". Only one bottom
            ' rule is applied per column.
            If cellText(i) Like "*BB*" Then
                '下罫線（太線）
                'セル単位でも可能

                oTable.Cols(i).Style.GridLines.Bottom = New C1.C1Preview.LineDef("1pt", Color.Black)
                cellText(i) = cellText(i).Replace("BB", "")

            ElseIf cellText(i) Like "*B*" Then
                '下罫線（細線）
                'セル単位でも可能

                oTable.Cols(i).Style.GridLines.Bottom = New C1.C1Preview.LineDef("0.3pt", Color.Black)
                cellText(i) = cellText(i).Replace("B", "")

            End If

            If cellText(i) Like "*T*" Then
                '上罫線（太線）
                'セル単位でも可能

                oTable.Cols(i).Style.GridLines.Top = New C1.C1Preview.LineDef("1pt", Color.Black)
                cellText(i) = cellText(i).Replace("T", "")

            End If


            If cellText(i) Like "*>*" Then
                '文字列右寄せ
                'セル単位でも可能

                oTable.Cols(i).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                cellText(i) = cellText(i).Replace(">", "")

            End If

            If cellText(i) Like "*<*" Then
                '文字列左寄せ
                'セル単位でも可能

                oTable.Cols(i).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                cellText(i) = cellText(i).Replace("<", "")

            End If

            If cellText(i) Like "*^*" Then
                '文字列中央寄せ
                'セル単位でも可能

                oTable.Cols(i).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Center
                cellText(i) = cellText(i).Replace("^", "")

            End If

            ' "~" sets no style; it is only stripped so that the width can parse.
            If cellText(i) Like "*~*" Then

                cellText(i) = cellText(i).Replace("~", "")
            End If

            If cellText(i) Like "*+*" Then
                '文字列上下中央寄せ
                'セル単位でも可能

                oTable.Cols(i).Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                cellText(i) = cellText(i).Replace("+", "")
            End If

            If cellText(i) Like "*_*" Then
                '文字列下寄せ
                'セル単位でも可能

                oTable.Cols(i).Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Bottom
                cellText(i) = cellText(i).Replace("_", "")

            End If


            ' Widths are in twips. Val reads the leftover text as a number, for example "558"
            ' becomes 558.
            If IsNumeric(cellText(i)) = True Then
                oTable.Cols(i).Width = New C1.C1Preview.Unit(Val(cellText(i)), C1.C1Preview.UnitTypeEnum.Twip)
                ' lLen is an Integer, so each running sum is rounded: 720 plus 14687.999999999998
                ' is stored as 15408.
                lLen = lLen + Val(cellText(i))
            End If

        Next
        ' The table width is the rounded sum of its column widths, which keeps every row of the
        ' report the same total width.
        oTable.Width = New C1.C1Preview.Unit(lLen, C1.C1Preview.UnitTypeEnum.Twip)
        ' Columns keep the widths given in the format instead of being stretched to fill the area.
        oTable.StretchColumns = C1.C1Preview.StretchTableEnum.None
        oTable.ColumnSizingMode = C1.C1Preview.TableSizingModeEnum.Auto

        Return oTable


    End Function

End Module
