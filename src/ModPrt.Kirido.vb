' Builds a landscape A4 C1PrintDocument that lists per-station cross-section areas for records
' with intKosyuID 30. Each line shows up to seven soil columns plus a row total, with 22 numbered
' lines per page, a subtotal row on every page and a grand total row on the last page. PrintKirido
' first reads the station, soil and area tables for the current planMode. It then works out the
' soil column map and the total line count, and walks the area rows and station rows with two
' forward-only cursors in the same lngJyunban order. Values that differ from strMaeData get the
' plan colour on a colour printer and bold otherwise, and PrintDate and GetRenderText supply the
' page-number line at the top of each page.
Imports C1.C1Preview
Imports System.Drawing.Printing
Imports System.Data.OleDb

Partial Module ModPrt

    '印刷（切土発生量　集計表）
    Public Function PrintKirido() As C1PrintDocument
        Dim ds1 As C1PrintDocument = New C1PrintDocument
        Dim cn As OleDbConnection
        Dim rs1, rs2 As DataTable
        Dim strHead(1) As String
        Dim strHead2(1) As String
        Dim strHead3(5) As String
        Dim F As String
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim intRowMax1 As Integer
        Dim intPage1 As Integer
        Dim intPage2 As Integer
        Dim col(6) As Integer
        ' Indices 0–6 of dblGK hold the page subtotal for each soil column, index 7 the page total
        ' of row totals and index 8 the current row's total; dblTotal carries the column subtotals
        ' across pages.
        Dim dblGK(9) As Single
        Dim dblTotal(8) As Single
        ' Change flags: abFlgT for cells of the current line, abFlgK for the page subtotal row,
        ' abFlgT2 for the grand total row; index 7 is the total column in each.
        Dim abFlgK(8) As Boolean
        Dim abFlgT(8) As Boolean
        Dim abFlgT2(8) As Boolean
        ' The printer is checked once; the result decides between coloured text and bold font for
        ' every highlighted cell.
        Dim bColorPrinter As Boolean = sdmCommon.IsCOLORPrinter("")

        Dim rtb As C1.C1Preview.RenderTable
        Dim font1 As Font
        Dim font2 As Font


        '改良色設定
        Dim kairyoColor As Color = Color.Red
        If sdmCommon.planMode <> sdmCommon.enumPlanMode.Seisan Then
            kairyoColor = sdmCommon.EW_P_Henkou
        Else
            kairyoColor = sdmCommon.EW_P_Seisan
        End If


        'DBオープン
        cn = sdmCommon.OpenDatabase("Tmp.ewj", sdmCommon.GPath)
        ' Everything after the connection is opened runs inside Try, so the Finally block closes
        ' the connection even when a query or layout step throws.
        Try

        ' Stations come back in lngJyunban order, the same order as the area rows, so the station
        ' cursor only ever moves forward.
        rs1 = sdmCommon.OpenRecordset("SELECT lngJyunban, strSokutenmei, strKosyumei" _
            & " FROM dat_Sokuten Where (((bytSekkeijyotai) = " & sdmCommon.planMode & ")) ORDER BY lngJyunban", cn)

        'ページ設定
        Dim rtt As C1.C1Preview.RenderRichText = New C1.C1Preview.RenderRichText("{\rtf1\ansi\ansicpg932\deff0\deflang1033\deflangfe1041{\fonttbl {\f0\fmodern\fprq1\fcharset128 \'82\'6c\'82\'72 \'83\'53\'83\'56\'83\'62\'83\'4e;}}\uc1\pard\lang1041\ulnone\f0\fs36\'90\'d8\'93\'79\'94\'ad\'90\'b6\'97\'ca  \'8f\'57\'8c\'76\'95\'5c  \fs18 (\'90\'94\'92\'6c\'82\'cd\'95\'5c\'8c\'60\'8e\'ae\'8b\'79\'82\'d1\'91\'aa\'93\'5f\'96\'88\'92\'66\'96\'ca\'90\'cf\'93\'fc\'97\'cd\'95\'5c\'82\'c6\'98\'41\'93\'ae\'82\'b5\'82\'c4\'82\'a2\'82\'e9)\par\par\'82\'50\'81\'44\'90\'94\'92\'6c\'82\'cd\'92\'6e\'8e\'52\'93\'79\'97\'ca\'82\'c6\'82\'b7\'82\'e9\'81\'42\par\par\'82\'51\'81\'44\'89\'5e\'94\'c0\'95\'fb\'96\'40\'82\'cd\'8a\'ee\'96\'7b\'93\'49\'82\'c9\'93\'79\'90\'cf\'90\'7d\'82\'c5\'8c\'88\'92\'e8\'82\'b3\'82\'ea\'82\'e9\'81\'42\par\par}")
        With ds1.PageLayout
            .PageSettings.PaperKind = PaperKind.A4
            .PageSettings.Landscape = True
            .PageHeader = rtt
            .PageHeader.Style.TextAlignHorz = AlignHorzEnum.Left
            .PageSettings.TopMargin = "2cm"
            .PageSettings.LeftMargin = "2cm"
            .PageSettings.RightMargin = 0
            .PageSettings.BottomMargin = 0
            .Document.DocumentInfo.Title = "切土発生量　集計表"
        End With

        'フォントを設定
        font1 = New Font("ＭＳ 明朝", 10, GraphicsUnit.Point)

        '印刷フォント(Bold)セット
        font2 = New Font("ＭＳ ゴシック", 10, FontStyle.Bold, GraphicsUnit.Point)

        'タイトル
        strHead(0) = "^" _
            & CStr(2160) & "|" _
            & "^RR" & CStr(3600) & "|" _
            & "^+~B" & CStr(7560) & "|" _
            & "^+~" & CStr(1440)

        'データ項目
        strHead(1) = "^+~" & CStr(2160) & "|" _
            & "^+~RR" & CStr(3600) & "|" _
            & "^+~" & CStr(1080) & "|" _
            & "^+~" & CStr(1080) & "|" _
            & "^+~" & CStr(1080) & "|" _
            & "^+~" & CStr(1080) & "|" _
            & "^+~" & CStr(1080) & "|" _
            & "^+~" & CStr(1080) & "|" _
            & "^+~" & CStr(1080) & "|>+~" _
            & CStr(1440)

        strHead2(0) = "測点名|工種名|土質名|合計"
        strHead2(1) = "||"

        rs2 = sdmCommon.OpenRecordset("SELECT bytDkbn, bytdoshituID, strDoshituNameS" _
            & " FROM dat_Doshitu Where (((bytSekkeijyotai) = " & sdmCommon.planMode & ")) ORDER BY bytDkbn, bytDoshitujyun", cn)

        '土質名取得
        i = 0
        ' Slots 0–3 take cut soils (bytDkbn 1) and slots 4–6 take fill soils (bytDkbn 2); a row
        ' that does not fit the current slot is held for a later slot, and the slot gets a blank
        ' header with col -1. For example, two cut soils then one fill soil give col = {a, b, -1,
        ' -1, c, …}.
        Dim rDoshitu As DataRow = rs2.Rows(i)
        For j = 0 To 6
            rDoshitu = rs2.Rows(i)

            '切土の土質
            If rDoshitu.Item("bytDkbn") = 1 And j < 4 Then
                strHead2(1) = strHead2(1) & rDoshitu.Item("strDoshituNameS") & "|"
                col(j) = rDoshitu.Item("bytDoshituID")
                i += 1

                '盛土の土質
            ElseIf rDoshitu.Item("bytDkbn") = 2 And j > 3 Then
                strHead2(1) = strHead2(1) & rDoshitu.Item("strDoshituNameS") & "|"
                col(j) = rDoshitu.Item("bytDoshituID")
                i += 1

            Else
                strHead2(1) += "|"
                col(j) = -1
            End If

            ' When all soil rows are used, j is left at the last slot filled, which the padding
            ' loop below relies on.
            If i >= rs2.Rows.Count Then
                Exit For
            End If
            Application.DoEvents()
        Next

        ' After an early exit this pads the header so it always has seven soil cells; if the loop
        ' ran to the end, j is 7 and nothing is added.
        For k = j + 1 To 6
            strHead2(1) += "|"
        Next

        strHead2(1) += "(m3)"

        '断面積データ取得
        rs2 = sdmCommon.OpenRecordset("SELECT lngJyunban, intKosyuID, intDoshituID, strDanmenseki, strMaeData" _
            & " FROM dat_danmenseki" _
            & " WHERE intKosyuID=30" _
            & " And (((bytSekkeijyotai) = " & sdmCommon.planMode & ")) ORDER BY lngjyunban, intDoshituID", cn)

        k = 1
        ' With no area rows, an empty document is returned; cn is set to Nothing so the Finally
        ' block does not close it a second time.
        If rs2.Rows.Count <= 0 Then
            cn.Close()
            rs1 = Nothing
            rs2 = Nothing
            cn = Nothing
            Return ds1
        End If

        '全行数を求める
        With rs2.Rows(0)
            j = .Item("lngJyunban")
        End With

        ' Counts printed lines: a new line starts at each new lngJyunban, and also when a soil's
        ' column does not come after the previous soil's column of the same station.
        Dim prevCol As Integer = -1
        For Each dr As DataRow In rs2.Rows
            Dim curCol As Integer = Array.IndexOf(col, CInt(dr.Item("intDoshituID")))
            ' For example, one station with soils in columns 0 and 2 takes one line, but two
            ' records of that station in column 1 take two lines, because the second column index
            ' is not greater than the first.
            If j < dr.Item("lngJyunban") Or curCol <= prevCol Then
                k += 1
            End If
            prevCol = curCol
            j = dr.Item("lngJyunban")
        Next

        ' Pages are Int(lines / 22 + 0.99); 23 lines give Int(2.035) = 2 pages and 22 lines give
        ' Int(1.99) = 1.
        intRowMax1 = k

        ' These eleven cells match a data line: number, station, work type, seven soils and total.
        ' strHead3(1) merges the first three widths (540 + 1620 + 3600 = 5760) into one label
        ' cell, so its soil columns start at index 1.
        strHead3(0) = ">+~B" & CStr(540) & "|" _
           & "<+~B" & CStr(1620) & "|" _
           & "<+~BRR" & CStr(3600) & "|" _
           & ">+~B" & CStr(1080) & "|" _
           & ">+~B" & CStr(1080) & "|" _
           & ">+~B" & CStr(1080) & "|" _
           & ">+~B" & CStr(1080) & "|" _
           & ">+~B" & CStr(1080) & "|" _
           & ">+~B" & CStr(1080) & "|" _
           & ">+~B" & CStr(1080) & "|" _
           & ">+~B" & CStr(1440)

        strHead3(1) = ">+~BRR" & CStr(5760) & "|" _
           & ">+~B" & CStr(1080) & "|" _
           & ">+~B" & CStr(1080) & "|" _
           & ">+~B" & CStr(1080) & "|" _
           & ">+~B" & CStr(1080) & "|" _
           & ">+~B" & CStr(1080) & "|" _
           & ">+~B" & CStr(1080) & "|" _
           & ">+~B" & CStr(1080) & "|" _
           & ">+~B" & CStr(1440)

        strHead3(2) = ">+~" & CStr(1080)
        strHead3(3) = ">+~" & CStr(1440)

        strHead3(4) = ">+~" & CStr(540) & "|" _
           & "<+~" & CStr(1620) & "|" _
           & "<+~" & CStr(3600) & "|" _
           & ">+~" & CStr(1080) & "|" _
           & ">+~" & CStr(1080) & "|" _
           & ">+~" & CStr(1080) & "|" _
           & ">+~" & CStr(1080) & "|" _
           & ">+~" & CStr(1080) & "|" _
           & ">+~" & CStr(1080) & "|" _
           & ">+~" & CStr(1080) & "|" _
           & ">+~" & CStr(1440)


        strHead3(5) = ">+~" & CStr(5760) & "|" _
           & ">+~" & CStr(1080) & "|" _
           & ">+~" & CStr(1080) & "|" _
           & ">+~" & CStr(1080) & "|" _
           & ">+~" & CStr(1080) & "|" _
           & ">+~" & CStr(1080) & "|" _
           & ">+~" & CStr(1080) & "|" _
           & ">+~" & CStr(1080) & "|" _
           & ">+~" & CStr(1440)


        ' intPage2 is the current page. intPage1 acts as a flag: 1 lets the current area record
        ' fill a cell on this line, and 0 stops filling until the next line.
        intPage2 = 1
        intPage1 = 1

        Dim rData1 As DataRow

        '数量データと測点データの読込位置
        Dim intPointer1 As Integer = 0
        Dim intPointer2 As Integer = 0

        Dim tComps As C1.C1Preview.RenderArea = New C1.C1Preview.RenderArea()
        ds1.Body.Children.Add(tComps)
        Dim rData2 As DataRow = rs1.Rows(intPointer1)
        Do

            '日付行を表示
            tComps.Children.Add(GetRenderText(11160, 0, PrintDate(intPage2, Int(intRowMax1 / 22 + 0.99), -1, -1), font1))
            tComps.Children.Add(New C1.C1Preview.RenderText(" "))
            tComps.Children.Add(New C1.C1Preview.RenderText(" "))

            'ヘッダー印刷
            rtb = GetRenderTable(strHead(0), strHead2(0), font1, 0)
            rtb.Style.GridLines.Top = New LineDef(New Unit("0.5pt"), Color.Black)
            tComps.Children.Add(rtb)
            rtb = GetRenderTable(strHead(1), strHead2(1), font1, 0)
            rtb.Style.GridLines.Bottom = New LineDef(New Unit("0.5pt"), Color.Black)
            tComps.Children.Add(rtb)

            ' Every page always gets 22 lines; once the data runs out, the rest are numbered blank
            ' lines, so each page has the same layout.
            For i = 1 To 22

                '分類レコード取得
                If intPointer2 < rs2.Rows.Count Then
                    rData1 = rs2.Rows(intPointer2)
                    '  データに対応する測点レコードまで進める
                    Do Until rData1.Item("lngJyunban") = rData2.Item("lngJyunban")

                        intPointer1 += 1
                        rData2 = rs1.Rows(intPointer1)

                    Loop

                    dblGK(8) = 0

                    abFlgT(7) = False
                    abFlgT2(7) = False

                    F = CStr(i + ((intPage2 - 1) * 22))

                    '1行分データまとめる
                    F = F & "|" & rData2.Item("strSokutenmei")
                    F = F & "|" & rData2.Item("strKosyumei")

                    '土質ごとにデータがあるかどうか判定
                    k = 0

                    ' Steps k from 0 to 6, emitting one cell each. A record is written only into
                    ' the cell whose col(k) equals its intDoshituID, and only while intPage1 is 1.
                    Do
                        'データ無しセル
                        F = F & "|"
                        abFlgT(k) = False

                        '土質が一致する場合
                        If rData1.Item("intDoshituID") = col(k) And intPage1 = 1 Then

                            F = F & rData1.Item("strDanmenseki")

                            dblGK(8) = dblGK(8) + Val(rData1.Item("strDanmenseki"))
                            dblGK(k) = dblGK(k) + Val(rData1.Item("strDanmenseki"))

                            ' The station number is kept in intPage1 so that the next record can
                            ' be compared with it.
                            intPage1 = rData1.Item("lngJyunban")

                            '前データと異なる（変更あり）場合、色をつける
                            If rData1.Item("strDanmenseki") <> rData1.Item("strMaeData") And sdmCommon.planMode <> sdmCommon.enumPlanMode.Moto Then
                                abFlgT(k) = True
                                abFlgT(7) = True
                                abFlgK(k) = True
                                abFlgK(7) = True
                                abFlgT2(7) = True
                            End If
                            intPointer2 += 1

                            ' If the next record belongs to the same station, it may fill a later
                            ' cell of this line. Otherwise the rest of the line stays blank, and
                            ' the record starts the next line after intPage1 is reset to 1.
                            If intPointer2 < rs2.Rows.Count Then
                                rData1 = rs2.Rows(intPointer2)
                                If intPage1 = rData1.Item("lngJyunban") Then
                                    intPage1 = 1
                                Else
                                    intPage1 = 0
                                End If
                            Else
                                ' With no records left, the remaining cells are padded up to index
                                ' 6; k then becomes 7 and the outer loop ends.
                                Do
                                    If k = 6 Then Exit Do
                                    k += 1
                                    F = F & "|"
                                    abFlgT(k) = False
                                Loop
                            End If
                        End If

                        ' Because this resets on every cell, the subtotal's total-column highlight
                        ' comes only from the subtotal loop further down.
                        abFlgK(7) = False
                        k += 1
                    Loop Until k > 6
                    ' The row total is always printed, so a line with no matching area shows 0.0.
                    F = F & "|" & Format(dblGK(8), "#,###,##0.0")

                    rtb = GetRenderTable(strHead3(0), F, font1, 0)

                    ' Soil column k sits at table column k + 3 after the number, station and
                    ' work-type cells; k = 7 is the row total.
                    If sdmCommon.planMode <> 0 Then
                        For k = 0 To 7
                            If abFlgT(k) = True Then
                                If bColorPrinter = True Then
                                    rtb.Cols(k + 3).Style.TextColor = kairyoColor
                                Else
                                    rtb.Cols(k + 3).Style.Font = font2
                                End If
                            End If
                        Next
                    End If

                    tComps.Children.Add(rtb)
                    ' The row total feeds the page total, and intPage1 is reset so that the next
                    ' line accepts the pending record.
                    dblGK(7) += dblGK(8)
                    intPage1 = 1

                    'データがないページの印刷
                Else
                    F = ""
                    'データ無しセル
                    tComps.Children.Add(GetRenderTable(strHead3(0), CStr(i + ((intPage2 - 1) * 22)), font1, 0))

                End If

                F = ""

                Application.DoEvents()
            Next

            '小計行を表示
            F = "小計"
            ' Zero subtotals print as empty cells; each column's subtotal is added to the grand
            ' total and then cleared for the next page.
            For k = 0 To 6
                F = F & "|"
                If dblGK(k) <> 0 Then
                    F = F & Format(dblGK(k), "###,##0.0")
                    If abFlgK(k) = True And sdmCommon.planMode <> 0 Then
                        abFlgK(7) = True
                        abFlgT2(k) = True
                    End If
                End If
                dblTotal(k) += dblGK(k)
                dblGK(k) = 0
                Application.DoEvents()
            Next

            F = F & "|"
            ' After the loop k is 7, so this tests the page total in dblGK(7).
            If dblGK(k) <> 0 Then
                F = F & Format(dblGK(7), "###,##0.0")
            End If
            ' The subtotal table has the merged label cell, so soil column k is table column k +
            ' 1.
            rtb = GetRenderTable(strHead3(1), F, font1, 0)
            If sdmCommon.planMode <> 0 Then
                For k = 0 To 7
                    If abFlgK(k) Then
                        If bColorPrinter = True Then
                            rtb.Cols(k + 1).Style.TextColor = kairyoColor
                        Else
                            rtb.Cols(k + 1).Style.Font = font2
                        End If
                    End If
                Next
            End If
            tComps.Children.Add(rtb)
            dblGK(7) = 0
            For k = 0 To 7
                abFlgK(k) = False
            Next

            ' Only the last page gets the grand total; other pages get an empty row of the same
            ' layout so that page heights match.
            If intPage2 = Int(intRowMax1 / 22 + 0.99) Then
                '合計行を表示
                F = "合計"
                ' The grand row total is recomputed from the column totals on each use, not
                ' accumulated.
                dblTotal(7) = 0
                For k = 0 To 6
                    dblTotal(7) = dblTotal(7) + dblTotal(k)
                    F = F & "|"
                    If dblTotal(k) <> 0 Then
                        F = F & Format(dblTotal(k), "#,###,##0.0")
                    End If
                    If abFlgT2(k) And sdmCommon.planMode <> 0 Then abFlgT2(7) = True
                Next
                F = F & "|"
                If dblTotal(7) <> 0 Then
                    F = F & Format(dblTotal(7), "###,##0.0")
                End If
                rtb = GetRenderTable(strHead3(1), F, font1, 0)
                If sdmCommon.planMode <> 0 Then
                    For k = 0 To 7
                        If abFlgT2(k) Then
                            If bColorPrinter = True Then
                                rtb.Cols(k + 1).Style.TextColor = kairyoColor
                            Else
                                rtb.Cols(k + 1).Style.Font = font2
                            End If
                        End If
                    Next
                End If
                tComps.Children.Add(rtb)

            Else
                tComps.Children.Add(GetRenderTable(strHead3(1), "||||||||", font1, 0))
            End If

            ' Stops once the pages printed cover every counted line.
            If intPage2 * 22 >= intRowMax1 Then
                Exit Do
            End If

            intPage2 = intPage2 + 1
            Application.DoEvents()

        Loop

        ' Generate lays out the document before it is returned for preview or printing.
        ds1.Generate()
        Finally
            If cn IsNot Nothing Then cn.Close()
        End Try

        Return ds1

    End Function

    'ページ番号文字列
    Public Function PrintDate(ByVal intTate As Integer, ByVal intTateMax As Integer, ByVal intYoko As Integer, ByVal intYokoMax As Integer) As String
        ' Any error shows a message box and returns Nothing.
        On Error GoTo L1

        ' The two-axis form is used only when both horizontal values differ from -1; (2, 3, -1,
        ' -1) yields the single form with " 2 /  3".
        If Not (intYoko = -1) And Not (intYokoMax = -1) Then
            Return "                Page：横 " & intYoko.ToString.PadLeft(2) & " / " & intYokoMax.ToString.PadLeft(2) & "，縦 " & intTate.ToString.PadLeft(2) & " / " & intTateMax.ToString.PadLeft(2) & vbCrLf
        End If
        Return "                   Page： " & intTate.ToString.PadLeft(2) & " / " & intTateMax.ToString.PadLeft(2) & vbCrLf

L0:
        Exit Function

L1:
        MsgBox("予期せぬエラーです。" & vbCrLf & "エラーコード：" & Str(Err.Number) & vbCrLf & Err.Description, MsgBoxStyle.Exclamation, "エラー")
        Resume L0
    End Function

    '位置指定テキスト作成
    Public Function GetRenderText(ByVal x As Integer, ByVal y As Integer, ByVal strtxt As String, ByVal fnt As Font, Optional ByVal angle As Single = 0) As C1.C1Preview.RenderText
        ' Coordinates are in twips, and the angle is applied only when nonzero, so the style's
        ' default applies otherwise.
        Dim rt As C1.C1Preview.RenderText = New C1.C1Preview.RenderText(strtxt, fnt)
        rt.X = New Unit(x, UnitTypeEnum.Twip)
        rt.Y = New Unit(y, UnitTypeEnum.Twip)
        If angle <> 0 Then
            rt.Style.TextAngle = angle
        End If
        Return rt
    End Function

End Module
