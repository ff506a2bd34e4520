' Builds and returns a landscape A4 C1 print document that tabulates, for the current planMode,
' one row per dat_Sokuten record with a nonzero intHankei against the distinct Kosyu/Doshitu
' combinations found in dat_Henshin. Rows are split 30 to a page and combinations 5 to a page, so
' every block of 30 rows is printed once for each block of 5 combinations. Each data cell comes
' from its own query on the connection opened at the start, and the Finally block closes that
' connection. When planMode is nonzero, cells that are new or changed against the highest lower
' design state are highlighted.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Module ModPrt
    ''' <summary>
    ''' The caller receives a document that has already been generated. Nothing is added to the body
    ''' when either query returns no rows, because one of the page counts is then zero.
    ''' </summary>
    Public Function PrintHenshin() As C1.C1Preview.C1PrintDocument
        Dim c1Doc As New C1.C1Preview.C1PrintDocument()
        Dim COLORPrint As Boolean

        '印刷機がカラー対応かチェック
        COLORPrint = IsCOLORPrinter("")

        '印刷用タイトル
        Dim PTitle As String
        PTitle = get_Rname("", "")

        Dim DBName As String
        DBName = "Tmp.ewj"

        Dim Ocn As OleDb.OleDbConnection '//DB接続
        ' The connection is opened before the Try, so the Finally block only runs once a
        ' connection exists.
        Ocn = OpenDatabase(DBName, GPath)
        Try

        Dim Rs1, Rs2 As DataTable
        Dim strSQL As String

        Dim HeaderTitle1, HeaderTitle2 As String
        Dim KosyuTitle1, KosyuTitle2 As String
        Dim DoshituTitle As String
        Dim SokutenTitle1, SokutenTitle2, SokutenTitleUnder2 As String
        Dim SokutenRec As String
        Dim KyokusenData1, KyokusenData2, KyokusenRec As String
        Dim KosyuMax, SokutenMax As Integer
        Dim PageMaxA, PageMaxB As Integer
        Dim i, k As Integer
        Dim j, l As Integer
        Dim m As Integer
        Dim Rs3m1 As DataTable
        Dim MaxKeisanJyotai As Integer
        Dim ColTitleColor As Color

        ' MaxKeisanJyotai is the previous design state, the largest bytSekkeijyotai below
        ' planMode. In planMode 0 it stays 0 and no comparison is made.
        If planMode <> 0 Then
            strSQL = "SELECT max(dat_KeisanJyoken.bytSekkeijyotai)"
            strSQL = strSQL & " From dat_KeisanJyoken"
            strSQL = strSQL & " where bytSekkeijyotai<" & planMode
            Using Rs1com As OleDb.OleDbCommand = New OleDb.OleDbCommand(strSQL, Ocn)
                MaxKeisanJyotai = Rs1com.ExecuteScalar()
            End Using
        End If

        ' Each row of Rs1 becomes one column pair in the table. The GROUP BY removes duplicate
        ' combinations, and the ORDER BY fixes their left-to-right order using the Kosyu and
        ' Doshitu sort fields.
        strSQL = "SELECT dat_Henshin.intKosyuID, dat_Doshitu.bytDkbn, dat_Henshin.intDoshituID, dat_Kosyu.strKosyuShort1, dat_Kosyu.strKosyuShort2, dat_Kosyu.strKosyuShort3, dat_Doshitu.strDoshituNameS"
        strSQL = strSQL & " FROM (dat_Henshin LEFT JOIN dat_Kosyu ON (dat_Henshin.intKosyuID = dat_Kosyu.intKosyuID) AND (dat_Henshin.bytSekkeijyotai = dat_Kosyu.bytSekkeijyotai)) LEFT JOIN dat_Doshitu ON (dat_Henshin.bytSekkeijyotai = dat_Doshitu.bytSekkeijyotai) AND (dat_Henshin.intDoshituID = dat_Doshitu.bytDoshituID)"
        strSQL = strSQL & " Where (((dat_Henshin.bytSekkeijyotai) = " & planMode & "))"
        strSQL = strSQL & " GROUP BY dat_Henshin.intKosyuID, dat_Doshitu.bytDkbn, dat_Henshin.intDoshituID, dat_Kosyu.strKosyuShort1, dat_Kosyu.strKosyuShort2, dat_Kosyu.strKosyuShort3, dat_Doshitu.strDoshituNameS, dat_Kosyu.intKosyuJyun, dat_Doshitu.bytDoshituJyun"
        strSQL = strSQL & " ORDER BY dat_Kosyu.intKosyuJyun, dat_Doshitu.bytDkbn, dat_Doshitu.bytDoshituJyun;"

        Rs1 = OpenRecordset(strSQL, Ocn)
        KosyuMax = Rs1.Rows.Count
        ' This is a ceiling division by 5 columns per page, so 12 combinations give 12\5 = 2, plus
        ' 1 for the remainder, which makes 3 horizontal pages.
        PageMaxA = (KosyuMax \ 5) + IIf(KosyuMax Mod 5 > 0, 1, 0)

        strSQL = "SELECT dat_Sokuten.*"
        strSQL = strSQL & " From dat_Sokuten"
        ' Stations with a zero curve radius are left out, so they never get a row.
        strSQL = strSQL & " Where (((dat_Sokuten.bytSekkeijyotai) = " & planMode & ") and ((dat_Sokuten.intHankei)<>0))"
        strSQL = strSQL & " ORDER BY dat_Sokuten.lngJyunban, dat_Sokuten.bytSekkeijyotai;"

        Rs2 = OpenRecordset(strSQL, Ocn)
        SokutenMax = Rs2.Rows.Count
        ' This is the same ceiling division with 30 rows per page, so 65 stations give 2 + 1 = 3
        ' vertical pages.
        PageMaxB = (SokutenMax \ 30) + IIf(SokutenMax Mod 30 > 0, 1, 0)

        With c1Doc.PageLayout
            .Document.DocumentInfo.Title = "偏心距離計算書"       '// タイトル設定
            .PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4       '// 用紙
            .PageSettings.Landscape = True    '// 印刷の向き
            .PageHeader = New C1.C1Preview.RenderText("偏心距離計算書")
            .PageHeader.Style.FontName = "ＭＳ ゴシック"
            .PageHeader.Style.FontSize = 18
            .PageHeader.Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left

            .PageSettings.RightMargin = 0
            ' Top and left margins are set in twips, and the right and bottom margins are zero.
            .PageSettings.TopMargin = New C1.C1Preview.Unit(1417.5, C1.C1Preview.UnitTypeEnum.Twip)
            .PageSettings.LeftMargin = New C1.C1Preview.Unit(850.5, C1.C1Preview.UnitTypeEnum.Twip)
            .PageSettings.BottomMargin = 0
        End With

        ColTitleColor = Color.Red
        ' The colour is chosen once here and used by every highlighted cell.
        If planMode <> 3 Then
            ColTitleColor = EW_P_Henkou
        Else
            ColTitleColor = EW_P_Seisan
        End If

        Dim fntTitle As Font = New Font("ＭＳ 明朝", 10, GraphicsUnit.Point)
        Dim fnt As Font = New Font("ＭＳ ゴシック", 10, GraphicsUnit.Point)

        ' In the numeric parts of the specification strings passed to GetRenderTable, 5610 equals
        ' 5 × 1122, so each of the two wide header spans sits above five of the 1122 data columns.
        ' The header and the row specifications both add up to 15147.
        HeaderTitle1 = "+~" & 1309 & _
                      "|+~" & 748 & _
                      "|^+~" & 748 & _
                      "|^+~B" & 5610 & _
                      "|^+~B" & 5610 & _
                      "|^+~" & 1122
        ' The six fields match the six parts of HeaderTitle1. The first three are blank, because
        ' they sit over the station, distance and radius columns.
        HeaderTitle2 = "|||偏 心 距 離 （ｍ）|補 正 単 距 離 （ｍ）|"
        KosyuTitle1 = ""
        KosyuTitle2 = ""
        DoshituTitle = ""

        ' The first three columns, for station, distance and radius, are shared by every row
        ' specification. The loop below and the line after it add the eleven 1122 columns: five
        ' for eccentric distance, five for corrected distance and one for remarks.
        SokutenTitle1 = "+<B" & 1309 & _
                        "|+>B" & 748 & _
                        "|+>B" & 748

        SokutenTitle2 = "+^" & 1309 & _
                        "|+^" & 748 & _
                        "|+^" & 748

        ' The sub-header row starts with the same three columns, but its ten value columns take a
        ' different format code from SokutenTitle2.
        SokutenTitleUnder2 = SokutenTitle2

        For l = 1 To 10
            SokutenTitle1 = SokutenTitle1 & _
                            "|+>B" & 1122
            SokutenTitle2 = SokutenTitle2 & _
                            "|+^" & 1122
            SokutenTitleUnder2 = SokutenTitleUnder2 & _
                            "|+^B" & 1122
        Next l
        SokutenTitle1 = SokutenTitle1 & _
                        "|+>B" & 1122
        SokutenTitle2 = SokutenTitle2 & _
                        "|+^" & 1122
        SokutenTitleUnder2 = SokutenTitleUnder2 & _
                        "|+^" & 1122

        For i = 1 To PageMaxB
            For j = 1 To PageMaxA
                ' Every page after the first one is preceded by an empty text element that forces
                ' a page break.
                If Not (i = 1 And j = 1) Then
                    Dim cbe As New C1.C1Preview.RenderText
                    cbe.Text = ""
                    cbe.BreakBefore = C1.C1Preview.BreakEnum.Page
                    c1Doc.Body.Children.Add(cbe)
                End If

                ' ページNo
                Dim rnoH1 As New C1.C1Preview.RenderText("Page：横 " & j.ToString().PadLeft(2) & "/" & _
                                                         PageMaxA.ToString().PadLeft(2) & "，縦 " & i.ToString().PadLeft(2) & "/" & _
                                                         PageMaxB.ToString().PadLeft(2), fntTitle)
                ' The page number is placed at a fixed horizontal offset in twips, on the first
                ' line of the page.
                rnoH1.X = New C1.C1Preview.Unit(12155, C1.C1Preview.UnitTypeEnum.Twip)
                rnoH1.Y = 0

                '// RenderAreaオブジェクト「エリア」の作成
                Dim rHeader As New C1.C1Preview.RenderArea
                '// RenderAreaオブジェクト「エリア」を文書本体に追加
                c1Doc.Body.Children.Add(rHeader)
                rHeader.Children.Add(rnoH1)

                Dim rnoH2 As Object = New C1.C1Preview.RenderText(PTitle, fntTitle)
                rnoH2.X = 0
                ' The title is moved down by one line height of the title font, so it prints under
                ' the page number.
                rnoH2.Y = New C1.C1Preview.Unit(TextHeight(fntTitle), C1.C1Preview.UnitTypeEnum.Pixel)
                rHeader.Children.Add(rnoH2)

                Dim rTable As New C1.C1Preview.RenderArea
                '// RenderAreaオブジェクト「エリア」を文書本体に追加
                c1Doc.Body.Children.Add(rTable)

                Dim TableR As C1.C1Preview.RenderTable = GetRenderTable(HeaderTitle1, HeaderTitle2, fntTitle, 0)
                ' Only the top border of the heading table is set here. The bottom border is added
                ' under the last heading row, further down.
                TableR.Style.GridLines.Top = New C1.C1Preview.LineDef("0.5pt", System.Drawing.Color.Black)

                rTable.Children.Add(TableR)

                ' The rows on vertical page i run from k = (i-1)*30+1 to i*30. For example, page 2
                ' covers stations 31 to 60.
                For k = ((i - 1) * 30 + 1) To (i * 30)
                    If k > SokutenMax Then
                        ' Rows past the last station are still drawn as empty rows, so every page
                        ' has 30 rows.
                        rTable.Children.Add(GetRenderTable(SokutenTitle1, "||||||||||||||||", fntTitle, 0)) '// テーブルを追加する
                    Else
                        ' The row starts with three fields: the formatted station name, the
                        ' distance and the radius.
                        SokutenRec = FormatSokutenmei(Rs2.Rows(k - 1).Item("strSokutenmei")) + "|" + Rs2.Rows(k - 1).Item("strTankyo") + "|" + CStr(Rs2.Rows(k - 1).Item("intHankei"))
                        KyokusenData1 = ""
                        ' The two leading separators, together with the one added for each column,
                        ' put the first changed value at split index 3. That is the first
                        ' eccentric-distance column of the row table.
                        KyokusenData2 = "||"
                        KyokusenRec = ""
                        ' Column indexes m = (j-1)*5+1 to j*5 pick the five combinations for
                        ' horizontal page j. For example, page 2 uses Rs1 rows 6 to 10.
                        For m = (j - 1) * 5 + 1 To (j * 5)
                            ' This lets pending window messages be processed while the many
                            ' per-cell queries run.
                            System.Windows.Forms.Application.DoEvents()

                            ' A separator is added for every column, even one with no data, so the
                            ' positions stay aligned with the table columns.
                            SokutenRec = SokutenRec & "|"
                            KyokusenData1 = KyokusenData1 & "|"
                            KyokusenData2 = KyokusenData2 & "|"
                            KyokusenRec = KyokusenRec & "|"

                            If m > KosyuMax Then
                                ' Column titles are only gathered while building the first row of
                                ' a page. They are emitted once that row's loop ends.
                                If k Mod 30 = 1 Then
                                    KosyuTitle1 = KosyuTitle1 & "|"
                                    KosyuTitle2 = KosyuTitle2 & "|"
                                    DoshituTitle = DoshituTitle & "|"
                                End If
                            Else
                                If k Mod 30 = 1 Then
                                    KosyuTitle1 = KosyuTitle1 + "|" + Rs1.Rows(m - 1).Item("strKosyuShort1")
                                    KosyuTitle2 = KosyuTitle2 + "|" + Rs1.Rows(m - 1).Item("strKosyuShort2")
                                    ' A Doshitu ID of 0 means the third heading comes from the
                                    ' Kosyu short name instead of the Doshitu name.
                                    If Rs1.Rows(m - 1).Item("intDoshituID") = 0 Then
                                        DoshituTitle = DoshituTitle + "|" + Rs1.Rows(m - 1).Item("strKosyuShort3")
                                    Else
                                        DoshituTitle = DoshituTitle + "|" + Rs1.Rows(m - 1).Item("strDoshituNameS")
                                    End If
                                End If

                                strSQL = "SELECT dat_Henshin.strHenshin, dat_Henshin.sngHTankyo"
                                strSQL = strSQL & " FROM dat_Henshin"
                                ' This looks up the one dat_Henshin record for this station's
                                ' lngJyunban and this column's combination in the current design
                                ' state.
                                strSQL = strSQL & " WHERE (((dat_Henshin.lngJyunban)=" & CStr(Rs2.Rows(k - 1).Item("lngJyunban")) & ") AND ((dat_Henshin.intKosyuID)=" & CStr(Rs1.Rows(m - 1).Item("intKosyuID")) & ") AND ((dat_Henshin.intDoshituID)=" & CStr(Rs1.Rows(m - 1).Item("intDoshituID")) & ") AND ((dat_Henshin.bytSekkeijyotai)=" & planMode & "));"

                                Dim Rs3 As DataTable = OpenRecordset(strSQL, Ocn)

                                Try
                                    If Rs3.Rows.Count > 0 Then
                                        ' This comparison block only collects values into
                                        ' KyokusenData2 and KyokusenRec, which are used to decide
                                        ' which columns get highlighted.
                                        If planMode <> 0 Then
                                            strSQL = "SELECT dat_Henshin.strHenshin, dat_Henshin.sngHTankyo"
                                            strSQL = strSQL & " FROM dat_Henshin INNER JOIN dat_Sokuten ON (dat_Henshin.lngJyunban = dat_Sokuten.lngJyunban) AND (dat_Henshin.bytSekkeijyotai = dat_Sokuten.bytSekkeijyotai)"
                                            ' The previous state is matched by station name rather
                                            ' than lngJyunban. Single quotes in the name are
                                            ' doubled so the name stays inside the SQL literal.
                                            strSQL = strSQL & " WHERE (((dat_Sokuten.strSokutenMei)='" & Replace(CStr(Rs2.Rows(k - 1).Item("strSokutenmei")), "'", "''") & "') AND ((dat_Henshin.intKosyuID)=" & CStr(Rs1.Rows(m - 1).Item("intKosyuID")) & ") AND ((dat_Henshin.intDoshituID)=" & CStr(Rs1.Rows(m - 1).Item("intDoshituID")) & ") AND ((dat_Henshin.bytSekkeijyotai)=" & CStr(MaxKeisanJyotai) & "));"

                                            Rs3m1 = OpenRecordset(strSQL, Ocn)
                                            ' When the previous state has no such record, any
                                            ' nonempty value counts as new and is marked.
                                            If Rs3m1.Rows.Count <= 0 Then
                                                ' Prefixing "" turns a null field into an empty
                                                ' string before it is compared.
                                                If "" & Rs3.Rows(0).Item("strHenshin") = "" Then
                                                    KyokusenData2 = KyokusenData2 & ""
                                                Else
                                                    KyokusenData2 = KyokusenData2 & Format(Val(Rs3.Rows(0).Item("strHenshin")), "0.00")
                                                End If
                                                If Rs3.Rows(0).Item("sngHTankyo") = 0 Then
                                                    KyokusenRec = KyokusenRec & ""
                                                Else
                                                    KyokusenRec = KyokusenRec & Format(Rs3.Rows(0).Item("sngHTankyo"), "0.00")
                                                End If
                                            Else
                                                If "" & Rs3.Rows(0).Item("strHenshin") = "" Then
                                                Else
                                                    ' A value is recorded, and so highlighted, only when
                                                    ' the text differs from the previous state. An
                                                    ' unchanged value leaves its position empty.
                                                    If Rs3.Rows(0).Item("strHenshin") <> Rs3m1.Rows(0).Item("strHenshin") Then
                                                        KyokusenData2 = KyokusenData2 & Format(Val(Rs3.Rows(0).Item("strHenshin")), "0.00")
                                                    End If
                                                End If
                                                If Rs3.Rows(0).Item("sngHTankyo") = 0 Then
                                                    KyokusenRec = KyokusenRec & ""
                                                Else
                                                    ' The corrected distance is compared numerically,
                                                    ' and a zero is never marked.
                                                    If Rs3.Rows(0).Item("sngHTankyo") <> Rs3m1.Rows(0).Item("sngHTankyo") Then
                                                        KyokusenRec = KyokusenRec & Format(Rs3.Rows(0).Item("sngHTankyo"), "0.00")
                                                    End If
                                                End If
                                            End If
                                        End If
                                        ' Eccentric distances are shown with two decimals after
                                        ' Val, so "1.5" prints as 1.50. An empty value leaves the
                                        ' cell blank.
                                        If "" & Rs3.Rows(0).Item("strHenshin") = "" Then
                                            SokutenRec = SokutenRec & ""
                                        Else
                                            SokutenRec = SokutenRec & Format(Val(Rs3.Rows(0).Item("strHenshin")), "0.00")
                                        End If
                                        ' A zero corrected distance is printed as a blank cell
                                        ' rather than 0.00.
                                        If Rs3.Rows(0).Item("sngHTankyo") = 0 Then
                                            KyokusenData1 = KyokusenData1 & ""
                                        Else
                                            KyokusenData1 = KyokusenData1 & Format(Rs3.Rows(0).Item("sngHTankyo"), "0.00")
                                        End If
                                    End If

                                Finally
                                    ' Each per-cell table is disposed right after it is read,
                                    ' because one is opened for every station and column.
                                    If Rs3 IsNot Nothing Then
                                        Rs3.Dispose()
                                    End If
                                End Try

                            End If
                        Next m

                        If k Mod 30 = 1 Then
                            ' The collected titles are repeated twice, once under the
                            ' eccentric-distance heading and once under the corrected-distance
                            ' heading, which gives 3 + 5 + 5 + 1 columns.
                            KosyuTitle1 = "測　点|単距離|曲線" & KosyuTitle1 & KosyuTitle1 & "|備　考"
                            KosyuTitle2 = "||半径" & KosyuTitle2 & KosyuTitle2
                            ' The accumulators are cleared afterwards so the next page starts its
                            ' titles from scratch.
                            DoshituTitle = "|(m)|(m)" & DoshituTitle & DoshituTitle
                            rTable.Children.Add(GetRenderTable(SokutenTitle2, KosyuTitle1, fntTitle, 0))
                            rTable.Children.Add(GetRenderTable(SokutenTitleUnder2, KosyuTitle2, fntTitle, 0))

                            TableR = GetRenderTable(SokutenTitle2, DoshituTitle, fntTitle, 0)
                            TableR.Style.GridLines.Bottom = New C1.C1Preview.LineDef("0.5pt", System.Drawing.Color.Black)
                            rTable.Children.Add(TableR)

                            KosyuTitle1 = ""
                            KosyuTitle2 = ""
                            DoshituTitle = ""
                        End If

                        ' SokutenRec holds 8 fields and KyokusenData1 holds 5 more, which fills
                        ' columns 0 to 12. The remarks column is left empty.
                        TableR = GetRenderTable(SokutenTitle1, SokutenRec & KyokusenData1, fntTitle, 0)
                        If planMode <> 0 Then
                            ' Split position l matches table column l: 3 to 7 are eccentric
                            ' distances and 8 to 12 are corrected distances.
                            Dim KTR As String() = VB.Split(KyokusenData2 & KyokusenRec, "|")
                            For l = 0 To UBound(KTR)
                                ' Only positions that received a value in the comparison block are
                                ' styled, and the whole column of this one-row table is restyled.
                                If KTR(l) <> "" Then
                                    If COLORPrint Then
                                        TableR.Cols(l).Style.TextColor = ColTitleColor
                                    Else
                                        TableR.Cols(l).Style.Font = fnt
                                    End If
                                End If
                            Next l
                        End If
                        rTable.Children.Add(TableR)
                    End If
                Next k
            Next j
        Next i

        ' The document is laid out here, before the data tables are released and the connection is
        ' closed.
        c1Doc.Generate()
        Rs1.Dispose()
        Rs2.Dispose()

        Rs1 = Nothing
        Rs2 = Nothing
        Finally
            ' The connection is closed even when building the document throws an exception.
            Ocn.Close()
            Ocn = Nothing
        End Try

        Return c1Doc

    End Function

End Module
