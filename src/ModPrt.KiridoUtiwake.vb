' Builds the printed cut-earthwork breakdown table for one soil class as a C1 preview RenderArea.
' DoshituID below 7 selects the ordinary-soil layout; any other value selects the rock layout. For
' each report row, the code runs one query against dat_Risseki or dat_DosekiCyosyo in the TMP.ewj
' work database, filtered by sdmCommon.planMode and DoshituID. It sums the non-zero quantities and
' passes the row to GetRenderTable as a pipe-delimited string. Three values carry the flow: d
' holds the current row's quantity, p accumulates the total printed in the closing 切土量合計 row, and
' Ln tracks the vertical offset at which each horizontal rule is drawn. The ordinary-soil path
' also issues one UPDATE against dat_KeisanJyoken on the same connection.
Option Strict Off
Option Explicit On

Imports C1.C1Preview
Imports System.Data.OleDb

Partial Module ModPrt
    ''' <summary>
    ''' Returns a container holding a title area followed by the table body. DoshituC is the divisor
    ''' applied to the dat_DosekiCyosyo volumes and the blnMorido rows, and DoshituNM becomes the
    ''' heading of the quantity column. blnMorido chooses the data source for two ordinary-soil
    ''' rows.
    ''' </summary>
    Public Function PrintKiridoUtiwake1904(ByVal DoshituID As Integer, ByVal blnMorido As Boolean, ByVal DoshituC As Single, ByVal DoshituNM As String, ByVal blnPrev As Boolean, ByVal PgCnt As Integer) As C1.C1Preview.RenderArea
        Dim Ecn As OleDbConnection
        Dim Ers As DataTable
        Dim SQL As String
        Dim strRName As String

        ' The string returned here is printed on its own line under the title, before the table
        ' starts.
        strRName = get_Rname("", "")

        '値式ファイルをオープン
        Ecn = sdmCommon.OpenDatabase("TMP.ewj", GPath)
        Try

        ' d is reset before each report row and holds that row's quantity. p is never reset, so it
        ' collects every row's contribution for the grand total. t and q split the bulldozer
        ' excavation volume by classification code.
        Dim p As Single
        Dim d As Single
        Dim t As Single
        Dim q As Single
        ' w1 is reused. It first holds the header column specification and, from the first data
        ' row onward, the pipe-delimited cell text of the row being built. w2 and w3 stay column
        ' specifications, and o1 to o3 hold header text.
        Dim w1 As String
        Dim w2 As String
        Dim w3 As String
        Dim o1 As String
        Dim o2 As String
        Dim o3 As String

        ' Ln starts at zero and grows by one row height per table row added to rndr2. Each
        ' RenderLine is placed at Ln with a "pt" suffix, so the rules sit at the bottom edge of
        ' the row just added.
        Dim Ln As Long
        Dim ft As System.Drawing.Font = New System.Drawing.Font("ＭＳ 明朝", 10)
        Dim ftG As System.Drawing.Font = New System.Drawing.Font("ＭＳ ゴシック", 10)
        ' Every rule position is derived by adding LnH per row. The rules therefore line up with
        ' the tables only while each row table is exactly one line of this font's height tall.
        Dim LnH As Integer = TextHeight(ft)

        ' LW1 is the thin rule drawn between ordinary rows. LW2 is the heavier rule used for the
        ' header borders, section boundaries and the bottom of the total row.
        Dim LW1 As LineDef
        LW1 = New LineDef("0.1pt", Color.Black)
        Dim LW2 As LineDef
        LW2 = New LineDef("0.5pt", Color.Black)

        Dim rndr As C1.C1Preview.RenderArea
        Dim rndr1 As C1.C1Preview.RenderArea
        Dim rndr2 As C1.C1Preview.RenderArea

        ' rndr1 collects the title and the name line, and rndr2 collects the table rows and rules.
        ' Both are appended to rndr at the end, so the title always precedes the table.
        rndr1 = New C1.C1Preview.RenderArea()
        rndr2 = New C1.C1Preview.RenderArea()
        rndr = New C1.C1Preview.RenderArea()

        '表題
        If DoshituID < 7 Then
            ' The title distinguishes the ordinary-soil report from the rock report using the same
            ' DoshituID threshold as the main branch below.
            rndr1.Children.Add(New RenderText("切土土工内訳書（普通土用）", New Font("ＭＳ ゴシック", 18)))
        Else
            rndr1.Children.Add(New RenderText("切土土工内訳書（岩用）", New Font("ＭＳ ゴシック", 18)))
        End If

        ' There are eight columns, and their widths in twips sum to 15066
        ' (744+1860+558+2790+744+930+1116+6324). That is why every full-width rule runs from 0 to
        ' 15066 twips. The first two widths sum to 2604, the start point of the partial rules.
        w1 = "+^~" & 744 & "|^+~" & 1860 & "|^+~" & 558 & "|^+~" & 2790 & "|^+~" & 744 & "|^+~" & 930 & "|^+~" & 1116 & "|^+~" & 6324
        ' The first four widths are merged into one 5952-twip cell (744+1860+558+2790), so section
        ' headings span the description columns. The last two are merged into 7440 (1116+6324).
        ' Unit and code keep their own 744 and 930 columns, and the total still comes to 15066.
        w2 = "+~" & 5952 & "|^+~" & 744 & "|+~" & 930 & "|^+~" & 7440
        ' The two header rows share the eight-column layout. o1 places コード and 土質名 above the code
        ' and quantity columns. o2 names every column and inserts DoshituNM as the heading of the
        ' quantity column.
        o1 = "|||||コード|土 質 名|"
        o2 = "変化率|工　種　名|状態|積　算　条　件|単位|番　号|" & DoshituNM & "|計　算　式"

        rndr1.Children.Add(New RenderText(" "))

        rndr1.Children.Add(New RenderText(strRName, ft))


        Dim rndr2Tbl As C1.C1Preview.RenderTable
        ' The first header row gets the heavy rule on top and the second gets it at the bottom, so
        ' the two rows read as one boxed header.
        rndr2Tbl = GetRenderTable(w1, o1, ftG, 0)
        rndr2Tbl.Style.GridLines.Top = LW2
        rndr2.Children.Add(rndr2Tbl)


        Ln = Ln + LnH

        rndr2Tbl = GetRenderTable(w1, o2, ftG, 0)
        rndr2Tbl.Style.GridLines.Bottom = LW2
        rndr2.Children.Add(rndr2Tbl)

        Ln = Ln + LnH

        o3 = " 切　土||||"
        rndr2.Children.Add(GetRenderTable(w2, o3, ftG, 0))
        Ln = Ln + LnH

        ' This heavy full-width rule closes the 切土 section heading row. Its y coordinate is the Ln
        ' total after three rows: two header rows plus the heading.
        rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW2))

        ' The widths are the same as the header specification, so data cells align under the
        ' headings. Only the per-column flag characters differ, including the '>' on the quantity
        ' column. GetRenderTable interprets those flags.
        w3 = "+^~" & 744 & "|+~" & 1860 & "|^+~" & 558 & "|+~" & 2790 & "|^+~" & 744 & "|+~" & 930 & "|>+~" & 1116 & "|+~" & 6324

        '○ 1-1 掘削(普通土掘削計)

        '----- 1-1-1 掘削　　---------------------------------------------------
        If DoshituID < 7 Then
            ' This is the ordinary-soil branch. It prints the excavation rows, the loose-volume
            ' row, the 床掘 rows and the total, in that order.
            d = 0

            ' This row sums dat_Risseki records whose classification code is '2' for the current
            ' plan mode and soil.
            SQL = "SELECT dat_Risseki.* FROM dat_Risseki " & _
            "WHERE (((dat_Risseki.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND((dat_Risseki.strCyoshoBunrui)='2') AND " & _
            "((dat_Risseki.bytDoshituID)=" & DoshituID & "));"
            Ers = sdmCommon.OpenRecordset(SQL, Ecn)
            ' If the query returns no rows, or only zero quantities, d stays 0 and the row is
            ' printed with blank quantity and formula cells.
            For Each r As DataRow In Ers.Rows()
                If r("sngrisseki") <> 0 Then
                    ' Format returns a string that is implicitly converted back to Single, so both
                    ' sums are rounded to one decimal after every addition. For example, 1.24 +
                    ' 2.33 becomes "3.6" and then 3.6, not 3.57. Rounding errors therefore
                    ' accumulate per row.
                    d = Format(d + r.Item("sngrisseki"), "0.0")
                    p = Format(p + r.Item("sngrisseki"), "0.0")
                End If
            Next
            Ers = Nothing

            ' A data row has eight cells: factor, work name, state, condition, unit, code,
            ' quantity and formula. The prefix supplies six of them. A non-zero d appends the
            ' quantity and formula cells. Otherwise the extra "|" leaves both cells empty.
            w1 = "f=1|人力掘削制約有り|地山||m3| SQ001|"
            If (d <> 0) Then
                w1 = w1 + Format(d, "#0.0") + " |土量計算書より"
            Else
                w1 = w1 + "|"
            End If
            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))

            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))

            ' This row carries only the continuation of the condition text and adds nothing to p.
            w1 = "|||0.8m3<50,000m3<1.4m3|||||"
            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))

            Ln = Ln + LnH

            '----- 1-2 掘削（ブルドーザー掘削）-------
            '----- 1-2-1 掘削　　----------
            d = 0
            ' Only d, t and q are reset here. p keeps the total from the previous row.
            t = 0
            q = 0

            ' One query covers both classification codes. The loop below routes '30' volumes into
            ' t and every other volume into q, while d collects both.
            SQL = "SELECT dat_DosekiCyosyo.* From dat_DosekiCyosyo " & _
            "WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui) IN ('30','48')) AND " & _
            "((dat_DosekiCyosyo.bytDoshituID)=" & DoshituID & "));"
            Ers = sdmCommon.OpenRecordset(SQL, Ecn)
            For Each r As DataRow In Ers.Rows()
                If r("sglDoryo") <> 0 Then
                    d = Format(d + r.Item("sglDoryo"), "0.0")
                    If r("strCyoshoBunrui") = "30" Then
                        t = Format(t + r.Item("sglDoryo"), "0.0")
                    Else
                        q = Format(q + r.Item("sglDoryo"), "0.0")

                    End If

                End If

            Next
            Ers = Nothing



            w1 = "〃|土砂片切|〃|ＢＨ山積0.80～1.4m3積|〃| SQ001|"
            If (d <> 0) Then
                ' The bulldozer volume is converted by dividing by DoshituC before it is added to
                ' p. For example, t=60.0 and q=70.0 give d=130.0, and with DoshituC=1.3 the row
                ' shows 100.0 and "（ 60.0 ＋ 70.0 ）× １／1.3". DoshituC must be non-zero for this
                ' conversion.
                d = Format(d / DoshituC, "0.0")
                p = Format(p + d, "0.0")
                w1 = w1 + Format(d, "#0.0") + " |（ " + Format(t, "#0.0") + " ＋ " + Format(q, "#0.0") + " ）× １／" & DoshituC
            Else
                w1 = w1 + "|"
            End If
            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            ' This rule starts at 2604 twips, the combined width of the first two columns. Those
            ' two columns stay unruled between this row and the next, which keeps them grouped
            ' with the row below.
            rndr2.Children.Add(New RenderLine(New Unit(2604, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))

            '----- 1-2-2 掘削押土(凹地等)　　----------
            d = 0

            ' When blnMorido is set, the volume comes from dat_DosekiCyosyo code '49'. Otherwise
            ' it comes from dat_Risseki code '11'. The alias renames sngRisseki to sglDoryo, so
            ' the loop reads the same column name from either source.
            If blnMorido Then
                SQL = "SELECT dat_DosekiCyosyo.* From dat_DosekiCyosyo " & _
                "WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui)='49') AND " & _
                "((dat_DosekiCyosyo.bytDoshituID)=" & DoshituID & "));"
            Else
                SQL = "SELECT dat_Risseki.sngRisseki as sglDoryo FROM dat_Risseki " & _
                "WHERE (((dat_Risseki.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND((dat_Risseki.strCyoshoBunrui)='11') AND " & _
                "((dat_Risseki.bytDoshituID)=" & DoshituID & "));"

            End If
            Ers = sdmCommon.OpenRecordset(SQL, Ecn)
            For Each r As DataRow In Ers.Rows()
                If r("sglDoryo") <> 0 Then
                    d = Format(d + r.Item("sglDoryo"), "0.0")
                End If

            Next
            Ers = Nothing


            w1 = "||〃|ＢＨ山積0.80～1.4m3積|〃| SQ001|"
            If (d <> 0) Then

                ' Only the dat_DosekiCyosyo volume is divided by DoshituC. The printed quantity
                ' and the value added to p are both rounded to one decimal, while the formula
                ' shows the volume before division. For example, 130.0 with DoshituC=1.3 prints
                ' 100.0 and "130.0 × １／1.3". The dat_Risseki value is printed and totalled
                ' unchanged.
                If blnMorido = True Then
                    w1 = w1 + Format(d / DoshituC, "#0.0") + " |" & Format(d, "#0.0") & " × １／" & DoshituC
                    d = Format(d / DoshituC, "0.0")
                Else
                    w1 = w1 + Format(d, "#0.0") + " |土量計算書より"
                End If


                p = Format(p + d, "0.0")

            Else
                w1 = w1 + "|"
            End If

            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))


            ' This is a note row with no quantity, printed under the preceding excavation row.
            w1 = "|||この工事のみの数量|||||"

            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            d = 0
            '切土
            If blnMorido Then
                SQL = "SELECT dat_DosekiCyosyo.* From dat_DosekiCyosyo " & _
                "WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui)='47') AND " & _
                "((dat_DosekiCyosyo.bytDoshituID)=" & DoshituID & "));"
            Else
                SQL = "SELECT dat_Risseki.sngRisseki as sglDoryo FROM dat_Risseki " & _
                "WHERE (((dat_Risseki.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND((dat_Risseki.strCyoshoBunrui)='9') AND " & _
                "((dat_Risseki.bytDoshituID)=" & DoshituID & "));"

            End If
            Ers = sdmCommon.OpenRecordset(SQL, Ecn)
            For Each r As DataRow In Ers.Rows()
                If r("sglDoryo") <> 0 Then
                    d = Format(d + r.Item("sglDoryo"), "0.0")
                End If

            Next
            Ers = Nothing

            w1 = "〃|ＢＨ掘削積込|〃|ＢＨ山積0.8～1.4m3積|〃| SQZ007|"
            If (d <> 0) Then
                If blnMorido = True Then
                    w1 = w1 + Format(d / DoshituC, "#0.0") + " |" & Format(d, "#0.0") & " × １／" & DoshituC
                    d = Format(d / DoshituC, "0.0")
                Else
                    w1 = w1 + Format(d, "#0.0") + " |土量計算書より"
                End If

                p = Format(p + d, "0.0")
            Else
                w1 = w1 + "|"
            End If

            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))

            '○ 1-2 掘削　土掘削（土工規模)

            '----- 1-2-1 掘削　　----------
            d = 0

            ' This and the next row are selected by work-type IDs 218 and 219 instead of
            ' classification codes. Their quantities go into p unchanged.
            SQL = "SELECT dat_Risseki.* FROM dat_Risseki " & _
            "WHERE (((dat_Risseki.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND((dat_Risseki.intKosyuID)=218) AND " & _
            "((dat_Risseki.bytDoshituID)=" & DoshituID & "));"
            Ers = sdmCommon.OpenRecordset(SQL, Ecn)
            For Each r As DataRow In Ers.Rows()
                If r("sngrisseki") <> 0 Then
                    d = Format(d + r.Item("sngrisseki"), "0.0")
                    p = Format(p + r.Item("sngrisseki"), "0.0")
                End If
            Next
            Ers = Nothing


            w1 = "||〃|小規模土工 BH山積0.13m3積|〃| SQ001|"
            If (d <> 0) Then
                w1 = w1 + Format(d, "#0.0") + " |土量計算書より"
            Else
                w1 = w1 + "|"
            End If
            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(2604, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))


            d = 0

            SQL = "SELECT dat_Risseki.* FROM dat_Risseki " & _
            "WHERE (((dat_Risseki.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND((dat_Risseki.intKosyuID)=219) AND " & _
            "((dat_Risseki.bytDoshituID)=" & DoshituID & "));"
            Ers = sdmCommon.OpenRecordset(SQL, Ecn)
            For Each r As DataRow In Ers.Rows()
                If r("sngrisseki") <> 0 Then
                    d = Format(d + r.Item("sngrisseki"), "0.0")
                    p = Format(p + r.Item("sngrisseki"), "0.0")
                End If
            Next
            Ers = Nothing


            w1 = "〃|土砂掘削|〃|小規模土工 BH山積0.28m3積|〃| SQ001|"
            If (d <> 0) Then
                w1 = w1 + Format(d, "#0.0") + " |土量計算書より"
            Else
                w1 = w1 + "|"
            End If
            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))


            ' This label row introduces the transverse-diversion row that follows. It carries no
            ' quantity.
            w1 = "|ＢＤ地山掘削押土||切土後に直接横断流用|||||"
            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            '----- 1-2-2 横押し　　----------
            d = 0

            ' Code '27' volumes are always divided by DoshituC below, regardless of blnMorido.
            SQL = "SELECT dat_DosekiCyosyo.* From dat_DosekiCyosyo " & _
            "WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui)='27') AND " & _
            "((dat_DosekiCyosyo.bytDoshituID)=" & DoshituID & "));"
            Ers = sdmCommon.OpenRecordset(SQL, Ecn)
            For Each r As DataRow In Ers.Rows()
                If r("sglDoryo") <> 0 Then
                    d = Format(d + r.Item("sglDoryo"), "0.0")
                End If
            Next
            Ers = Nothing

            ' This writes to the work database while the report is being built. For the current
            ' plan mode, every dat_KeisanJyoken row whose intBDave is 0 is set to 20. It runs even
            ' when the diversion volume is zero, and nothing in this function reads the value
            ' back.
            SQL = "update dat_KeisanJyoken set intBDave = 20 WHERE (dat_KeisanJyoken.bytSekkeijyotai=" & planMode & ") and intBDave=0"
            Using cmd As New System.Data.OleDb.OleDbCommand(SQL, Ecn)
                cmd.ExecuteNonQuery()
            End Using


            w1 = "〃|横断流用分|〃||〃| SQ001|"
            If (d <> 0) Then
                w1 = w1 + Format(d / DoshituC, "#0.0") + " |" & Format(d, "#0.0") & " × １／" & DoshituC
                d = Format(d / DoshituC, "0.0")
                p = Format(p + d, "0.0")
            Else
                w1 = w1 + "|"
            End If
            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))

            w1 = "|ＢＤ地山掘削押土||切土後に直接縦断流用|||||"
            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            '----- 1-2-2 縦押し　　----------
            d = 0

            ' Code '44' volumes follow the same divide-by-DoshituC rule as the transverse row
            ' above.
            SQL = "SELECT dat_DosekiCyosyo.* From dat_DosekiCyosyo " & _
            "WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui)='44') AND " & _
            "((dat_DosekiCyosyo.bytDoshituID)=" & DoshituID & "));"
            Ers = sdmCommon.OpenRecordset(SQL, Ecn)
            For Each r As DataRow In Ers.Rows()
                If r("sglDoryo") <> 0 Then
                    d = Format(d + r.Item("sglDoryo"), "0.0")
                End If

            Next
            Ers = Nothing


            w1 = "〃|縦断流用分|〃||〃| SQ001|"
            If (d <> 0) Then
                w1 = w1 + Format(d / DoshituC, "#0.0") + " |" & Format(d, "#0.0") & " × １／" & DoshituC
                d = Format(d / DoshituC, "0.0")
                p = Format(p + d, "0.0")

            Else
                w1 = w1 + "|"

            End If
            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))

            ' This note sits in the formula column only, because the seven leading separators
            ' leave the first seven cells empty.
            w1 = "|||||||(土工流用のみを積算計上し、掘削工はその工事部分で計上する)"
            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            ' Work-type ID 30 supplies the loose-volume row. Its quantity is also added to p, so
            ' the printed total includes it. The formula cell is appended unconditionally, so the
            ' source note appears even when the quantity is blank.
            SQL = "SELECT dat_Risseki.* FROM dat_Risseki " & _
            "WHERE (((dat_Risseki.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND((dat_Risseki.intKosyuID)=30) AND " & _
            "((dat_Risseki.bytDoshituID)=" & DoshituID & "));"
            d = 0
            Ers = sdmCommon.OpenRecordset(SQL, Ecn)
            For Each r As DataRow In Ers.Rows()
                If r("sngrisseki") <> 0 Then
                    d = Format(d + r.Item("sngrisseki"), "0.0")
                    p = Format(p + r.Item("sngrisseki"), "0.0")
                End If
            Next
            Ers = Nothing


            w1 = "〃|（切土発生土量）|ﾙｰｽﾞ||〃||"
            If (d <> 0) Then
                w1 = w1 + Format(d, "#0.0") + " |"
            Else
                w1 = w1 + "|"
            End If
            w1 = w1 + "切土発生土量集計表より"
            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))

            ' Three filler rows pad the cut section, each followed by a thin rule. A heavy rule
            ' after the last one closes the section before 床掘 begins.
            w1 = "|||||||||||||"
            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))

            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))

            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW2))


            ' 2-4 床掘　　----------
            w1 = " 床　掘|| ||"
            ' The 床掘 heading uses the merged four-column layout and the Gothic font, matching the
            ' 切土 heading at the top of the table.
            rndr2.Children.Add(GetRenderTable(w2, w1, ftG, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW2))

            d = 0

            ' The six 床掘 rows use work-type IDs 10, 12, 13, 204, 201 and 202 in that order. Each
            ' sums into its own row and into p without any DoshituC conversion.
            SQL = "SELECT dat_Risseki.* FROM dat_Risseki " & _
            "WHERE (((dat_Risseki.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND((dat_Risseki.intKosyuID)=10) AND " & _
            "((dat_Risseki.bytDoshituID)=" & DoshituID & "));"
            Ers = sdmCommon.OpenRecordset(SQL, Ecn)
            For Each r As DataRow In Ers.Rows()
                If r("sngrisseki") <> 0 Then
                    d = Format(d + r.Item("sngrisseki"), "0.0")
                    p = Format(p + r.Item("sngrisseki"), "0.0")
                End If
            Next
            Ers = Nothing


            w1 = "f=1|床掘り制約有り|地山||m3| SQZ012|"
            If (d <> 0) Then
                w1 = w1 + Format(d, "#0.0") + " |土量計算書より"
            Else
                w1 = w1 + "|"
            End If
            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))

            d = 0

            SQL = "SELECT dat_Risseki.* FROM dat_Risseki " & _
            "WHERE (((dat_Risseki.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND((dat_Risseki.intKosyuID)=12) AND " & _
            "((dat_Risseki.bytDoshituID)=" & DoshituID & "));"
            Ers = sdmCommon.OpenRecordset(SQL, Ecn)
            For Each r As DataRow In Ers.Rows()
                If r("sngrisseki") <> 0 Then
                    d = Format(d + r.Item("sngrisseki"), "0.0")
                    p = Format(p + r.Item("sngrisseki"), "0.0")
                End If
            Next
            Ers = Nothing


            w1 = "||〃|1.0≦Ｗ＜2.0|〃| SQZ012|"
            If (d <> 0) Then
                w1 = w1 + Format(d, "#0.0") + " |土量計算書より"
            Else
                w1 = w1 + "|"
            End If
            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(2604, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))

            d = 0

            SQL = "SELECT dat_Risseki.* FROM dat_Risseki " & _
            "WHERE (((dat_Risseki.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND((dat_Risseki.intKosyuID)=13) AND " & _
            "((dat_Risseki.bytDoshituID)=" & DoshituID & "));"
            Ers = sdmCommon.OpenRecordset(SQL, Ecn)
            For Each r As DataRow In Ers.Rows()
                If r("sngrisseki") <> 0 Then
                    d = Format(d + r.Item("sngrisseki"), "0.0")
                    p = Format(p + r.Item("sngrisseki"), "0.0")
                End If
            Next
            Ers = Nothing


            w1 = "〃|機械床掘|〃|Ｗ≧2.0|〃| SQZ012|"
            If (d <> 0) Then
                w1 = w1 + Format(d, "#0.0") + " |土量計算書より"
            Else
                w1 = w1 + "|"
            End If
            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(2604, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))

            d = 0

            SQL = "SELECT dat_Risseki.* FROM dat_Risseki " & _
            "WHERE (((dat_Risseki.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND((dat_Risseki.intKosyuID)=204) AND " & _
            "((dat_Risseki.bytDoshituID)=" & DoshituID & "));"
            Ers = sdmCommon.OpenRecordset(SQL, Ecn)
            For Each r As DataRow In Ers.Rows()
                If r("sngrisseki") <> 0 Then
                    d = Format(d + r.Item("sngrisseki"), "0.0")
                    p = Format(p + r.Item("sngrisseki"), "0.0")
                End If
            Next
            Ers = Nothing


            w1 = "||〃|小規模土工|〃| SQZ012|"
            If (d <> 0) Then
                w1 = w1 + Format(d, "#0.0") + " |土量計算書より"
            Else
                w1 = w1 + "|"
            End If

            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))

            d = 0

            SQL = "SELECT dat_Risseki.* FROM dat_Risseki " & _
            "WHERE (((dat_Risseki.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND((dat_Risseki.intKosyuID)=201) AND " & _
            "((dat_Risseki.bytDoshituID)=" & DoshituID & "));"
            Ers = sdmCommon.OpenRecordset(SQL, Ecn)
            For Each r As DataRow In Ers.Rows()
                If r("sngrisseki") <> 0 Then
                    d = Format(d + r.Item("sngrisseki"), "0.0")
                    p = Format(p + r.Item("sngrisseki"), "0.0")
                End If
            Next
            Ers = Nothing

            w1 = "||〃|1.0≦Ｗ＜2.0|〃| SQZ012|"
            If (d <> 0) Then
                w1 = w1 + Format(d, "#0.0") + " |土量計算書より"
            Else
                w1 = w1 + "|"
            End If
            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(2604, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))

            d = 0

            SQL = "SELECT dat_Risseki.* FROM dat_Risseki " & _
            "WHERE (((dat_Risseki.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND((dat_Risseki.intKosyuID)=202) AND " & _
            "((dat_Risseki.bytDoshituID)=" & DoshituID & "));"
            Ers = sdmCommon.OpenRecordset(SQL, Ecn)
            For Each r As DataRow In Ers.Rows()
                If r("sngrisseki") <> 0 Then
                    d = Format(d + r.Item("sngrisseki"), "0.0")
                    p = Format(p + r.Item("sngrisseki"), "0.0")
                End If
            Next
            Ers = Nothing


            w1 = "〃|機械水替床掘|〃|Ｗ≧2.0|〃| SQZ012|"
            If (d <> 0) Then
                w1 = w1 + Format(d, "#0.0") + " |土量計算書より"
            Else
                w1 = w1 + "|"
            End If
            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))

            w1 = "|||||||||||||"
            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))

            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW2))

            ' The total uses a five-column layout. The quantity column is split back out as 1116
            ' twips and the formula column as 6324, so the total lines up under the quantity
            ' column while the label still spans 5952.
            w2 = "+~" & 5952 & "|^+~" & 744 & "|+~" & 930 & "|>+~" & 1116 & "|^+~" & 6324

            w1 = " ||||"
            rndr2.Children.Add(GetRenderTable(w2, w1, ft, 0))
            Ln = Ln + LnH

            ' If p is zero, the quantity cell is left empty instead of printing 0.0.
            w1 = " 切土量合計|m3||"
            If (p <> 0) Then
                w1 = w1 + Format(p, "#0.0") + " |"
            Else
                w1 = w1 + "|"
            End If
            Dim rndr2Tbl2 As C1.C1Preview.RenderTable
            ' The total row gets the heavy bottom border that closes the table. Its first column
            ' switches to the Gothic heading font while the other cells stay in the body font.
            rndr2Tbl2 = GetRenderTable(w2, w1, ft, 0)
            rndr2Tbl2.Style.GridLines.Bottom = LW2
            rndr2Tbl2.Cols(0).Style.Font = ftG
            rndr2.Children.Add(rndr2Tbl2)

        Else ' 岩石掘削

            ' This is the rock branch. Its seven excavation rows use work-type IDs 2, 3, 4, 7, 8,
            ' 9 and 283, each added to p unchanged. No row here divides by DoshituC or depends on
            ' blnMorido.
            d = 0

            SQL = "SELECT dat_Risseki.* FROM dat_Risseki " & _
            "WHERE (((dat_Risseki.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND((dat_Risseki.intKosyuID)=2) AND " & _
            "((dat_Risseki.bytDoshituID)=" & DoshituID & "));"
            Ers = sdmCommon.OpenRecordset(SQL, Ecn)
            For Each r As DataRow In Ers.Rows()
                If r("sngrisseki") <> 0 Then
                    d = Format(d + r.Item("sngrisseki"), "0.0")
                    p = Format(p + r.Item("sngrisseki"), "0.0")
                End If
            Next
            Ers = Nothing


            w1 = "f=1|岩掘削制約有り|地山||m3| SQ001|"
            If (d <> 0) Then
                w1 = w1 + Format(d, "#0.0") + " |土量計算書より"
            Else
                w1 = w1 + "|"
            End If
            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))


            d = 0

            SQL = "SELECT dat_Risseki.* FROM dat_Risseki " & _
            "WHERE (((dat_Risseki.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND((dat_Risseki.intKosyuID)=3) AND " & _
            "((dat_Risseki.bytDoshituID)=" & DoshituID & "));"
            Ers = sdmCommon.OpenRecordset(SQL, Ecn)
            For Each r As DataRow In Ers.Rows()
                If r("sngrisseki") <> 0 Then
                    d = Format(d + r.Item("sngrisseki"), "0.0")
                    p = Format(p + r.Item("sngrisseki"), "0.0")
                End If
            Next
            Ers = Nothing


            w1 = "||〃|火薬併用機械掘削|〃| SQ001|"
            If (d <> 0) Then
                w1 = w1 + Format(d, "#0.0") + " |土量計算書より"
            Else
                w1 = w1 + "|"
            End If

            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(2604, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))

            d = 0

            SQL = "SELECT dat_Risseki.* FROM dat_Risseki " & _
            "WHERE (((dat_Risseki.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND((dat_Risseki.intKosyuID)=4) AND " & _
            "((dat_Risseki.bytDoshituID)=" & DoshituID & "));"
            Ers = sdmCommon.OpenRecordset(SQL, Ecn)
            For Each r As DataRow In Ers.Rows()
                If r("sngrisseki") <> 0 Then
                    d = Format(d + r.Item("sngrisseki"), "0.0")
                    p = Format(p + r.Item("sngrisseki"), "0.0")
                End If
            Next
            Ers = Nothing


            w1 = "〃|岩・片切|〃|人力併用機械掘削|〃| SQ001|"
            If (d <> 0) Then
                w1 = w1 + Format(d, "#0.0") + " |土量計算書より"
            Else
                w1 = w1 + "|"
            End If

            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))

            d = 0

            SQL = "SELECT dat_Risseki.* FROM dat_Risseki " & _
            "WHERE (((dat_Risseki.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND((dat_Risseki.intKosyuID)=7) AND " & _
            "((dat_Risseki.bytDoshituID)=" & DoshituID & "));"
            Ers = sdmCommon.OpenRecordset(SQL, Ecn)
            For Each r As DataRow In Ers.Rows()
                If r("sngrisseki") <> 0 Then
                    d = Format(d + r.Item("sngrisseki"), "0.0")
                    p = Format(p + r.Item("sngrisseki"), "0.0")
                End If
            Next
            Ers = Nothing


            w1 = "||〃|リッパドーザ掘削|〃| SQ001|"
            If (d <> 0) Then
                w1 = w1 + Format(d, "#0.0") + " |土量計算書より"
            Else
                w1 = w1 + "|"
            End If
            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(2604, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))


            d = 0

            SQL = "SELECT dat_Risseki.* FROM dat_Risseki " & _
            "WHERE (((dat_Risseki.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND((dat_Risseki.intKosyuID)=8) AND " & _
            "((dat_Risseki.bytDoshituID)=" & DoshituID & "));"
            Ers = sdmCommon.OpenRecordset(SQL, Ecn)
            For Each r As DataRow In Ers.Rows()
                If r("sngrisseki") <> 0 Then
                    d = Format(d + r.Item("sngrisseki"), "0.0")
                    p = Format(p + r.Item("sngrisseki"), "0.0")
                End If
            Next
            Ers = Nothing


            w1 = "〃|岩・オープン|〃|火薬併用リッパドーザ掘削|〃| SQ001|"
            If (d <> 0) Then
                w1 = w1 + Format(d, "#0.0") + " |土量計算書より"
            Else
                w1 = w1 + "|"
            End If

            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(2604, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))


            d = 0

            SQL = "SELECT dat_Risseki.* FROM dat_Risseki " & _
            "WHERE (((dat_Risseki.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND((dat_Risseki.intKosyuID)=9) AND " & _
            "((dat_Risseki.bytDoshituID)=" & DoshituID & "));"
            Ers = sdmCommon.OpenRecordset(SQL, Ecn)
            For Each r As DataRow In Ers.Rows()
                If r("sngrisseki") <> 0 Then
                    d = Format(d + r.Item("sngrisseki"), "0.0")
                    p = Format(p + r.Item("sngrisseki"), "0.0")
                End If
            Next
            Ers = Nothing

            w1 = "||〃|大型ブレーカ掘削障害有り|〃| SQ001|"
            If (d <> 0) Then
                w1 = w1 + Format(d, "#0.0") + " |土量計算書より"
            Else
                w1 = w1 + "|"
            End If
            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(2604, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))

            d = 0

            SQL = "SELECT dat_Risseki.* FROM dat_Risseki " & _
            "WHERE (((dat_Risseki.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND((dat_Risseki.intKosyuID)=283) AND " & _
            "((dat_Risseki.bytDoshituID)=" & DoshituID & "));"
            Ers = sdmCommon.OpenRecordset(SQL, Ecn)
            For Each r As DataRow In Ers.Rows()
                If r("sngrisseki") <> 0 Then
                    d = Format(d + r.Item("sngrisseki"), "0.0")
                    p = Format(p + r.Item("sngrisseki"), "0.0")
                End If
            Next
            Ers = Nothing


            w1 = "||〃|大型ブレーカ掘削障害無し|〃| SQ001|"
            If (d <> 0) Then
                w1 = w1 + Format(d, "#0.0") + " |土量計算書より"
            Else
                w1 = w1 + "|"
            End If
            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))


            w1 = "|||||||(土工流用のみを積算計上し、掘削工はその工事部分で計上する)"
            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            ' The loose-volume row uses the same query and total handling as in the ordinary-soil
            ' branch, with work-type ID 30 counted into p.
            SQL = "SELECT dat_Risseki.* FROM dat_Risseki " & _
            "WHERE (((dat_Risseki.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND((dat_Risseki.intKosyuID)=30) AND " & _
            "((dat_Risseki.bytDoshituID)=" & DoshituID & "));"
            Ers = sdmCommon.OpenRecordset(SQL, Ecn)
            d = 0
            For Each r As DataRow In Ers.Rows()
                If r("sngrisseki") <> 0 Then
                    d = Format(d + r.Item("sngrisseki"), "0.0")
                    p = Format(p + r.Item("sngrisseki"), "0.0")
                End If
            Next
            Ers = Nothing


            w1 = "〃|（切土発生土量）|ﾙｰｽﾞ||〃||"
            If (d <> 0) Then
                w1 = w1 + Format(d, "#0.0") + " |"
            Else
                w1 = w1 + "|"
            End If
            w1 = w1 + "切土発生土量集計表より"
            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))

            w1 = "|||||||||||||"

            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))

            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))

            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))

            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW2))

            ' In the rock layout, the 床掘 section has only a heading and six blank filler rows. No
            ' quantities are queried, so p is final at this point.
            w1 = " 床　掘|| ||"
            rndr2.Children.Add(GetRenderTable(w2, w1, ftG, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW2))


            w1 = "|||||||||||||"
            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))

            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))

            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))

            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))

            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW1))

            rndr2.Children.Add(GetRenderTable(w3, w1, ft, 0))
            Ln = Ln + LnH

            rndr2.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), Ln & "pt", New Unit(15066, UnitTypeEnum.Twip), Ln & "pt", LW2))

            ' This is the same five-column total layout as in the ordinary-soil branch, so the
            ' quantity column stays aligned with the body.
            w2 = "+~" & 5952 & "|^+~" & 744 & "|+~" & 930 & "|>+~" & 1116 & "|^+~" & 6324

            w1 = "||||"
            rndr2.Children.Add(GetRenderTable(w2, w1, ft, 0))
            Ln = Ln + LnH

            w1 = " 切土量合計|m3||"
            If (p <> 0) Then
                w1 = w1 + Format(p, "#0.0") + " |"
            Else
                w1 = w1 + "|"
            End If
            Dim rndr2Tbl2 As C1.C1Preview.RenderTable
            rndr2Tbl2 = GetRenderTable(w2, w1, ft, 0)
            rndr2Tbl2.Style.GridLines.Bottom = LW2
            rndr2Tbl2.Cols(0).Style.Font = ftG
            rndr2.Children.Add(rndr2Tbl2)

        End If

        ' Setting Ecn to Nothing after closing it makes the Finally check skip a second Close on
        ' the normal path.
        Ecn.Close()
        Ecn = Nothing

        ' The title area is added before the body, so the caller receives the title above the
        ' table.
        rndr.Children.Add(rndr1)
        rndr.Children.Add(rndr2)

        Return rndr

        Finally
            ' This closes the connection when any query, the UPDATE or a layout call throws before
            ' the normal Close above is reached.
            If Ecn IsNot Nothing Then Ecn.Close()
        End Try

    End Function


End Module
