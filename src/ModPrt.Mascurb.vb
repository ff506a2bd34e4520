' Builds a landscape A4 print preview that plots cumulative volume (sngRuikaDoryo) against
' cumulative distance (sngRuikakyori). It also draws transfer spans as coloured horizontal bars
' and puts station labels under the chart. PrintMascurb first reads the print range and layout
' values from dat_MPrn and copies the plan's dat_JyudanRyuyo rows into the scratch table
' dat_JyudanRyuyo_Tmp. A single UPDATE then stores each row's plotted Y in lngZhyouY. It walks the
' rows in distance order, starting a new chart area when a row lies more than CountStart past the
' page origin, and collects points into a polyline that is flushed at each page end. The
' connection is closed in Finally on every exit, including the early Nothing returns.
Option Strict Off
Option Explicit On

Partial Module ModPrt
    ''' <summary>
    ''' Returns Nothing when the volume range or the maximum distance is zero, otherwise the
    ''' generated document; planMode selects the design state in every query.
    ''' </summary>
    Public Function PrintMascurb() As C1.C1Preview.C1PrintDocument
        Dim Doc As New C1.C1Preview.C1PrintDocument
        Dim dbsRyuyou As OleDb.OleDbConnection
        Dim KeyTitle As String
        Dim TmpDyn As System.Data.DataTable
        Dim temp As String
        Dim lngPrintAreaWidth As Long
        Dim lngPrevNextsngKyori As Long
        Dim lngNextsngKyori As Long
        Dim WLngYoko As Long
        Dim lngEndPoint As Long
        Dim i As Long
        Dim WRecRyuyo As System.Data.DataTable
        Dim WRecRyuyou As System.Data.DataTable
        Dim lngStartPoint As Long
        Dim PrintStartPoint As Long
        Dim lngSeigen As Long
        Dim sngDoryoMax As Single
        Dim sngDoryoMin As Single
        Dim lngPrevNext As Long
        Dim lngNext As Long
        Dim PointerY As Long
        Dim SParentY As Long
        Dim lngXStart As Long
        Dim dblScale As Double
        Dim lngBCnt As Long
        Dim lngXEnd As Long
        Dim lngPxStart As Long
        Dim RYodanNoSelectCmd As OleDb.OleDbCommand
        Dim lngKansokuTen As Long
        Dim RYodanNoDataReader As OleDb.OleDbDataReader
        Dim DCmd As OleDb.OleDbCommand
        Dim WRysako As Long            '流用用
        Dim WInt As Long                '作業用
        Dim Sql As String               '作業用SQL文
        Dim lngXPoint As Long
        Dim DrawPath As C1.C1Preview.RenderPolygon
        Dim IntPage As Integer = 1
        Dim RBSNID As Long
        Dim RENDID As Long
        Dim KC As Long
        Dim lngFirstPointX As Long
        Dim lngLastPointX As Long
        Dim StartRow As Long
        Dim PointArray As Generic.List(Of C1.C1Preview.UnitPoint)
        Dim TmpScale As Long
        Dim VDyn As System.Data.DataTable

        Dim point As Long
        ' Overwritten from dat_MPrn before use. Besides offsetting every Y coordinate, it also
        ' sets the horizontal page length through CountStart.
        Dim lngBaseLineY As Long = 284
        Dim Py As Long
        Dim PrintMaxX As Long
        '-------------------------------------------------------------------------

        KeyTitle = get_Rname("", "")

        dbsRyuyou = OpenDatabase("tmp.ewj", GPath)
        Try

        Doc.DocumentInfo.Title = "マスカーブ"
        With Doc.PageLayout
            .PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
            .PageSettings.Landscape = True
            .PageHeader = New C1.C1Preview.RenderText("マスカーブ")
            .PageHeader.Style.FontName = "ＭＳ ゴシック"
            .PageHeader.Style.FontSize = 18
            .PageHeader.Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
            .PageSettings.TopMargin = "2.5cm"
            ' 850.5 twips is 1.5 cm at 567 twips per centimetre, the unit behind all coordinates
            ' below.
            .PageSettings.LeftMargin = New C1.C1Preview.Unit(850.5, C1.C1Preview.UnitTypeEnum.Twip)
            .PageSettings.RightMargin = 0
            .PageSettings.BottomMargin = 0
        End With

        Dim TitleFont As New Font("ＭＳ 明朝", 10, GraphicsUnit.Point)
        Dim LineDef1 As New C1.C1Preview.LineDef(Color.Black)
        Dim C1E1Pen As New C1.C1Preview.LineDef("0.5pt", Color.Black, Drawing.Drawing2D.DashStyle.Dot)

        temp = "SELECT dat_MPrn.*" & _
        " From dat_MPrn" & _
        " WHERE (((dat_Mprn.bytSekkeijyotai)=" & planMode & "));"

        Using SCmd As New OleDb.OleDbCommand(temp, dbsRyuyou)
            Dim reader As OleDb.OleDbDataReader = SCmd.ExecuteReader()
            ' Read's result is not checked, so a dat_MPrn row for planMode must exist; without one
            ' the Item calls throw.
            reader.Read()
            lngStartPoint = reader.Item("lngStartJyunban")
            lngEndPoint = reader.Item("lngEndJyunban")
            If IsDBNull(reader.Item("lngYOKO2")) Then
                lngBaseLineY = 0
            Else
                lngBaseLineY = reader.Item("lngYOKO2")   '基点ライン（中央補正）
            End If
            ' A null or zero intPage lets the drawing loop break into as many pages as the data
            ' needs, while a positive value prints just that one page.
            If IsDBNull(reader.Item("intPage")) Then
                IntPage = 0
            Else
                IntPage = reader.Item("intPage")
            End If
            reader.Close()

        End Using

        '流用データ取り込み前に既存のデータを削除
        '元データの中には切り取りデータが流用されて含まれていることがある為
        '途中で演算処理をするテーブルを作成
        DCmd = dbsRyuyou.CreateCommand()
        DCmd.CommandText = "Drop Table dat_JyudanRyuyo_Tmp"
        ' The drop fails while the scratch table does not exist yet, so its error is swallowed.
        ' The table must be gone because SELECT INTO below creates it and fails if it already
        ' exists.
        Try
            DCmd.ExecuteNonQuery()
        Catch ex As Exception

        End Try

        temp = "SELECT dat_JyudanRyuyo.* INTO dat_JyudanRyuyo_Tmp" & _
        " From dat_JyudanRyuyo" & _
        " WHERE (((dat_JyudanRyuyo.bytSekkeijyotai)=" & planMode & "));"

        DCmd.CommandText = temp
        DCmd.ExecuteNonQuery()

        temp = "SELECT Max(dat_JyudanRyuyo.sngRuikaDoryo) AS MAXsngRuikaDoryo, Min(dat_JyudanRyuyo.sngRuikaDoryo) AS MINsngRuikaDoryo" & _
        " From dat_JyudanRyuyo" & _
        " WHERE (((dat_JyudanRyuyo.bytSekkeijyotai)=" & planMode & "));"

        Using SCmd As New OleDb.OleDbCommand(temp, dbsRyuyou)
            Dim reader As OleDb.OleDbDataReader = SCmd.ExecuteReader()
            If reader.HasRows = True Then
                reader.Read()
                sngDoryoMax = Format(reader.Item("MAXsngRuikaDoryo"), "0.0")
                ' The minimum is stored negated, so a range of +50.0 to -30.0 gives sngDoryoMax 50
                ' and sngDoryoMin 30, both rounded to one decimal through Format.
                sngDoryoMin = Format(-reader.Item("MINsngRuikaDoryo"), "0.0")
            End If
            reader.Close()
        End Using

        If sngDoryoMax = 0 And sngDoryoMin = 0 Then Return Nothing
        ' Chart width 24 cm; lngSeigen below is the chart height, 14 cm, both in twips.
        PrintMaxX = 567 * 24
        WInt = (sngDoryoMax + sngDoryoMin) * 100
        lngSeigen = 567 * 14
        TmpScale = WInt * 567.0 / lngSeigen
        '座標計算
        temp = "UPDATE dat_JyudanRyuyo_tmp SET dat_JyudanRyuyo_tmp.lngZhyouY = " & lngSeigen & "/ (" & CStr(sngDoryoMax * 10 + sngDoryoMin * 10) & ") * ((" & Format(sngDoryoMax, "0.0") & "- [sngruikadoryo]) * 10)"

        ' Sets lngZhyouY so the maximum volume maps to 0 and the minimum to lngSeigen. With max 50
        ' and min -30, a row at 10 gets 7938 / 800 * 400 = 3969 twips.
        Using SCmd As New OleDb.OleDbCommand(temp, dbsRyuyou)
            SCmd.ExecuteNonQuery()
        End Using

        '編集時は流用データも一緒に読み込む
        temp = "SELECT dat_JyudanRyuyo_tmp.*" & _
        " From dat_JyudanRyuyo_tmp" & _
        " WHERE (dat_JyudanRyuyo_tmp.lngJyunban Between " & lngStartPoint & " and " & lngEndPoint & ")" & _
        " ORDER BY dat_JyudanRyuyo_tmp.sngRuikakyori, dat_JyudanRyuyo_tmp.bytSokutenKubun, dat_JyudanRyuyo_tmp.lngJyunban"

        ' Only rows within the dat_MPrn Jyunban range are plotted, in distance order with ties
        ' broken by station kind and Jyunban. The page loop relies on this order.
        WRecRyuyou = OpenRecordset(temp, dbsRyuyou)

        temp = "SELECT MAX(sngRuikakyori)" & _
        " From dat_JyudanRyuyo_tmp"

        '描画の最大値を取得するため流用を含めて取得
        Dim Max As Long
        Using SCmd As New OleDb.OleDbCommand(temp, dbsRyuyou)
            ' The scalar becomes a Long before scaling, so 1234.56 turns into 1235 and then
            ' 123500; distances are handled in hundredths from here on.
            Max = SCmd.ExecuteScalar()
            Max = Max * 100
        End Using
        If Max = 0 Then Return Nothing
        Dim PointerX As Long

        Dim CountStart As Long

        ' Max becomes the span from the first plotted row to the farthest distance. PointerX is
        ' that span times 567 / 13608, which is the span divided by 24.
        With WRecRyuyou.Rows(0)
            Max = Max - .Item("sngruikakyori") * 100
            PointerX = Max * 567
            PointerX = PointerX / PrintMaxX
            ' A missing lngYOKO2 sets the base to PointerX, which makes CountStart the whole span,
            ' so everything fits on one page.
            If lngBaseLineY = 0 Then
                lngBaseLineY = PointerX
            End If
            If PointerX <> lngBaseLineY Then
                ' Max / PointerX is about 24, so CountStart is roughly lngBaseLineY * 24. For
                ' example, a span of 120000 with lngBaseLineY 2500 gives PointerX 5000 and pages
                ' of 60000 distance units.
                CountStart = lngBaseLineY * (Max / PointerX)
            Else
                CountStart = Max
            End If
        End With


        ' Transfer starts are rows with a start number, limited to kinds 1 and 2 in
        ' dat_RyuyoKankeiItiran. Vdoryo is the seven volume columns summed and formatted to one
        ' decimal for the label.
        Temp = "SELECT dat_JyudanRyuyo_tmp.intRyuyoNo1, dat_JyudanRyuyo_tmp.sngRuikakyori, dat_JyudanRyuyo_tmp.lngZhyouY, dat_JyudanRyuyo_tmp.bytRyuyohou, " & _
               "Format([sngDoryo11]+[sngDoryo12]+[sngDoryo13]+[sngDoryo14]+[sngDoryo21]+[sngDoryo22]+[sngDoryo23],'0.0') AS Vdoryo"
        Temp = Temp & " FROM dat_JyudanRyuyo_tmp INNER JOIN dat_RyuyoKankeiItiran ON (dat_JyudanRyuyo_tmp.intRyuyoNo1 = dat_RyuyoKankeiItiran.bytRyuyoBango) AND (dat_JyudanRyuyo_tmp.bytSekkeijyotai = dat_RyuyoKankeiItiran.bytSekkeijyotai)"
        Temp = Temp & " WHERE (((dat_JyudanRyuyo_tmp.intRyuyoNo1)>0) AND ((dat_JyudanRyuyo_tmp.bytSekkeijyotai)=" & planMode & ") and ((dat_RyuyoKankeiItiran.bytRyuyoKubun)=1 Or (dat_RyuyoKankeiItiran.bytRyuyoKubun)=2))"
        VDyn = OpenRecordset(Temp, dbsRyuyou)

        Temp = "SELECT dat_JyudanRyuyo_tmp.intRyuyoNo2, dat_JyudanRyuyo_tmp.sngRuikakyori, dat_JyudanRyuyo_tmp.lngZhyouY"
        Temp = Temp & " From dat_JyudanRyuyo_tmp"
        Temp = Temp & " WHERE (((dat_JyudanRyuyo_tmp.intRyuyoNo2)>0) and ((dat_JyudanRyuyo_tmp.bytSekkeijyotai) = " & planMode & "));"

        WRecRyuyo = OpenRecordset(Temp, dbsRyuyou)
        ' Keying on intRyuyoNo2 lets each start row find its end row with Rows.Find. The column
        ' must hold unique values, or setting the key throws.
        WRecRyuyo.PrimaryKey = New System.Data.DataColumn() {WRecRyuyo.Columns("intRyuyoNo2")}
        Doc.Body.Children.Add(New C1.C1Preview.RenderText(KeyTitle, TitleFont))
        Dim DrawArea As New C1.C1Preview.RenderArea
        Doc.Body.Children.Add(DrawArea)
        '開始点
        Const PintPointX As Integer = 1984
        ' PintPointX, 1984 twips (3.5 cm), is the plot's left edge. StartPoint is the row index
        ' where drawing begins.
        Dim StartPoint As Integer = 0

        If IntPage > 1 Then
            For PageCount As Integer = 0 To WRecRyuyou.Rows.Count - 1
                With WRecRyuyou.Rows(PageCount)
                    ' For page n, finds the first row more than n-1 page lengths past the first
                    ' row, and drawing starts one row earlier so the curve enters the page. If no
                    ' row is that far, drawing starts at row 0.
                    If .Item("sngruikakyori") > WRecRyuyou.Rows(0).Item("sngruikakyori") + CountStart * (IntPage - 1) / 100 Then
                        StartPoint = PageCount - 1
                        Exit For
                    End If
                End With
            Next
        End If

        ' Max is reused from here as the page origin distance, in hundredths.
        With WRecRyuyou.Rows(StartPoint)
            Max = .Item("sngruikakyori") * 100
        End With
        Dim XPOINT As Long
        Dim WRow As DataRow
        PointArray = New Generic.List(Of C1.C1Preview.UnitPoint)
        For PageCount As Integer = StartPoint To WRecRyuyou.Rows.Count - 1
            WRow = WRecRyuyou.Rows(PageCount)
            Application.DoEvents()
            ' A row more than one page length past the origin ends the page.
            If (WRow.Item("sngruikakyori") * 100 - Max) > CountStart Then
                ' With a positive IntPage only the requested page is printed.
                If IntPage > 0 Then
                    Exit For
                End If
                Dim DrawPath2 As New C1.C1Preview.RenderPolygon
                DrawPath2.Line.Points = PointArray.ToArray
                DrawPath2.Line.Closed = False
                DrawPath2.Style.ShapeLine = LineDef1
                DrawArea.Children.Add(DrawPath2)
                PointArray.Clear()

                '改ページ
                Dim WPage1 As New C1.C1Preview.RenderText
                WPage1.Text = ""
                WPage1.BreakBefore = C1.C1Preview.BreakEnum.Page
                Doc.Body.Children.Add(WPage1)

                Doc.Body.Children.Add(New C1.C1Preview.RenderText(KeyTitle, TitleFont))
                DrawArea = New C1.C1Preview.RenderArea
                Doc.Body.Children.Add(DrawArea)

                ' Stepping back makes the last row of the previous page the new origin, plotted as
                ' the first point of the new page in this same pass. The next pass returns to the
                ' row that overflowed, so the curve continues across pages.
                PageCount = PageCount - 1
                WRow = WRecRyuyou.Rows(PageCount)
                Max = WRow.Item("sngruikakyori") * 100

            End If

            ' Converts the row's offset from the origin into X twips: page width over page length
            ' times the offset, plus the left edge. With CountStart 60000, an offset of 30000
            ' lands at 6804 + 1984 = 8788.
            XPOINT = PrintMaxX / CountStart * (WRow.Item("sngruikakyori") * 100 - Max) + PintPointX - lngPxStart

            ' The origin row of each page draws that page's axes, scale labels and transfer bars.
            If Max = WRow.Item("sngruikakyori") * 100 Then

                DrawArea.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(PintPointX - lngPxStart, C1.C1Preview.UnitTypeEnum.Twip),
                                                                  New C1.C1Preview.Unit(lngBaseLineY, C1.C1Preview.UnitTypeEnum.Twip),
                                                                  New C1.C1Preview.Unit(PintPointX - lngPxStart, C1.C1Preview.UnitTypeEnum.Twip),
                                                                  New C1.C1Preview.Unit(lngSeigen + lngBaseLineY, C1.C1Preview.UnitTypeEnum.Twip), LineDef1))
                Dim WLye As Long
                ' WLye is the Y of volume 0. With max 50 and min 30 it is 7938 / 800 * 500 = 4961
                ' twips below the base.
                WLye = lngSeigen / ((sngDoryoMax * 10) + (sngDoryoMin * 10)) * (sngDoryoMax * 10) + lngBaseLineY

                DrawArea.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(PintPointX - lngPxStart, C1.C1Preview.UnitTypeEnum.Twip),
                New C1.C1Preview.Unit(WLye, C1.C1Preview.UnitTypeEnum.Twip),
                New C1.C1Preview.Unit(PrintMaxX + PintPointX - lngPxStart, C1.C1Preview.UnitTypeEnum.Twip),
                New C1.C1Preview.Unit(WLye, C1.C1Preview.UnitTypeEnum.Twip), C1E1Pen))

                DrawArea.Children.Add(GetRenderText(680, WLye - 113.4, "0.0".PadLeft(10), TitleFont, 0))
                WLye = lngBaseLineY
                DrawArea.Children.Add(GetRenderText(680, WLye - 113.4, Format(sngDoryoMax, "#0.0").PadLeft(10), TitleFont, 0))

                ' No bottom label when the minimum is 0, because the zero line then lies at the
                ' bottom and already carries the 0.0 label.
                If sngDoryoMin <> 0 Then
                    WLye = lngSeigen + lngBaseLineY
                    DrawArea.Children.Add(GetRenderText(680, WLye - 113.4, Format(-sngDoryoMin, "#0.0").PadLeft(10), TitleFont, 0))

                End If
                '流用データにより処理を分岐
                For Each Row As DataRow In VDyn.Rows
                    Dim DRow As DataRow
                    Application.DoEvents()
                    ' Pairs each start with the end row whose intRyuyoNo2 equals its intRyuyoNo1;
                    ' a start with no end is skipped.
                    DRow = WRecRyuyo.Rows.Find(Row.Item("intRyuyoNo1"))
                    If DRow Is Nothing = False Then

                        ' A bar starting before the page origin is clipped to the left edge, and
                        ' an end beyond the page is clipped to the right edge.
                        If Max > Row.Item("sngruikakyori") * 100 Then
                            lngXStart = PintPointX - lngPxStart
                        Else
                            lngXStart = PrintMaxX / CountStart * (Row.Item("sngruikakyori") * 100 - Max) + PintPointX - lngPxStart
                        End If

                        If Max + CountStart < DRow.Item("sngruikakyori") * 100 Then
                            lngXEnd = PrintMaxX + PintPointX - lngPxStart
                        Else
                            lngXEnd = PrintMaxX / CountStart * (DRow.Item("sngruikakyori") * 100 - Max) + PintPointX - lngPxStart
                        End If

                        ' Draws only when the bar overlaps the page horizontally.
                        If Not (lngXStart > PrintMaxX + PintPointX - lngPxStart _
                        Or lngXEnd < PintPointX - lngPxStart) Then
                            ' bytRyuyoHou 1 gives a blue bar labelled BD; any other value gives a
                            ' red bar labelled DT.
                            Dim LineDef0 As New C1.C1Preview.LineDef(New C1.C1Preview.Unit(5, C1.C1Preview.UnitTypeEnum.Twip),
IIf(Row.Item("bytRyuyoHou") = 1, Color.Blue, Color.Red))
                            DrawArea.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(lngXStart, C1.C1Preview.UnitTypeEnum.Twip),
                                            New C1.C1Preview.Unit(Row.Item("lngZhyouY") + lngBaseLineY, C1.C1Preview.UnitTypeEnum.Twip),
                                            New C1.C1Preview.Unit(lngXEnd, C1.C1Preview.UnitTypeEnum.Twip),
                                            New C1.C1Preview.Unit(Row.Item("lngZhyouY") + lngBaseLineY, C1.C1Preview.UnitTypeEnum.Twip), LineDef0))
                            ' The label sits 0.2 cm right of the bar start and 0.4 cm above the
                            ' start row's Y.
                            DrawArea.Children.Add(GetRenderText(lngXStart + 567 / 5, Row.Item("lngZhyouY") + lngBaseLineY - 567 * 0.4, Row.Item("intRyuyoNo1") & " " & IIf(Row.Item("bytRyuyoHou") = 1, "BD", "DT") & "(V=" & Row.Item("Vdoryo") & ")", TitleFont, 0))
                        End If
                    End If

                Next Row

                ' Both branches add the row's point, so the polyline includes the origin row.
                PointArray.Add(New C1.C1Preview.UnitPoint(New C1.C1Preview.Unit(XPOINT, C1.C1Preview.UnitTypeEnum.Twip), New C1.C1Preview.Unit(WRow.Item("lngZhyouY") + lngBaseLineY, C1.C1Preview.UnitTypeEnum.Twip)))
            Else
                PointArray.Add(New C1.C1Preview.UnitPoint(New C1.C1Preview.Unit(XPOINT, C1.C1Preview.UnitTypeEnum.Twip), New C1.C1Preview.Unit(WRow.Item("lngZhyouY") + lngBaseLineY, C1.C1Preview.UnitTypeEnum.Twip)))
            End If

            '距離標追加
            If (WRow.Item("strSokutenmei") Like "No*") And (InStr(WRow.Item("strSokutenmei"), "-") < 5 And InStr(WRow.Item("strSokutenmei"), "+") = 0) And (InStr(WRow.Item("strSokutenmei"), "仮想点") = 0) Then
                ' Labels only stations named No... that have no '+' and no 仮想点, with any hyphen
                ' within the first four characters. The text is turned 90 degrees and placed 1.5
                ' cm below the chart bottom.
                DrawArea.Children.Add(GetRenderText(XPOINT - 113.4, lngSeigen + lngBaseLineY + 850.5, FormatSokutenmei(WRow.Item("strSokutenmei")), TitleFont, 90))
            End If

        Next

        ' Flushes the points of the last page; earlier pages were flushed at each break.
        DrawPath = New C1.C1Preview.RenderPolygon
        DrawPath.Line.Points = PointArray.ToArray
        DrawPath.Line.Closed = False
        DrawPath.Style.ShapeLine = LineDef1
        DrawArea.Children.Add(DrawPath)

        Doc.Generate()

        Return Doc

        Finally
            dbsRyuyou.Close()
        End Try

    End Function

End Module
