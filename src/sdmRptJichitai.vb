' Builds a landscape A4 printed list of every row in mst_City, 28 detail rows per page, out of C1
' preview render objects. PrintJitaiIchiran reads all rows once. For each page it adds a title
' area and a body area, and fills them with one-row tables built by GetRenderTableJititai. Each
' table comes from a pipe-separated format string and a pipe-separated value string matched column
' by column. Format codes set alignment, border lines, font and width in twips. An empty table
' yields Nothing instead of a document.
Imports System.Data.OleDb
Imports C1.C1Preview

Module sdmRptJichitai

    Public Function PrintJitaiIchiran() As C1PrintDocument

        Dim doc As New C1PrintDocument()
        Dim dbAccess As OleDbConnection = sdmCommon.OpenDatabase("SysConf320.ewj", sdmCommon.GPath)
        Dim dbDataSet As DataTable = Nothing
        Try
        ' Rows are later read by position, so this ORDER BY (bytCityKubun, then intCityID) fixes
        ' the printed sequence.
        dbDataSet = OpenRecordset("SELECT intCityID, strCityName, strTel, strYubin, strAddr" _
                                     & " FROM mst_City ORDER BY bytCityKubun, intCityID;", dbAccess)
        ' Drives the page count: the page loop stops once page×28 reaches this total, e.g. 57 rows
        ' gives pages 1, 2 and 3 (56 < 57, 84 >= 57).
        Dim TotalRecordCount As Integer = dbDataSet.Rows.Count

        Dim TitleFormat As String
        Dim HaderFormat As String
        Dim DetailFormat1 As String
        Dim DetailFormat2 As String
        Dim DetailFormat3 As String

        If TotalRecordCount > 0 Then

            Dim CurrentPageNumber As Integer
            Dim RecordCount As Integer
            Dim RecordNumber As Integer
            Dim fntTitle As Font = New Font("ＭＳ ゴシック", 18, GraphicsUnit.Point) ' 画面、帳票上の文字のフォント
            Dim fntContents As Font = New Font("ＭＳ 明朝", 10, GraphicsUnit.Point) ' 画面、帳票上の文字のフォント
            Dim ln As LineDef = New LineDef("1pt", Color.Black)
            Dim lnBold As LineDef = New LineDef("2pt", Color.Black)

            doc.DocumentInfo.Title = "登録自治体名一覧"

            With doc.PageLayout
                .PageSettings.PaperKind = Printing.PaperKind.A4
                .PageSettings.Landscape = True
                ' 567 twips is about 1 cm (1440 twips per inch), so the margins are 2.5 cm top and
                ' 1.5 cm left.
                .PageSettings.TopMargin = New Unit(2.5 * 567, UnitTypeEnum.Twips)
                .PageSettings.LeftMargin = New Unit(1.5 * 567, UnitTypeEnum.Twips)
                .PageSettings.RightMargin = 0
                .PageSettings.BottomMargin = 0
            End With


            ' Title row: a left-aligned column 3240 twips wide, then a 2880-twip column that is
            ' left-aligned, bottom-aligned and, through F, set in 11pt Gothic for the page number.
            TitleFormat = "<~" & Int(2 * 1620) & "|<_F~" & Int(2880)

            ' Column widths total 1314+2880+1494+1152+8460 = 15300 twips; every detail format
            ' below uses the same widths so the columns line up.
            HaderFormat = "^+~T" & Int(1314) & "|^+~T" & Int(2880) & "|^+~T" & Int(1494) & "|^+~T" & Int(1152) & "|^+~T" & Int(8460)
            ' First detail row: T draws a 1pt top line under the header and B a 0.3pt bottom line;
            ' name and address are left-aligned, the rest centred.
            DetailFormat1 = "^+~BT" & Int(1314) & "|<+BT" & Int(2880) & "|^+~BT" & Int(1494) & "|^+~BT" & Int(1152) & "|<+BT" & Int(8460)
            DetailFormat2 = "^+~B" & Int(1314) & "|<+B" & Int(2880) & "|^+~B" & Int(1494) & "|^+~B" & Int(1152) & "|<+B" & Int(8460)
            ' Last row of a page: BB gives a 1pt bottom line, and RR adds a 1pt right edge on the
            ' address column.
            DetailFormat3 = "^+~BB" & Int(1314) & "|<+BB" & Int(2880) & "|^+~BB" & Int(1494) & "|^+~BB" & Int(1152) & "|<+BBRR" & Int(8460)

            Dim tmpHeader As String
            Dim tmpDetail As String

            ' ページ数
            CurrentPageNumber = 1
            Do

                Dim bodyRect As RenderArea = Nothing

                ' 行数繰り返し
                RecordCount = 1
                ' Always renders exactly 28 rows per page; positions past the last record are
                ' filled with blank cells so the grid keeps its full height.
                Do

                    Dim objRow As DataRow ' レコード

                    ' Only on a page's first row are the title and body areas created; later rows
                    ' of the page append to the same bodyRect, which must exist before the detail
                    ' branch below.
                    If RecordCount = 1 Then
                        Dim bodyTitle As New RenderArea()

                        bodyTitle.X = New Unit("1.3cm")
                        bodyTitle.Y = New Unit("2.6cm")
                        bodyTitle.Width = New Unit("28cm")
                        doc.Body.Children.Add(bodyTitle)

                        ' タイトル出力
                        tmpHeader = "登録自治体名一覧" & "|( " & CurrentPageNumber & " )"
                        ' Line is False, so the title carries no grid lines.
                        bodyTitle.Children.Add(GetRenderTableJititai(TitleFormat, tmpHeader, fntTitle, False, "0.62cm"))

                        bodyRect = New RenderArea()

                        bodyRect.X = New Unit("1.3cm")
                        bodyRect.Y = New Unit("3.65cm")
                        bodyRect.Width = New Unit("28cm")
                        doc.Body.Children.Add(bodyRect)
                        tmpHeader = "自治体番号|自治体名|電話番号|郵便番号|所在地"
                        bodyRect.Children.Add(GetRenderTableJititai(HaderFormat, tmpHeader, fntContents, True, "0.548cm"))

                    End If

                    ' Turns the page-relative row into a 1-based overall index, e.g. page 2, row 1
                    ' → 29 → Rows(28).
                    RecordNumber = RecordCount + 28 * (CurrentPageNumber - 1)
                    If RecordNumber <= TotalRecordCount Then
                        objRow = dbDataSet.Rows(RecordNumber - 1)

                        tmpDetail = objRow!intCityID.ToString & "|"
                        tmpDetail = tmpDetail + objRow!strCityName + "|"
                        tmpDetail = tmpDetail + objRow!strTel + "|"
                        tmpDetail = tmpDetail + objRow!strYubin + "|"
                        tmpDetail = tmpDetail + objRow!strAddr + "|"
                    Else
                        ' Five empty values still yield five bordered cells.
                        tmpDetail = "|||||"
                    End If

                    If RecordCount = 1 Then

                        ' Detail 1
                        bodyRect.Children.Add(GetRenderTableJititai(DetailFormat1, tmpDetail, fntContents, True, "0.548cm"))
                        ' 2pt left edge drawn once per page; 450.5pt equals 29 rows of 0.548 cm
                        ' (about 15.89 cm), the header plus 28 detail rows.
                        bodyRect.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), _
                                                    New Unit(0, UnitTypeEnum.Point), _
                                                    New Unit(0, UnitTypeEnum.Twips), _
                                                    New Unit(450.5, UnitTypeEnum.Point), _
                                                    lnBold))
                        ' 1pt line at 15290 twips, just inside the 15300-twip table width.
                        bodyRect.Children.Add(New RenderLine(New Unit(15290, UnitTypeEnum.Twips), _
                                                    New Unit(0, UnitTypeEnum.Point), _
                                                    New Unit(15290, UnitTypeEnum.Twips), _
                                                    New Unit(450.5, UnitTypeEnum.Point), _
                                                    ln))

                    ElseIf RecordCount = 28 Then
                        ' 最後

                        ' Detail 3
                        bodyRect.Children.Add(GetRenderTableJititai(DetailFormat3, tmpDetail, fntContents))

                    Else

                        ' Detail 2
                        bodyRect.Children.Add(GetRenderTableJititai(DetailFormat2, tmpDetail, fntContents))

                    End If

                    RecordCount = RecordCount + 1

                Loop Until RecordCount > 28

                ' Stops once this page has covered the last record; otherwise a page break and the
                ' next page follow.
                If CurrentPageNumber * 28 >= TotalRecordCount Then Exit Do ' 終わり

                ' 次ページへ
                Dim ohce As New RenderText()
                ohce.Text = ""
                ohce.BreakBefore = BreakEnum.Page
                doc.Body.Children.Add(ohce)

                ' ページ数
                CurrentPageNumber = CurrentPageNumber + 1

            Loop



            ' Lays out the document before it is handed back.
            doc.Generate()
            dbDataSet.Dispose()
            dbAccess.Close()
            dbDataSet = Nothing
            dbAccess = Nothing

            Return doc

        Else

            ' With no rows no document is built, so callers get Nothing.
            Return Nothing

        End If

        Finally
            ' Also runs after the Return above. On the normal path the objects were already
            ' released and set to Nothing; on the empty or exception paths they are released here.
            If dbDataSet IsNot Nothing Then dbDataSet.Dispose()
            If dbAccess IsNot Nothing Then dbAccess.Close()
        End Try

    End Function

    ''' <summary>
    ''' Builds a one-row table: each '|' segment of strBodyFormat defines a column and takes the
    ''' strBody segment at the same position.
    ''' </summary>
    Public Function GetRenderTableJititai(ByVal strBodyFormat As String, ByVal strBody As String, ByVal fnt As Font _
                               , Optional ByVal Line As Boolean = True, Optional ByVal Hight As String = "0.548cm") As RenderTable
        Dim rt As New RenderTable
        Dim strValues() As String
        Dim header As String()
        Dim i As Int16
        Dim TotalWith As Integer = 0
        ' Padding with 60 separators keeps strValues at least as long as the column list when
        ' strBody has fewer values, e.g. a two-value title.
        strBody = strBody & "||||||||||||||||||||||||||||||||||||||||||||||||||||||||||||"
        strValues = Split(strBody, "|")
        header = Split(strBodyFormat, "|")

        For i = 0 To UBound(header)

            ' Padding, height, grid lines and font apply to the whole table and are reassigned on
            ' every pass.
            rt.CellStyle.Padding.Left = New Unit("0.5mm")
            rt.CellStyle.Padding.Right = New Unit("0.5mm")

            rt.Cells(0, i).Text = strValues(i)
            rt.Height = New Unit(Hight)
            If Line Then
                rt.Style.GridLines.Left = New LineDef(New Unit("0.5pt"), Color.Black)
                rt.Style.GridLines.Right = New LineDef(New Unit("0.5pt"), Color.Black)
                rt.Style.GridLines.Vert = New LineDef(New Unit("0.1pt"), Color.Black)
            End If

            rt.Style.Font = fnt

            ' 指定されたフォントを使う
            If header(i) Like "*F*" Then
                rt.Cols(i).Style.Font = New Font("ＭＳ ゴシック", 11, GraphicsUnit.Point) ' 画面、帳票上の文字のフォント
                header(i) = header(i).Replace("F", "")
            End If

            ' 縦線の指定
            If header(i) Like "*RR*" Then
                rt.Cols(i).Style.GridLines.Right = New LineDef(New Unit("1pt"), Color.Black)
                header(i) = header(i).Replace("RR", "")
            End If

            If header(i) Like "*LL*" Then
                rt.Cols(i).Style.GridLines.Left = New LineDef(New Unit("1pt"), Color.Black)
                header(i) = header(i).Replace("LL", "")
            End If

            ' Bottom線の指定
            If header(i) Like "*BB*" Then
                rt.Cols(i).Style.GridLines.Bottom = New LineDef(New Unit("1pt"), Color.Black)
                header(i) = header(i).Replace("BB", "")
            ElseIf header(i) Like "*B*" Then

                rt.Cols(i).Style.GridLines.Bottom = New LineDef(New Unit("0.3pt"), Color.Black)
                header(i) = header(i).Replace("B", "")
            End If

            ' Top線
            If header(i) Like "*T*" Then
                rt.Cols(i).Style.GridLines.Top = New LineDef(New Unit("1pt"), Color.Black)
                header(i) = header(i).Replace("T", "")
            End If

            If header(i) Like "*>*" Then
                rt.Cols(i).Style.TextAlignHorz = AlignHorzEnum.Right
                header(i) = header(i).Replace(">", "")
            End If

            If header(i) Like "*<*" Then
                rt.Cols(i).Style.TextAlignHorz = AlignHorzEnum.Left
                header(i) = header(i).Replace("<", "")
            End If

            ' If several alignment codes are present, the later test wins: centre overrides left,
            ' which overrides right.
            If header(i) Like "*^*" Then
                rt.Cols(i).Style.TextAlignHorz = AlignHorzEnum.Center
                header(i) = header(i).Replace("^", "")
            End If

            ' ~ sets no style here; it is only removed.
            If header(i) Like "*~*" Then
                header(i) = header(i).Replace("~", "")
            End If

            If header(i) Like "*+*" Then
                rt.Cols(i).Style.TextAlignVert = AlignVertEnum.Center
                header(i) = header(i).Replace("+", "")
            End If

            If header(i) Like "*_*" Then
                rt.Cols(i).Style.TextAlignVert = AlignVertEnum.Bottom
                header(i) = header(i).Replace("_", "")
            End If

            ' A column whose leftover text is not numeric keeps its default width and adds nothing
            ' to TotalWith.
            If IsNumeric(header(i)) Then
                rt.Cols(i).Width = New Unit(Val(header(i)), UnitTypeEnum.Twips)
                TotalWith = TotalWith + Val(header(i))
            End If

        Next

        ' The table width is the sum of the column widths, e.g. 15300 twips for the header and
        ' detail rows.
        rt.Width = New Unit(TotalWith, UnitTypeEnum.Twips)

        ' Fixed sizing without stretching keeps each column at exactly its twip width.
        rt.StretchColumns = StretchTableEnum.None
        rt.ColumnSizingMode = TableSizingModeEnum.Fixed

        Return rt

    End Function
End Module
