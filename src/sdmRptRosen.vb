' Builds a landscape A4 printable list of registered routes, grouped under headings for their road
' kind. PrintRosen first loads the kind codes and names into two parallel arrays, then reads the
' routes ordered by kind and number and lays them into pages of 84 slots, split into three
' side-by-side blocks of 28 slots. Each slot is a one-row table made by GetRenderRosen, which
' turns a pipe-separated format string and pipe-separated text into cells with widths, alignment
' and grid lines. The counters for the route row, the slot on the page and the extra heading and
' separator slots must stay in step, because page breaks and the end of the loop are computed from
' them. When there are no routes, Nothing is returned and no document is built.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports C1.C1Preview
Module sdmRptRosen
    ' 路線テーブルの印刷
    Public Function PrintRosen() As C1PrintDocument

        ' Every route, blank separator and kind heading takes one slot, so each page holds 84
        ' slots in three blocks of 28.
        Const lMaxKoumokuPerPage As Integer = 84

        Dim Doc As New C1PrintDocument()
        Dim adoDB As System.Data.OleDb.OleDbConnection
        Dim adoRec As DataTable
        Dim strHeader, strDetailFormat, strKubunFormat, strHeaderPos, strBody1 As String
        Dim strBody As String = ""
        ' lngMaxCount is the number of routes; lngKubunCount is how many kinds were loaded into
        ' the lookup arrays.
        Dim lngMaxCount, lngKubunCount As Integer
        Dim intPageNum As Integer         'ページ番号
        Dim column0 As Integer
        ' line11 counts slots used by headings and separators over the whole document, so intPager
        ' + line11 is the running slot number across pages.
        Dim line11 As Integer
        ' intPager is the 1-based index of the current route row; it advances once per printed
        ' slot, including blank filler slots after the last route.
        Dim intPager As Integer
        Dim lMeisai As Integer

        ' firstLine (1pt) draws the rule under the column header and the bottom edge; doubleLine
        ' (2pt) draws the top and left edges of each block.
        Dim firstLine As New LineDef("1pt", System.Drawing.Color.Black)
        Dim doubleLine As New LineDef("2pt", System.Drawing.Color.Black)
        Dim singleLine As New LineDef("0.3pt", System.Drawing.Color.Black)
        Dim dotLine As New LineDef("0.3pt", System.Drawing.Color.Black, System.Drawing.Drawing2D.DashStyle.Dot)

        '改行処理
        Dim strPrevRoadKubun As String = ""
        ' koumokuMemo and koumokuCd are parallel: index i holds the name and the code text of the
        ' same kind; ReDim(20) gives indexes 0 to 20.
        Dim koumokuMemo() As String
        ReDim koumokuMemo(20)
        Dim koumokuCd() As String
        ReDim koumokuCd(20)

        ' データベースのオープン
        adoDB = OpenDatabase(DBSysVer, GPath)

        adoRec = OpenRecordset("SELECT *" & _
                                " FROM mst_RosenKubun ORDER BY bytRoadKubun", adoDB)
        lngKubunCount = adoRec.Rows.Count
        ' Kinds arrive in code order, and each row fills the same index in both arrays.
        For lMeisai = 0 To lngKubunCount - 1
            Dim rowKubun As DataRow = adoRec.Rows(lMeisai)
            koumokuMemo(lMeisai) = CStr(rowKubun("strRoadKubunName"))
            koumokuCd(lMeisai) = CStr(rowKubun("bytRoadKubun"))
        Next

        ' レコードセットの作成
        adoRec = OpenRecordset("SELECT mst_Rosen.bytRoadKubun, intRosenNo, strRosenMei" & _
                                " FROM mst_Rosen ORDER BY mst_Rosen.bytRoadKubun, mst_Rosen.intRosenNo;", adoDB)

        ' 末尾行の取得
        lngMaxCount = adoRec.Rows.Count
        ' The document is built only when at least one route exists.
        If lngMaxCount > 0 Then

            Doc.DocumentInfo.Title = "登録路線名一覧"
            Dim layout As PageLayout = Doc.PageLayout
            layout.PageSettings.PaperKind = Printing.PaperKind.A4
            layout.PageSettings.Landscape = True

            ' ヘッダ
            layout.PageHeader = New RenderText("登録路線名一覧")
            layout.PageHeader.Style.FontName = "ＭＳ ゴシック"
            layout.PageHeader.Style.FontSize = 18
            layout.PageHeader.Style.TextAlignHorz = AlignHorzEnum.Left
            layout.PageSettings.TopMargin = "2.5cm"      '余白：上
            ' 850.5 twips is 1.5cm at 567 twips per cm, the same offset as the blocks' X.
            layout.PageSettings.LeftMargin = New Unit(850.5, UnitTypeEnum.Twips)

            layout.PageSettings.RightMargin = 0         '余白：右
            layout.PageSettings.BottomMargin = 0        '余白：下

            Dim fnt As New System.Drawing.Font("ＭＳ 明朝", 10, System.Drawing.GraphicsUnit.Point)
            Dim fntB As New System.Drawing.Font("ＭＳ 明朝", 10, System.Drawing.FontStyle.Bold)
            Dim fnt1 As New System.Drawing.Font("ＭＳ ゴシック", 12)
            Dim fnt2 As New System.Drawing.Font("ＭＳ ゴシック", 18, System.Drawing.GraphicsUnit.Point)
            ModPrt.TextHeight(fnt)

            ' Format codes are read by GetRenderRosen; "^+~B1080" means centred, vertically
            ' centred, 0.3pt bottom line and 1080 twips wide, and 1080 + 3960 = 5040 twips
            ' (8.89cm) is the width of each block.
            strHeader = "^+~B" & 1080 & "|^+~B" & 3960
            strHeaderPos = "^+~" & 2700 & "|<_F~" & 10440
            strDetailFormat = "+^B" & 1080 & "|<+B" & 3960
            strKubunFormat = "+^B" & 1080 & "|^+~B" & 3960

            intPageNum = 1
            ' The three blocks of the current page; body2 and body3 are cleared in slot 1 and
            ' created only when the slot number reaches their range.
            Dim body1 As C1.C1Preview.RenderArea = Nothing
            Dim body2 As C1.C1Preview.RenderArea = Nothing
            Dim body3 As C1.C1Preview.RenderArea = Nothing

            '1ページ単位のページ数で印刷を行う 
            intPager = 1
            intPageNum = 1

            Do
                ' Page number area: "|( n )" leaves the 2700-twip cell empty and puts the number
                ' in the 10440-twip cell, drawn without grid lines.
                Dim body As New C1.C1Preview.RenderArea()
                body.X = "1.5cm"
                body.Y = "2.54cm"
                body.Width = "28cm"
                Doc.Body.Children.Add(body)
                strBody1 = "|( " & intPageNum & " )"
                body.Children.Add(GetRenderRosen(strHeaderPos, strBody1, fnt2, False))

                ' column0 is the slot on the page; it also jumps forward inside an iteration when
                ' a separator or heading takes a slot, so one iteration can use up to three slots.
                For column0 = 1 To lMaxKoumokuPerPage 'データ取得
                    Select Case column0
                        Case 1
                            body2 = Nothing
                            body3 = Nothing
                            body1 = New RenderArea()
                            body1.X = "1.5cm"
                            body1.Y = "3.5cm"
                            body1.Width = "9cm"
                            Doc.Body.Children.Add(body1)
                            strBody1 = "路線番号|路線名|"
                            ' X is given in twips and Y in points; 452pt is close to 29 rows of
                            ' 0.55cm (15.95cm), the header row plus 28 slots.
                            body1.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), New Unit(0, UnitTypeEnum.Point), New Unit(5040, UnitTypeEnum.Twips), New Unit(0, UnitTypeEnum.Point), doubleLine))
                            body1.Children.Add(GetRenderRosen(strHeader, strBody1, fnt))
                            body1.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), New Unit(15, UnitTypeEnum.Point), New Unit(5040, UnitTypeEnum.Twips), New Unit(15, UnitTypeEnum.Point), firstLine))
                            body1.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), New Unit(0, UnitTypeEnum.Point), New Unit(0, UnitTypeEnum.Twips), New Unit(452, UnitTypeEnum.Point), doubleLine))
                            body1.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), New Unit(452, UnitTypeEnum.Point), New Unit(5040, UnitTypeEnum.Twips), New Unit(452, UnitTypeEnum.Point), firstLine))
                            ' The first route's heading is written here, since the kind-change
                            ' logic below is skipped for row 1; the heading takes slot 1 and the
                            ' first route lands in slot 2.
                            If intPageNum = 1 Then
                                ' The heading is the type of the first route row.
                                strBody = "|" & koumokuMemo(Array.IndexOf(koumokuCd, adoRec.Rows(0)("bytRoadKubun").ToString()))
                                body1.Children.Add(GetRenderRosen(strKubunFormat, strBody, fnt1))
                                lMeisai = 1
                                column0 = column0 + 1
                                line11 = line11 + 1
                            End If
                        Case 27 To 29
                            ' A separator and a heading can move a row two slots on, so the middle
                            ' column is made from slot 27 once per page.
                            If body2 IsNot Nothing Then Exit Select
                            body2 = New RenderArea()
                            ' 10.39cm is 1.5cm + 8.89cm, so the middle block starts where the
                            ' 5040-twip left block ends.
                            body2.X = "10.39cm"
                            body2.Y = "3.5cm"
                            body2.Width = "9cm"
                            Doc.Body.Children.Add(body2)
                            body2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), New Unit(0, UnitTypeEnum.Point), New Unit(5040, UnitTypeEnum.Twips), New Unit(0, UnitTypeEnum.Point), doubleLine))
                            body2.Children.Add(GetRenderRosen(strHeader, strBody1, fnt))
                            body2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), New Unit(15, UnitTypeEnum.Point), New Unit(5040, UnitTypeEnum.Twips), New Unit(15, UnitTypeEnum.Point), firstLine))
                            body2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), New Unit(0, UnitTypeEnum.Point), New Unit(0, UnitTypeEnum.Twips), New Unit(452, UnitTypeEnum.Point), doubleLine))
                            body2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), New Unit(452, UnitTypeEnum.Point), New Unit(5040, UnitTypeEnum.Twips), New Unit(452, UnitTypeEnum.Point), firstLine))
                        Case 55 To 57
                            If body3 IsNot Nothing Then Exit Select
                            body3 = New RenderArea()
                            ' 19.28cm is 10.39cm + 8.89cm; only this block also draws a right edge
                            ' at 5040 twips, closing the table on the right.
                            body3.X = "19.28cm"
                            body3.Y = "3.5cm"
                            body3.Width = "9cm"
                            Doc.Body.Children.Add(body3)
                            body3.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), New Unit(0, UnitTypeEnum.Point), New Unit(5040, UnitTypeEnum.Twips), New Unit(0, UnitTypeEnum.Point), doubleLine))
                            body3.Children.Add(GetRenderRosen(strHeader, strBody1, fnt))
                            body3.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), New Unit(15, UnitTypeEnum.Point), New Unit(5040, UnitTypeEnum.Twips), New Unit(15, UnitTypeEnum.Point), firstLine))
                            body3.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), New Unit(0, UnitTypeEnum.Point), New Unit(0, UnitTypeEnum.Twips), New Unit(452, UnitTypeEnum.Point), doubleLine))
                            body3.Children.Add(New RenderLine(New Unit(5040, UnitTypeEnum.Twips), New Unit(0, UnitTypeEnum.Point), New Unit(5040, UnitTypeEnum.Twips), New Unit(452, UnitTypeEnum.Point), firstLine))
                            body3.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), New Unit(452, UnitTypeEnum.Point), New Unit(5040, UnitTypeEnum.Twips), New Unit(452, UnitTypeEnum.Point), firstLine))
                    End Select

                    ' While routes remain a real row is printed; after the last one, blank rows
                    ' fill the remaining slots so every block keeps its grid down to the bottom.
                    If intPager <= lngMaxCount Then

                        Dim rowRosen As DataRow = adoRec.Rows(intPager - 1)
                        If intPager <> 1 Then
                            ' No separator is written on the first slot of a page: on page 2 the
                            ' target is 84 × 1 + 1 = 85, so a row with intPager 81 and line11 4
                            ' starts the page without a blank line above it.
                            If Not (intPager + line11 = (lMaxKoumokuPerPage * (intPageNum - 1)) + 1) Then
                                If strPrevRoadKubun <> rowRosen("bytRoadKubun").ToString() Then
                                    strBody = "|"
                                    ' Slots 1 to 28 go to the left block, 29 to 56 to the middle
                                    ' block and 57 to 84 to the right block.
                                    If column0 <= 28 Then
                                        body1.Children.Add(GetRenderRosen(strDetailFormat, strBody, fnt))
                                        line11 = line11 + 1
                                    ElseIf column0 > 56 Then
                                        body3.Children.Add(GetRenderRosen(strDetailFormat, strBody, fnt))
                                        line11 = line11 + 1
                                    Else
                                        body2.Children.Add(GetRenderRosen(strDetailFormat, strBody, fnt))
                                        line11 = line11 + 1
                                    End If
                                    column0 = column0 + 1
                                    ' If the separator took slot 84 the page ends before the row
                                    ' prints; intPager and strPrevRoadKubun stay unchanged, so the
                                    ' same row is retried on the next page and gets its heading
                                    ' there.
                                    If column0 > lMaxKoumokuPerPage Then
                                        Exit For
                                    End If
                                End If
                            End If
                            If strPrevRoadKubun <> rowRosen("bytRoadKubun").ToString() Then
                                ' The heading text is found by matching the row's kind code text
                                ' against koumokuCd, and is printed in 12pt Gothic.
                                For lMeisai = 0 To lngKubunCount - 1
                                    If rowRosen("bytRoadKubun").ToString() = koumokuCd(lMeisai) Then
                                        strBody = "|" & koumokuMemo(lMeisai)
                                        Exit For
                                    End If
                                Next
                                lMeisai = lMeisai + 1
                                If column0 <= 28 Then
                                    body1.Children.Add(GetRenderRosen(strKubunFormat, strBody, fnt1))
                                    line11 = line11 + 1
                                ElseIf column0 > 56 Then
                                    body3.Children.Add(GetRenderRosen(strKubunFormat, strBody, fnt1))
                                    line11 = line11 + 1
                                Else
                                    body2.Children.Add(GetRenderRosen(strKubunFormat, strBody, fnt1))
                                    line11 = line11 + 1
                                End If
                                column0 = column0 + 1
                                ' A heading on the last slot ends the page like the separator above.
                                If column0 > lMaxKoumokuPerPage Then
                                    Exit For
                                End If
                            End If
                        End If
                        ' The kind is recorded only once the row is sure to print, so a page break
                        ' above leaves the kind change pending for the next page.
                        strPrevRoadKubun = rowRosen("bytRoadKubun").ToString()
                        ' PadLeft(3) right-aligns the number in three characters, e.g. 7 becomes "
                        ' 7|", and a space is put before the name.
                        strBody = rowRosen("intRosenNo").ToString().PadLeft(3) & "|"
                        strBody = strBody & " " & rowRosen("strRosenMei") + "|"
                    Else
                        strBody = "|"        ' 項目なし
                    End If

                    ' 印刷
                    If column0 <= 28 Then
                        body1.Children.Add(GetRenderRosen(strDetailFormat, strBody, fnt))
                    ElseIf column0 > 56 Then
                        body3.Children.Add(GetRenderRosen(strDetailFormat, strBody, fnt))
                    Else
                        body2.Children.Add(GetRenderRosen(strDetailFormat, strBody, fnt))
                    End If

                    ' Exit For above skips this step, so a row displaced by a page break is not
                    ' lost.
                    intPager = intPager + 1
                Next column0

                ' Stops once the pages cover all routes plus extra slots: 100 routes in 3 kinds
                ' give line11 = 1 + 2 × 2 = 5, i.e. 105 slots; page 1 (84) is too few, page 2
                ' (168) ends the loop.
                If (intPageNum * lMaxKoumokuPerPage) >= (lngMaxCount + line11) Then Exit Do
                Dim body1A As New RenderText
                body1A.Text = ""
                ' An empty text with a page break before it starts the next page before that
                ' page's areas are added.
                body1A.BreakBefore = BreakEnum.Page
                Doc.Body.Children.Add(body1A)
                intPageNum = intPageNum + 1     ' 印刷ページ数を１ページ追加

            Loop

            ' Generate lays out the pages before the document is returned to the caller.
            Doc.Generate()

            ' 終了処理
            adoRec.Dispose()
            adoDB.Close()

            adoRec = Nothing
            adoDB = Nothing
            PrintRosen = Doc
        Else
            ' データなし
            PrintRosen = Nothing
        End If

    End Function
    ''' <summary>
    ''' Builds a one-row table: the format string is split on "|" into one part per column, each
    ''' holding style codes and a width in twips, and field i of strBody fills cell i; Line adds
    ''' 0.1pt left, right and inner grid lines, and hight chooses a row height of 0.55cm or 0.5cm.
    ''' </summary>
    Public Function GetRenderRosen(ByVal strBodyFormat As String, ByVal strBody As String, ByVal fnt As System.Drawing.Font, Optional ByVal Line As Boolean = True, Optional ByVal hight As Boolean = True) As C1.C1Preview.RenderTable

        Dim tbl As New RenderTable()
        ' データをテーブルにセット
        Dim MojiMei As Short
        Dim w_str() As String
        Dim Kekk() As String
        Dim width As Integer = 0
        ' 1.データセット
        strBody = strBody & "||||||||||||||||||||||||||||||||||||||||||||||||||||||||||||"

        ' 文字列分割(1行を"|"で分解）
        w_str = Split(strBody, "|")
        Kekk = Split(strBodyFormat, "|")
        ' 各項目にデータの設定
        For MojiMei = 0 To UBound(Kekk)
            With tbl.CellStyle.Padding
                .Left = "0.5mm"
                .Right = "0.5mm"
            End With
            If hight = True Then
                tbl.Cells(0, MojiMei).Text = w_str(MojiMei)
                CType(tbl, RenderObject).Height = "0.55cm"
            Else
                tbl.Cells(0, MojiMei).Text = w_str(MojiMei)
                CType(tbl, RenderObject).Height = "0.5cm"
            End If
            If Line = True Then
                CType(tbl, RenderObject).Style.GridLines.Left = New C1.C1Preview.LineDef("0.1pt", System.Drawing.Color.Black)
                CType(tbl, RenderObject).Style.GridLines.Right = New C1.C1Preview.LineDef("0.1pt", System.Drawing.Color.Black)
                CType(tbl, RenderObject).Style.GridLines.Vert = New C1.C1Preview.LineDef("0.1pt", System.Drawing.Color.Black)
            End If
            CType(tbl, RenderObject).Style.Font = fnt
            ' Example: "<_F~10440" gets 11pt Gothic from F, bottom alignment from _, left
            ' alignment from <, and ~ is dropped, leaving "10440".
            If Kekk(MojiMei) Like "*F*" Then
                CType(tbl.Cols(MojiMei), TableVector).Style.Font = _
                    New System.Drawing.Font("ＭＳ ゴシック", 11, System.Drawing.GraphicsUnit.Point)

                Kekk(MojiMei) = Kekk(MojiMei).Replace("F", "")
            End If
            If Kekk(MojiMei) Like "*RR*" Then
                CType(tbl.Cols(MojiMei), TableVector).Style.GridLines.Right = New C1.C1Preview.LineDef("0.5pt", Color.Black)
                Kekk(MojiMei) = Kekk(MojiMei).Replace("RR", "")
            End If
            ' BB is tested before B, and its Replace removes every B, so a "BB" code gives only
            ' the 0.5pt line and never also matches the 0.3pt case.
            If Kekk(MojiMei) Like "*BB*" Then
                CType(tbl.Cols(MojiMei), TableVector).Style.GridLines.Bottom = New C1.C1Preview.LineDef("0.5pt", Color.Black)
                Kekk(MojiMei) = Kekk(MojiMei).Replace("B", "")
            ElseIf Kekk(MojiMei) Like "*B*" Then
                CType(tbl.Cols(MojiMei), TableVector).Style.GridLines.Bottom = New C1.C1Preview.LineDef("0.3pt", Color.Black)
                Kekk(MojiMei) = Kekk(MojiMei).Replace("B", "")
            End If
            If Kekk(MojiMei) Like "*T*" Then
                CType(tbl.Cols(MojiMei), TableVector).Style.GridLines.Top = New C1.C1Preview.LineDef("0.5pt", Color.Black)
                Kekk(MojiMei) = Kekk(MojiMei).Replace("T", "")
            End If

            If Kekk(MojiMei) Like "*>*" Then
                CType(tbl.Cols(MojiMei), TableVector).Style.TextAlignHorz = AlignHorzEnum.Right
                Kekk(MojiMei) = Kekk(MojiMei).Replace(">", "")
            End If
            If Kekk(MojiMei) Like "*<*" Then
                CType(tbl.Cols(MojiMei), TableVector).Style.TextAlignHorz = AlignHorzEnum.Left
                Kekk(MojiMei) = Kekk(MojiMei).Replace("<", "")
            End If
            If Kekk(MojiMei) Like "*^*" Then
                CType(tbl.Cols(MojiMei), TableVector).Style.TextAlignHorz = AlignHorzEnum.Center
                Kekk(MojiMei) = Kekk(MojiMei).Replace("^", "")
            End If
            If Kekk(MojiMei) Like "*_*" Then
                CType(tbl.Cols(MojiMei), TableVector).Style.TextAlignVert = AlignVertEnum.Bottom
                Kekk(MojiMei) = Kekk(MojiMei).Replace("_", "")
            End If
            ' ~ sets no style; it is only stripped so the width can be parsed.
            If Kekk(MojiMei) Like "*~*" Then
                Kekk(MojiMei) = Kekk(MojiMei).Replace("~", "")
            End If

            If Kekk(MojiMei) Like "*+*" Then
                CType(tbl.Cols(MojiMei), TableVector).Style.TextAlignVert = AlignVertEnum.Center
                Kekk(MojiMei) = Kekk(MojiMei).Replace("+", "")
            End If
            ' A part with a non-numeric remainder leaves its column width unset and adds nothing
            ' to the total.
            If IsNumeric(Kekk(MojiMei)) Then
                tbl.Cols(MojiMei).Width = New Unit(Val(Kekk(MojiMei)), UnitTypeEnum.Twips)
                ' 項目の幅を取得
                width = width + Val(Kekk(MojiMei))
            End If
        Next

        ' The table width is the sum of the column widths, e.g. 1080 + 3960 = 5040 twips for the
        ' detail rows.
        CType(tbl, RenderObject).Width = New Unit(width, UnitTypeEnum.Twips)

        tbl.StretchColumns = StretchTableEnum.None

        tbl.ColumnSizingMode = TableSizingModeEnum.Auto

        Return tbl

    End Function

End Module
