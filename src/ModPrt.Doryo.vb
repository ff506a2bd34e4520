' Builds the earthwork volume report for the current design state (sdmCommon.planMode) as a
' landscape A4 C1PrintDocument, reading from the temporary database. One query gives the
' Kosyu/Doshitu pairs that become data columns, five per horizontal page. Another gives the
' stations that become rows, thirty per vertical page. For each station and pair, a further query
' reads the cross-section area, average area and volume. Pages are produced with the vertical page
' in the outer loop and the horizontal page in the inner loop, so running column totals are
' complete on the last vertical page. For non-zero design states, values that differ from the
' previous state are shown in colour or bold, and Option Strict Off lets late-bound DataRow values
' be compared and concatenated directly.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports C1.C1Preview

Partial Module ModPrt
    ''' <summary>
    ''' The Finally block disposes the command and tables and closes the connection whether or not
    ''' building succeeds. An exception still propagates, so the document is returned only after
    ''' Generate has run.
    ''' </summary>
    Public Function PrintDoryo() As C1PrintDocument
        Dim C1Report1 As New C1PrintDocument
        Dim Cnn As OleDbConnection
        Dim rs As DataTable
        Dim rsA As DataTable
        Dim cmd As OleDbCommand = Nothing
        Dim cnt As Integer
        Dim sql As String
        Dim Rname As String
        Dim columns As String
        Dim strHeader As String
        Dim strHeaderB As String
        Dim strPrint As String
        Dim columnnames As String
        Dim strKosyu As String
        Dim strPosition As String
        Dim strDoshitu As String
        Dim strSokutenmei As String
        Dim strAvgDanmen As String
        Dim strRisseki As String
        Dim strDiffDanmen As String
        Dim strDiffAvg As String
        Dim strDiffRisseki As String
        Dim max_Line As Integer
        Dim max_Tei As Integer
        Dim max_Count As Integer
        Dim max_Tate As Integer
        Dim k As Integer
        Dim m As Integer
        Dim m_Count_Yoko As Integer
        Dim m_Count_Tate As Integer
        Dim i As Integer
        Dim j As Integer
        Dim PrintColorFlag As Boolean
        Dim SkTextColor As Color
        Dim TextFont1 As Font
        Dim TextBoldFont1 As Font
        ' Width accumulates the grand-total volume per pair, indexed 1 to max_Count*5 by the
        ' pair's position in rs. SumRisseki holds the current page's subtotal for its five
        ' columns, indexed 1 to 5. Element 0 of both is never used.
        Dim Width(), SumRisseki(5) As Single

        'プリンタがカラー印刷かチェック
        PrintColorFlag = sdmCommon.IsCOLORPrinter("")

        Rname = get_Rname("", "")

        ' The connection is opened before Try, so the Finally block only runs once opening has
        ' succeeded.
        Cnn = sdmCommon.OpenDatabase("Tmp.ewj", sdmCommon.GPath)
        Try

        ' rs holds one row per distinct Kosyu/Doshitu pair that has area data in the current
        ' state. It is ordered by Kosyu order, then bytDkbn, then Doshitu order, and the ordering
        ' columns also appear in GROUP BY because the query is grouped.
        sql = "SELECT dat_Danmenseki.intKosyuID, dat_Doshitu.bytDkbn," & _
            " dat_Danmenseki.intDoshituID, dat_Kosyu.strKosyuShort1," & _
            " dat_Kosyu.strKosyuShort2, dat_Kosyu.strKosyuShort3," & _
            " dat_Doshitu.strDoshituNameS"
        sql = sql & " FROM (dat_Danmenseki LEFT JOIN dat_Kosyu" & _
            " ON (dat_Danmenseki.intKosyuID = dat_Kosyu.intKosyuID)" & _
            " AND (dat_Danmenseki.bytSekkeijyotai = dat_Kosyu.bytSekkeijyotai))" & _
            " LEFT JOIN dat_Doshitu" & _
            " ON (dat_Danmenseki.bytSekkeijyotai = dat_Doshitu.bytSekkeijyotai)" & _
            " AND (dat_Danmenseki.intDoshituID = dat_Doshitu.bytDoshituID)"
        sql = sql & " Where (((dat_Danmenseki.bytSekkeijyotai) = " & CStr(sdmCommon.planMode) & "))"
        sql = sql & " GROUP BY dat_Danmenseki.intKosyuID, dat_Doshitu.bytDkbn," & _
            " dat_Danmenseki.intDoshituID, dat_Kosyu.strKosyuShort1," & _
            " dat_Kosyu.strKosyuShort2, dat_Kosyu.strKosyuShort3," & _
            " dat_Doshitu.strDoshituNameS, dat_Kosyu.intKosyuJyun," & _
            " dat_Doshitu.bytDoshituJyun"
        sql = sql & " ORDER BY dat_Kosyu.intKosyuJyun, dat_Doshitu.bytDkbn," & _
            " dat_Doshitu.bytDoshituJyun;"
        rs = sdmCommon.OpenRecordset(sql, Cnn)

        max_Line = rs.Rows.Count
        ' Ceiling of max_Line / 5 gives the horizontal page count; for example, 12 pairs give 2 +
        ' 1 = 3 pages, and the last page has 3 real columns and 2 padded ones.
        max_Count = (max_Line \ 5) + IIf((max_Line Mod 5) > 0, 1, 0)
        ' Width is sized so that the padded positions on the last horizontal page can still be
        ' indexed by the total row.
        ReDim Width(max_Count * 5)

        '前回の設計状態の立積を検索するコマンド
        If sdmCommon.planMode <> 0 Then
            ' The previous state is the highest bytSekkeijyotai below planMode; for example, with
            ' states 0, 1 and 3 and planMode 3, cnt becomes 1.
            sql = "SELECT max(dat_KeisanJyoken.bytSekkeijyotai)"
            sql = sql & " From dat_KeisanJyoken"
            sql = sql & " where bytSekkeijyotai<" & CStr(sdmCommon.planMode)
            Using cmdMax As New OleDbCommand(sql, Cnn)
                cnt = CInt(cmdMax.ExecuteScalar())
            End Using
            ' The command is prepared once here and re-run for every cell with new parameter
            ' values, comparing each value against the same station, pair and distance in the
            ' previous state.
            sql = "SELECT dat_Risseki.*, dat_Sokuten.strSokutenmei"
            sql = sql & " FROM dat_Risseki INNER JOIN dat_Sokuten ON (dat_Risseki.lngJyunban = dat_Sokuten.lngJyunban) AND (dat_Risseki.bytSekkeijyotai = dat_Sokuten.bytSekkeijyotai)"
            sql = sql & " Where (dat_Risseki.bytSekkeijyotai = " & CStr(cnt) & ") and (strSokutenmei=@strSokutenmei) and (intKosyuID=@intKosyuID) and (bytDoshituID=@bytDoshituID) and dat_Sokuten.strTankyo=@strTankyo"
            cmd = New OleDbCommand(sql, Cnn)
            ' OleDb binds these parameters by position, not by name, so the Add order must match
            ' the order of the placeholders in the WHERE clause.
            cmd.Parameters.Add("@strSokutenmei", OleDbType.Char)
            cmd.Parameters.Add("@intKosyuID", OleDbType.Integer)
            cmd.Parameters.Add("@bytDoshituID", OleDbType.Integer)
            cmd.Parameters.Add("@strTankyo", OleDbType.Char)
        End If

        'テキスト色の設定
        SkTextColor = Color.Red

        ' The Red set above is always replaced here: planMode 3 uses EW_P_Seisan and every other
        ' mode uses EW_P_Henkou.
        If sdmCommon.planMode <> 3 Then
            '変更計画時
            SkTextColor = sdmCommon.EW_P_Henkou
        Else
            '成果計画時
            SkTextColor = sdmCommon.EW_P_Seisan
        End If

        ' rsA lists the stations of the current state whose lngJyunban lies between the start and
        ' end numbers in dat_KeisanJyoken, in lngJyunban order; each becomes one body row.
        sql = "SELECT dat_Sokuten.*"
        sql = sql & " FROM dat_KeisanJyoken INNER JOIN dat_Sokuten ON dat_KeisanJyoken.bytSekkeijyotai = dat_Sokuten.bytSekkeijyotai"
        sql = sql & " WHERE (((dat_Sokuten.lngJyunban) Between [lngStartJyunban] And [lngEndJyunban]) AND ((dat_Sokuten.bytSekkeijyotai)=" & CStr(sdmCommon.planMode) & "))"
        sql = sql & " ORDER BY dat_Sokuten.lngJyunban"
        rsA = sdmCommon.OpenRecordset(sql, Cnn)

        max_Tei = rsA.Rows.Count
        ' Ceiling of max_Tei / 30 gives the vertical page count; for example, 45 stations give 1 +
        ' 1 = 2 pages, the second with 15 real rows and 15 blank ones.
        max_Tate = (max_Tei \ 30) + IIf((max_Tei Mod 30) > 0, 1, 0)


        With C1Report1.PageLayout
            .Document.DocumentInfo.Title = "土量計算書"
            .PageSettings.PaperKind = Drawing.Printing.PaperKind.A4
            .PageSettings.Landscape = True
            ' タイトルを挿入
            .PageHeader = New RenderText("土量計算書")
            .PageHeader.Style.FontName = "ＭＳ ゴシック"
            .PageHeader.Style.FontSize = 18
            .PageHeader.Style.TextAlignHorz = AlignHorzEnum.Left
            .PageSettings.RightMargin = 0
            .PageSettings.TopMargin = New Unit(1417.5, UnitTypeEnum.Twips) ' 2.5cm
            .PageSettings.LeftMargin = New Unit(850.5, UnitTypeEnum.Twips) ' 1.5cm
            .PageSettings.BottomMargin = 0
        End With

        'テキストのフォント

        TextFont1 = New Font("ＭＳ 明朝", 10, GraphicsUnit.Point)
        TextBoldFont1 = New Font("ＭＳ ゴシック", 10, GraphicsUnit.Point)    ' 太字（太字表示はゴシック体）

        ' The first two widths match the station and distance cells of strPrint. Each 4600 equals
        ' 5 × 920, so each group heading spans the five data cells of its group.
        columns = "+~" & CStr(1196 * 1) & "|" _
                & "+~" & CStr(736) & "|" _
                & "^+~BB" & CStr(4600) & "|" _
                & "^+~BB" & CStr(4600) & "|" _
                & "^+~BB" & CStr(4600)
        columnnames = "||断　面　積|平　均　断　面　積|立　　積"

        strKosyu = ""
        strPosition = ""
        strDoshitu = ""
        ' A body row has 17 cells: 1196 for the station, 736 for the distance, then 15 × 920.
        ' Cells 2–6 hold area, 7–11 average area and 12–16 volume.
        strPrint = "+<B" & CStr(1196 * 1) & "|" _
                        & "+>B" & CStr(736)
        strHeader = "+^" & CStr(1196 * 1) & "|" _
                        & "+^" & CStr(736)
        ' strHeaderB starts the same as strHeader, but the loop below adds "B" to its fifteen data
        ' cells; it is used only for the strKosyuShort2 header row.
        strHeaderB = strHeader

        For i = 1 To 15
            strPrint = strPrint & "|" & "+>B" & CStr(920)
            strHeader = strHeader & "|" & "+^" & CStr(920)
            strHeaderB = strHeaderB & "|" & "+^B" & CStr(920)
        Next


        For m = 1 To max_Tate
            For k = 1 To max_Count
                ' Every page except the very first starts with an empty text that forces a page
                ' break.
                If (m = 1 And k = 1) = False Then
                    Dim oBreak As New C1.C1Preview.RenderText() ' オブジェクトの生成
                    oBreak.Text = ""
                    oBreak.BreakBefore = BreakEnum.Page
                    C1Report1.Body.Children.Add(oBreak)
                End If

                ' 小計クリア
                For i = 1 To 5
                    ' Subtotals restart on every page, while Width is never cleared and keeps
                    ' accumulating across vertical pages.
                    SumRisseki(i) = 0
                Next

                Dim r As New RenderArea()
                C1Report1.Body.Children.Add(r)

                ' テーブル上部のテキスト
                r.Children.Add(GetRenderText(11960, 0, "Page：横 " _
                    & k.ToString.PadLeft(2) _
                    & "/" & max_Count.ToString.PadLeft(2) _
                    & "，縦 " _
                    & m.ToString.PadLeft(2) _
                    & "/" & max_Tate.ToString.PadLeft(2), TextFont1, 0))
                r.Children.Add(New RenderText(" "))

                r.Children.Add(New RenderText(Rname, TextFont1))

                ' The group heading table carries the top rule of the grid.
                Dim tx1 As RenderTable = GetRenderTable(columns, columnnames, TextFont1, 0)
                tx1.Style.GridLines.Top = New LineDef("0.5pt", Color.Black)
                C1Report1.Body.Children.Add(tx1)

                ' Rows past max_Tei are filled with blank rows of 16 separators (17 empty cells),
                ' so every page has 30 rows and the subtotal sits in the same place.
                For m_Count_Tate = (m - 1) * 30 + 1 To m * 30
                    If m_Count_Tate > max_Tei Then
                        C1Report1.Body.Children.Add(GetRenderTable(strPrint, "||||||||||||||||", TextFont1, 0))
                    Else

                        '測定名・縦
                        strSokutenmei = FormatSokutenmei(rsA.Rows(m_Count_Tate - 1)("strSokutenmei")) + _
                            "|" + rsA.Rows(m_Count_Tate - 1)("strTankyo")
                        strAvgDanmen = ""
                        strRisseki = ""
                        ' The leading "|" aligns the split difference string with table columns:
                        ' "|" plus five "|value" items gives indices 0 and 1 empty and area at
                        ' 2–6. Average and volume then add five cells each, at 7–11 and 12–16.
                        strDiffDanmen = "|"
                        strDiffAvg = ""
                        strDiffRisseki = ""

                        For m_Count_Yoko = (k - 1) * 5 + 1 To k * 5

                            ' Each column appends its separator first, so a cell stays empty
                            ' whenever nothing is appended after it.
                            strSokutenmei = strSokutenmei & "|"
                            strAvgDanmen = strAvgDanmen & "|"
                            strRisseki = strRisseki & "|"
                            strDiffDanmen = strDiffDanmen & "|"
                            strDiffAvg = strDiffAvg & "|"
                            strDiffRisseki = strDiffRisseki & "|"

                            ' Padding columns beyond the last pair add only empty header cells,
                            ' and only on the first row of a vertical page.
                            If m_Count_Yoko > max_Line Then
                                If (m_Count_Tate Mod 30) = 1 Then
                                    strKosyu = strKosyu & "|"
                                    strPosition = strPosition & "|"
                                    strDoshitu = strDoshitu & "|"
                                End If
                            Else
                                With rs.Rows(m_Count_Yoko - 1)
                                    ' Header labels are collected only while building the first
                                    ' row of each vertical page, then emitted just before that
                                    ' row's body.
                                    If (m_Count_Tate Mod 30) = 1 Then
                                        strKosyu = strKosyu + "|" + .Item("strKosyuShort1")
                                        strPosition = strPosition + "|" + .Item("strKosyuShort2")
                                        ' When intDoshituID is 0, the third header row shows
                                        ' strKosyuShort3 instead of a Doshitu name.
                                        If (.Item("intDoshituID") = 0) Then
                                            strDoshitu = strDoshitu + "|" + .Item("strKosyuShort3")
                                        Else
                                            strDoshitu = strDoshitu + "|" + .Item("strDoshituNameS")
                                        End If
                                    End If

                                    ' rsB reads area and volume for this station and pair in the
                                    ' current state. The RIGHT JOIN keeps volume rows that have no
                                    ' matching area row, which leaves strDanmenseki null.
                                    sql = "SELECT dat_Danmenseki.strDanmenseki, dat_Risseki.sngRisseki, dat_Risseki.sngAvgDanmenseki, dat_Danmenseki.strMaeData"
                                    sql = sql & " FROM dat_Danmenseki RIGHT JOIN dat_Risseki ON (dat_Danmenseki.bytSekkeijyotai = dat_Risseki.bytSekkeijyotai) AND (dat_Danmenseki.lngJyunban = dat_Risseki.lngJyunban) AND (dat_Danmenseki.intKosyuID = dat_Risseki.intKosyuID) AND (dat_Danmenseki.intDoshituID = dat_Risseki.bytDoshituID)"
                                    sql = sql & " WHERE (((dat_Risseki.lngJyunban)=" & CStr(rsA.Rows(m_Count_Tate - 1)("lngJyunban")) & ")" _
                                        & " AND ((dat_Risseki.intKosyuID)=" & CStr(.Item("intKosyuID")) & ")" _
                                        & " AND ((dat_Risseki.bytDoshituID)=" & CStr(.Item("intDoshituID")) & ")" _
                                        & " AND ((dat_Risseki.bytSekkeijyotai)=" & CStr(sdmCommon.planMode) & "));"
                                    Using rsB As DataTable = sdmCommon.OpenRecordset(sql, Cnn)
                                        If rsB.Rows.Count > 0 Then
                                            With rsB.Rows(0)
                                                ' A null area leaves the area cell empty.
                                                If IsDBNull(.Item("strDanmenseki")) Then
                                                    strSokutenmei = strSokutenmei & ""
                                                Else
                                                    ' In non-zero states, an area that differs from
                                                    ' strMaeData marks that area cell as changed.
                                                    If sdmCommon.planMode <> 0 AndAlso .Item("strDanmenseki") <> .Item("strMaeData") Then
                                                        strDiffDanmen = strDiffDanmen & Format(Val(.Item("strDanmenseki")), "0.00")
                                                    End If

                                                    strSokutenmei = strSokutenmei & Format(Val(.Item("strDanmenseki")), "0.00")
                                                End If
                                                ' Only the very first station (m_Count_Tate = 1)
                                                ' gets dashes for average and volume. Continue For
                                                ' skips the previous-state lookup and the totals,
                                                ' and the Using blocks still dispose rsB.
                                                If m_Count_Tate = 1 Then
                                                    strAvgDanmen = strAvgDanmen & "－ "
                                                    strRisseki = strRisseki & "－ "
                                                    Continue For
                                                End If

                                                If sdmCommon.planMode <> 0 Then
                                                    ' Parameter values are set in the same order the
                                                    ' parameters were added.
                                                    cmd.Parameters("@strSokutenmei").Value = rsA.Rows(m_Count_Tate - 1)("strSokutenmei")
                                                    cmd.Parameters("@intKosyuID").Value = rs.Rows(m_Count_Yoko - 1)("intKosyuID")
                                                    cmd.Parameters("@bytDoshituID").Value = rs.Rows(m_Count_Yoko - 1)("intDoshituID")
                                                    cmd.Parameters("@strTankyo").Value = rsA.Rows(m_Count_Tate - 1)("strTankyo")

                                                    Using rsC As OleDbDataReader = cmd.ExecuteReader()
                                                        ' If the previous state has no matching row, any
                                                        ' non-zero average or volume counts as changed.
                                                        If Not rsC.HasRows Then
                                                            ' These late-bound comparisons against 0 rely on
                                                            ' Option Strict Off.
                                                            If .Item("sngAvgDanmenseki") = 0 Then
                                                                strDiffAvg = strDiffAvg & ""
                                                            Else
                                                                strDiffAvg = strDiffAvg & Format(.Item("sngAvgDanmenseki"), "0.00")
                                                            End If
                                                            If .Item("sngrisseki") = 0 Then
                                                                strDiffRisseki = strDiffRisseki & ""
                                                            Else
                                                                strDiffRisseki = strDiffRisseki & Format(.Item("sngrisseki"), "0.0")
                                                            End If
                                                        Else

                                                            rsC.Read()
                                                            ' A zero value is never highlighted; a non-zero
                                                            ' value is highlighted only when it differs from the
                                                            ' previous state's value.
                                                            If Not (.Item("sngAvgDanmenseki") = 0) Then
                                                                If (.Item("sngAvgDanmenseki") <> rsC("sngAvgDanmenseki")) Then
                                                                    strDiffAvg = strDiffAvg & Format(.Item("sngAvgDanmenseki"), "0.00")
                                                                End If
                                                            End If
                                                            If Not (.Item("sngrisseki") = 0) Then
                                                                If (.Item("sngrisseki") <> rsC("sngrisseki")) Then
                                                                    strDiffRisseki = strDiffRisseki & Format(.Item("sngrisseki"), "0.0")
                                                                End If
                                                            End If
                                                        End If
                                                    End Using
                                                End If

                                                ' A zero average or volume prints as an empty cell
                                                ' rather than 0.00.
                                                If .Item("sngAvgDanmenseki") = 0 Then
                                                    strAvgDanmen = strAvgDanmen & ""
                                                Else
                                                    strAvgDanmen = strAvgDanmen & Format(.Item("sngAvgDanmenseki"), "0.00")
                                                End If
                                                If .Item("sngrisseki") = 0 Then
                                                    strRisseki = strRisseki & ""
                                                Else
                                                    strRisseki = strRisseki & Format(.Item("sngrisseki"), "0.0")
                                                End If

                                                ' A zero volume adds nothing to the totals, so the
                                                ' sums are skipped.
                                                If (.Item("sngrisseki") = 0) Then
                                                    Continue For
                                                End If

                                                ' The subtotal uses the column's position within the
                                                ' page and Width uses the global pair index; for
                                                ' example, k = 2 and m_Count_Yoko = 7 add to
                                                ' SumRisseki(2) and Width(7).
                                                SumRisseki(m_Count_Yoko - (k - 1) * 5) = SumRisseki(m_Count_Yoko - (k - 1) * 5) + .Item("sngrisseki")
                                                Width(m_Count_Yoko) = Width(m_Count_Yoko) + .Item("sngrisseki")
                                            End With
                                        Else
                                            ' With no rsB row, dashes appear only on the first row
                                            ' of a vertical page; other rows keep empty cells.
                                            If m_Count_Tate Mod 30 = 1 Then
                                                strAvgDanmen = strAvgDanmen & "－ "
                                                strRisseki = strRisseki & "－ "
                                            End If
                                        End If
                                    End Using
                                End With
                            End If

                        Next m_Count_Yoko

                        If m_Count_Tate Mod 30 = 1 Then
                            ' Each label list covers five columns and is repeated for the area,
                            ' average and volume groups. The leading "|" adds one more empty cell,
                            ' so with the station and distance cells the header also has 17 cells.
                            strKosyu = "|" & strKosyu & strKosyu & strKosyu
                            ' The station and distance labels fill the first two cells of the
                            ' strKosyuShort2 header row.
                            strPosition = "測点|単距" & strPosition & strPosition & strPosition
                            strDoshitu = "|" & strDoshitu & strDoshitu & strDoshitu
                            C1Report1.Body.Children.Add(GetRenderTable(strHeader, strKosyu, TextFont1, 0))
                            C1Report1.Body.Children.Add(GetRenderTable(strHeaderB, strPosition, TextFont1, 0))
                            Dim tx2 As RenderTable = GetRenderTable(strHeader, strDoshitu, TextFont1, 0)
                            tx2.Style.GridLines.Bottom = New LineDef("0.5pt", Color.Black)
                            C1Report1.Body.Children.Add(tx2)
                            ' The lists are cleared so the next vertical page collects its labels
                            ' afresh.
                            strKosyu = ""
                            strPosition = ""
                            strDoshitu = ""
                        End If

                        ' The three strings together give the 17 cells of the strPrint layout.
                        Dim tx_Body As RenderTable = GetRenderTable(strPrint, strSokutenmei & strAvgDanmen & strRisseki, TextFont1, 0)
                        If sdmCommon.planMode <> 0 Then
                            '変更のあった列をカラーまたは太字で表示
                            Dim t = Split(strDiffDanmen & strDiffAvg & strDiffRisseki, "|")
                            ' Each non-empty element of the split string marks the table column
                            ' with the same index. For example, a changed second-column volume is
                            ' element 13 and colours or bolds Cols(13).
                            For j = 0 To UBound(t)
                                If t(j) <> "" Then
                                    If PrintColorFlag Then
                                        tx_Body.Cols(j).Style.TextColor = SkTextColor
                                    Else
                                        tx_Body.Cols(j).Style.Font = TextBoldFont1
                                    End If
                                End If
                            Next j
                        End If

                        C1Report1.Body.Children.Add(tx_Body)

                    End If
                Next m_Count_Tate

                ' The label plus 11 separators fill cells 0–11, so the five appended sums fall
                ' into the volume cells 12–16.
                strSokutenmei = "小計(" & CStr(m) & ")" & "|||||||||||"
                strAvgDanmen = "合計" & "|||||||||||"
                For i = 1 To 5
                    ' Only positive sums are printed; zero or negative sums leave the cell empty.
                    If SumRisseki(i) > 0 Then
                        strSokutenmei = strSokutenmei & "|" & Format(SumRisseki(i), "0.0")
                    Else
                        strSokutenmei = strSokutenmei & "|"
                    End If
                    ' Width is read by the global pair index, so each horizontal page totals its
                    ' own five pairs.
                    If Width(i + (k - 1) * 5) > 0 Then
                        strAvgDanmen = strAvgDanmen & "|" & Format(Width(i + (k - 1) * 5), "0.0")
                    Else
                        strAvgDanmen = strAvgDanmen & "|"
                    End If
                Next

                Dim tx3 As RenderTable = GetRenderTable(strPrint, strSokutenmei, TextFont1, 0)
                tx3.Style.GridLines.Top = New LineDef("0.5pt", Color.Black)
                tx3.Style.GridLines.Bottom = New LineDef("0.5pt", Color.Black)
                C1Report1.Body.Children.Add(tx3)

                ' The grand total is printed only on the last vertical page, because only then has
                ' Width accumulated every station.
                If m = max_Tate Then
                    Dim tx4 As RenderTable = GetRenderTable(strPrint, strAvgDanmen, TextFont1, 0)
                    tx4.Style.GridLines.Bottom = New LineDef("0.5pt", Color.Black)
                    C1Report1.Body.Children.Add(tx4)
                End If

            Next k
        Next m
        ' Generate runs inside Try, while the connection is still open and before cleanup.
        C1Report1.Generate()

        Finally
        ' Cleanup runs even if building the report throws; cmd stays Nothing when planMode is 0.
        If cmd IsNot Nothing Then
            cmd.Dispose()
        End If
        If rs IsNot Nothing Then rs.Dispose()
        If rsA IsNot Nothing Then rsA.Dispose()
        If Cnn IsNot Nothing Then Cnn.Close()

        rs = Nothing
        rsA = Nothing
        Cnn = Nothing
        End Try

        ' The returned document has already been generated.
        Return C1Report1
    End Function

End Module
