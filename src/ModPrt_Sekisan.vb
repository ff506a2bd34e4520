' Builds a print-preview block for the fill earthwork summary table (盛土土工総括表) of the current
' design state, read from the Tmp.ewj database under GPath. The first query over dat_Doshitu picks
' up to seven soil columns and their change ratios. Each table row then queries dat_Risseki or
' dat_DosekiCyosyo once per soil column, sums rounded quantities, divides by RatioC for the
' haulage rows, and writes seven numeric cells. Rows and horizontal rules are stacked in one area.
' The running totalLine total gives each rule its vertical position, so rows and rules must be
' added in the order they appear. The module-level planMode filters every query.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports C1.C1Preview

Partial Module ModPrt

    ''' <summary>
    ''' Returns a RenderArea holding a title block followed by the table block. One OleDb connection
    ''' serves every query and is closed just before the return. The seven soil slots filled at the
    ''' start decide which soil ID every later query in the method filters on.
    ''' </summary>
    Private Function PrintMoridoSokatu1904() As C1.C1Preview.RenderArea
        Dim i As Integer, ratio As Single, j As Integer, n As Integer
        Dim rits As Single, sLine As String, s4 As String, maxItem As Integer
        Dim totalLeng2 As Single, totalVol2 As Single, leng2 As Single
        Dim totalLeng As Single, leng As Single
        Dim vol() As Single, rsV As DataTable, lng() As Single
        Dim sQuery As String, totalLine As Long
        ' Slots 0 to 3 hold soils with ID below 7 and slots 4 to 6 hold soils with ID above 6. A
        ' slot holds 0 when the soil is not flagged for fill or no soil fills it, and later
        ' queries then filter on soil ID 0.
        Dim TitleDoshituID(6) As Single '土質ID
        Dim RatioL(6) As Single '変化率(L)
        ' Divisor for every diversion and haulage row. Slots that are never assigned stay 0,
        ' because arrays start zeroed.
        Dim RatioC(6) As Single '変化率(C)
        Dim Hosei(6) As Single '補正(床付け幅)
        ' Reused for every row: each row's loop resets its seven entries before summing, so values
        ' never carry over from the previous row.
        Dim totalVol(6) As Single
        Dim myCYoshoItem(2) As Integer '帳票項目ＩＤ
        Dim sRstekichi As String
        sRstekichi = get_Rname("", "")

        Dim connection As OleDbConnection
        connection = OpenDatabase("Tmp.ewj", GPath)

        Dim LineDefTh1 As LineDef = New LineDef(CStr("0.1pt"), Color.Black)
        Dim LineDefTh2 As LineDef = New LineDef(CStr("0.5pt"), Color.Black)
        Dim FontM As Font = New Font("ＭＳ 明朝", 10)
        Dim FontG As Font = New Font("ＭＳ ゴシック", 10)
        ' Added to totalLine after each table row; totalLine is the vertical offset, in points,
        ' where the next horizontal rule is drawn.
        Dim txtHeight As Integer = TextHeight(FontM)

        Dim sBlank As String, ColBox As String, sData As String, sEmpty As String
        Dim sTitle As String
        Dim sTitle2 As String, sTitle3 As String, sTitle4 As String, sData22 As String

        Dim TitleView As RenderArea = New RenderArea '見出し(タイトル)
        Dim RisekiView As RenderArea = New RenderArea

        TitleView.Children.Add(New C1.C1Preview.RenderText("盛土土工総括表", New Font("ＭＳ ゴシック", 18)))
        TitleView.Children.Add(New C1.C1Preview.RenderText(" "))
        TitleView.Children.Add(New C1.C1Preview.RenderText(sRstekichi, FontM))

        ' The first six segments match ColBox. The last segment, 7896, equals the seven 1128
        ' segments in ColBox combined (7 × 1128 = 7896), so this header row spans the same total
        ' as the column row below it.
        sBlank = "+^~" & CStr(752) & _
                 "|^+~" & CStr(1880) & "|^+~" & CStr(564) & "|^+~" & CStr(2444) & "|^+~" & CStr(752) & "|^+~RR" & CStr(940) & "|^+~B" & CStr(7896)

        ColBox = "+^~" & CStr(752) & _
                 "|^+~" & CStr(1880) & "|^+~" & CStr(564) & "|^+~" & CStr(2444) & "|^+~" & CStr(752) & "|^+~RR" & CStr(940) & _
                 "|^+~" & CStr(1128) & _
                 "|^+~" & CStr(1128) & _
                 "|^+~" & CStr(1128) & _
                 "|^+~" & CStr(1128) & _
                 "|^+~" & CStr(1128) & _
                 "|^+~" & CStr(1128) & _
                 "|^+~" & CStr(1128)

        ' Header cells above the soil columns. The last two labels land in the combined seventh
        ' segment of sBlank.
        s4 = "|||||コード|土　　質　　名"
        sTitle = "変化率|工　種　名|状態|積　算　条　件|単位|番号|"

        ' The top of the header gets the thick 0.5pt line; rows further down use the 0.1pt line
        ' between entries.
        Dim item As RenderTable = GetRenderTable(sBlank, s4, FontG, 0)
        item.Style.GridLines.Top = LineDefTh2
        RisekiView.Children.Add(item)
        totalLine = totalLine + txtHeight

        ' The ORDER BY decides the left-to-right order of the soil columns. Soil names and the
        ' TitleDoshituID slots are filled in the same pass, so names and numbers stay aligned.
        rsV = OpenRecordset("SELECT dat_Doshitu.* " & _
                            "From dat_Doshitu " & _
                            "Where (((dat_Doshitu.bytSekkeijyotai) = " & CStr(planMode) & ")) " & _
                            "ORDER BY dat_Doshitu.bytDkbn , dat_Doshitu.bytDoshituJyun;", connection)

        If rsV.Rows.Count > 0 Then
            i = 0
            For Each d As DataRow In rsV.Rows
                ' First pass: soils with ID 1 to 6 fill slots 0, 1, 2 and so on in query order. A
                ' name cell is appended even when the soil is not flagged for fill.
                If d("bytDoshituID") < 7 Then
                    sTitle = sTitle & d("strDoshituNameS") & "|"   '土質名のセット

                    ' Only soils flagged blnMoridoJyoken1 get their ID and ratios stored. An
                    ' unflagged soil keeps its header name, but its slot is 0, so its numeric
                    ' cells come from soil-0 rows.
                    If d("blnMoridoJyoken1") = True Then
                        TitleDoshituID(i) = d("bytDoshituID")
                        RatioL(i) = d("strHenkaL")  '変化率L
                        RatioC(i) = d("strHenkaC")  '変化率C
                    Else
                        TitleDoshituID(i) = 0 '対象外の土質
                    End If
                    i = i + 1
                End If
            Next
            ' Pads the first group to four cells. For example, if two soils were found, i = 2 and
            ' this loop appends two empty cells and zeroes slots 2 and 3. If i is already 4, the
            ' loop does not run.
            For j = i To 3
                sTitle = sTitle & "|"   '土質名のセット
                TitleDoshituID(j) = 0    '土質ID
            Next

            i = 0
            For Each d As DataRow In rsV.Rows
                ' Second pass: soils with ID 7 or more fill slots 4, 5 and 6, so this group always
                ' starts at the fifth soil column whatever the first group held.
                If d("bytDoshituID") > 6 Then
                    sTitle = sTitle & d("strDoshituNameS") & "|"   '土質名のセット

                    If d("blnMoridoJyoken1") = True Then
                        TitleDoshituID(i + 4) = d("bytDoshituID")
                        RatioL(i + 4) = d("strHenkaL")  '変化率L
                        RatioC(i + 4) = d("strHenkaC")  '変化率C
                    Else
                        TitleDoshituID(i + 4) = 0 '対象外の土質
                    End If
                    i = i + 1
                End If
            Next
            ' Pads the second group to three cells, the same way as the first group.
            For j = i To 2
                sTitle = sTitle & "|"   '土質名のセット
                TitleDoshituID(j + 4) = 0    '土質ID
            Next
        End If
        rsV.Dispose()
        rsV = Nothing

        ' Layout for section heading rows. 5640 is the sum of the first four segments (752 + 1880
        ' + 564 + 2444), and 7896 spans all seven soil columns.
        sTitle2 = "+~" & CStr(5640) & "|^+~" & CStr(752) & "|+~RR" & CStr(940) & "|^+~" & CStr(7896)
        Dim item1 As RenderTable = GetRenderTable(ColBox, sTitle, FontG, 0)
        item1.Style.GridLines.Bottom = LineDefTh2
        RisekiView.Children.Add(item1)
        totalLine = totalLine + txtHeight

        sTitle = " 埋戻し|一式|||"
        RisekiView.Children.Add(GetRenderTable(sTitle2, sTitle, FontG, 0))
        totalLine = totalLine + txtHeight

        ' Horizontal rule across the full table width. 15228 twips is the sum of every segment
        ' (5640 + 752 + 940 + 7896). The y position is totalLine read as points.
        RisekiView.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), New Unit(15228, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), LineDefTh2))

        ' Layout for quantity rows: the same segments as ColBox, with the seven numeric segments
        ' given their own prefix.
        sData = "+^~" & CStr(752) & _
                 "|+~" & CStr(1880) & "|^+~" & CStr(564) & "|+~" & CStr(2444) & "|^+~" & CStr(752) & "|+~RR" & CStr(940) & _
                 "|>+~" & CStr(1128) & _
                 "|>+~" & CStr(1128) & _
                 "|>+~" & CStr(1128) & _
                 "|>+~" & CStr(1128) & _
                 "|>+~" & CStr(1128) & _
                 "|>+~" & CStr(1128) & _
                 "|>+~" & CStr(1128)

        ' Layout for note rows: the seven numeric segments are merged into one 7896 segment, so a
        ' long remark can span all the soil columns.
        s4 = "+^~" & CStr(752) & _
               "|+~" & CStr(1880) & "|^+~" & CStr(564) & "|+~" & CStr(2444) & "|^+~" & CStr(752) & "|^+~RR" & CStr(940) & _
               "|+~" & CStr(7896)

        ' Backfill row for intKosyuID 14: one query per soil slot. Each slot's volume is the sum
        ' of its non-zero sngrisseki values.
        For i = 0 To 6
            sQuery = "SELECT dat_Risseki.* " & _
                     "FROM dat_Risseki " & _
                     "WHERE (((dat_Risseki.bytSekkeijyotai)=" & CStr(planMode) & ") AND" & _
                     "((dat_Risseki.intKosyuID)=14) AND ((dat_Risseki.bytDoshituID)=" & TitleDoshituID(i) & "));"

            rsV = OpenRecordset(sQuery, connection)
            totalVol(i) = 0
            For Each d As DataRow In rsV.Rows
                If d("sngrisseki") <> 0 Then
                    ' Each value is rounded to one decimal through a formatted string, which
                    ' Option Strict Off converts back into a number before adding. For example,
                    ' 3.46 becomes "3.5" and adds 3.5.
                    totalVol(i) = totalVol(i) + Format(d("sngrisseki"), "0.0")
                End If
            Next
        Next i
        ' Six fixed cells followed by seven quantity cells. A non-zero total prints as "#0.0" plus
        ' a space (1234.56 gives "1234.6 "); a zero total leaves the cell empty.
        sData22 = "f=C|埋戻:(転圧有)|ﾙｰｽﾞ|Ｗ2≧4m|m3| SQZ016|"
        For i = 0 To 6
            If totalVol(i) <> 0 Then
                sData22 = sData22 & Format(totalVol(i), "#0.0") & " |"
            Else
                sData22 = sData22 & "|"
            End If
        Next i
        RisekiView.Children.Add(GetRenderTable(sData, sData22, FontM, 0))
        totalLine = totalLine + txtHeight

        ' A thin rule separates consecutive quantity rows inside a section.
        RisekiView.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), New Unit(15228, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), LineDefTh1))

        ' Same summation as the row above, for intKosyuID 15. "〃" in the fixed cells repeats the
        ' entry above.
        For i = 0 To 6
            sQuery = "SELECT dat_Risseki.* " & _
                     "FROM dat_Risseki " & _
                     "WHERE (((dat_Risseki.bytSekkeijyotai)=" & CStr(planMode) & ") AND" & _
                     "((dat_Risseki.intKosyuID)=15) AND ((dat_Risseki.bytDoshituID)=" & TitleDoshituID(i) & "));"
            rsV = OpenRecordset(sQuery, connection)
            totalVol(i) = 0
            For Each d As DataRow In rsV.Rows
                If d("sngrisseki") <> 0 Then
                    totalVol(i) = totalVol(i) + Format(d("sngrisseki"), "0.0")
                End If
            Next
            rsV = Nothing
        Next
        sData22 = "〃| 〃 :(　〃　)|〃|Ｗ1≧4m|〃| SQZ016|"
        For i = 0 To 6
            If totalVol(i) <> 0 Then
                sData22 = sData22 & Format(totalVol(i), "#0.0") & " |"
            Else
                sData22 = sData22 & "|"
            End If
        Next
        RisekiView.Children.Add(GetRenderTable(sData, sData22, FontM, 0))
        totalLine = totalLine + txtHeight

        RisekiView.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), New Unit(15228, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), LineDefTh1))

        ' Same summation for intKosyuID 16.
        For i = 0 To 6
            sQuery = "SELECT dat_Risseki.* " & _
                     "FROM dat_Risseki " & _
                     "WHERE (((dat_Risseki.bytSekkeijyotai)=" & CStr(planMode) & ") AND" & _
                     "((dat_Risseki.intKosyuID)=16) AND ((dat_Risseki.bytDoshituID)=" & TitleDoshituID(i) & "));"
            rsV = OpenRecordset(sQuery, connection)
            totalVol(i) = 0
            For Each d As DataRow In rsV.Rows
                If d("sngrisseki") <> 0 Then
                    totalVol(i) = totalVol(i) + Format(d("sngrisseki"), "0.0")
                End If
            Next
            rsV = Nothing
        Next
        sData22 = "〃| 〃 :(　〃　)|〃|1m≦Ｗ1＜4m|〃| SQZ016|"
        For i = 0 To 6
            If totalVol(i) <> 0 Then
                sData22 = sData22 & Format(totalVol(i), "#0.0") & " |"
            Else
                sData22 = sData22 & "|"
            End If
        Next
        RisekiView.Children.Add(GetRenderTable(sData, sData22, FontM, 0))
        totalLine = totalLine + txtHeight

        RisekiView.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), New Unit(15228, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), LineDefTh1))

        ' Same summation for intKosyuID 17.
        For i = 0 To 6
            sQuery = "SELECT dat_Risseki.* " & _
                     "FROM dat_Risseki " & _
                     "WHERE (((dat_Risseki.bytSekkeijyotai)=" & CStr(planMode) & ") AND" & _
                     "((dat_Risseki.intKosyuID)=17) AND ((dat_Risseki.bytDoshituID)=" & TitleDoshituID(i) & "));"
            rsV = OpenRecordset(sQuery, connection)
            totalVol(i) = 0
            For Each d As DataRow In rsV.Rows
                If d("sngrisseki") <> 0 Then
                    totalVol(i) = totalVol(i) + Format(d("sngrisseki"), "0.0")
                End If
            Next
            rsV = Nothing
        Next
        sData22 = "〃| 〃 :(　〃　)|〃|Ｗ1＜1m|〃| SQZ016|"
        For i = 0 To 6
            If totalVol(i) <> 0 Then
                sData22 = sData22 & Format(totalVol(i), "#0.0") & " |"
            Else
                sData22 = sData22 & "|"
            End If
        Next
        RisekiView.Children.Add(GetRenderTable(sData, sData22, FontM, 0))
        totalLine = totalLine + txtHeight

        RisekiView.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), New Unit(15228, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), LineDefTh1))

        ' Same summation for intKosyuID 18.
        For i = 0 To 6
            sQuery = "SELECT dat_Risseki.* " & _
                     "FROM dat_Risseki " & _
                     "WHERE (((dat_Risseki.bytSekkeijyotai)=" & CStr(planMode) & ") AND" & _
                     "((dat_Risseki.intKosyuID)=18) AND ((dat_Risseki.bytDoshituID)=" & TitleDoshituID(i) & "));"
            rsV = OpenRecordset(sQuery, connection)
            leng = 0
            totalVol(i) = 0
            For Each d As DataRow In rsV.Rows
                If d("sngrisseki") <> 0 Then
                    totalVol(i) = totalVol(i) + Format(d("sngrisseki"), "0.0")
                End If
            Next
            rsV = Nothing
        Next
        sData22 = "〃| 〃 :　(制約有)|〃|現場制約有り|〃| SQZ016|"
        For i = 0 To 6
            If totalVol(i) <> 0 Then
                sData22 = sData22 & Format(totalVol(i), "#0.0") & " |"
            Else
                sData22 = sData22 & "|"
            End If
        Next
        RisekiView.Children.Add(GetRenderTable(sData, sData22, FontM, 0))
        totalLine = totalLine + txtHeight

        RisekiView.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), New Unit(15228, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), LineDefTh1))

        ' Same summation for intKosyuID 206, the last row of the backfill section.
        For i = 0 To 6
            sQuery = "SELECT dat_Risseki.* " & _
                     "FROM dat_Risseki " & _
                     "WHERE (((dat_Risseki.bytSekkeijyotai)=" & CStr(planMode) & ") AND" & _
                     "((dat_Risseki.intKosyuID)=206) AND ((dat_Risseki.bytDoshituID)=" & TitleDoshituID(i) & "));"
            rsV = OpenRecordset(sQuery, connection)
            leng = 0
            totalVol(i) = 0
            For Each d As DataRow In rsV.Rows
                If d("sngrisseki") <> 0 Then
                    totalVol(i) = totalVol(i) + Format(d("sngrisseki"), "0.0")
                End If
            Next
            rsV = Nothing
        Next
        sData22 = "〃| 〃 :小規模土工|〃|山積0.28m3|〃| SQZ016|"
        For i = 0 To 6
            If totalVol(i) <> 0 Then
                sData22 = sData22 & Format(totalVol(i), "#0.0") & " |"
            Else
                sData22 = sData22 & "|"
            End If
        Next
        RisekiView.Children.Add(GetRenderTable(sData, sData22, FontM, 0))
        totalLine = totalLine + txtHeight

        ' A thick rule closes the backfill section before the cross-section diversion heading.
        RisekiView.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), New Unit(15228, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), LineDefTh2))

        sTitle = " 横断流用|一式|||"
        RisekiView.Children.Add(GetRenderTable(sTitle2, sTitle, FontG, 0))
        totalLine = totalLine + txtHeight

        RisekiView.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), New Unit(15228, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), LineDefTh2))

        ' Sub-heading row with no quantities. It has thirteen separators, giving the same cell
        ' count as the quantity rows.
        sData22 = "|間接流用||20t級||||||||||"
        RisekiView.Children.Add(GetRenderTable(sData, sData22, FontM, 0))
        totalLine = totalLine + txtHeight

        ' Indirect cross-section diversion. Columns 0 to 3 sum sglDoryo for classifications 28, 29
        ' and 30, and columns 4 to 6 use 26, 28 and 29 instead.
        For i = 0 To 3
            leng = 0

            totalVol(i) = 0

            sQuery = "SELECT dat_DosekiCyosyo.* " & _
                     "From dat_DosekiCyosyo " & _
                     "WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND " & _
                     "((dat_DosekiCyosyo.strCyoshoBunrui) IN ('28','29','30')) AND ((dat_DosekiCyosyo.bytDoshituID)=" & TitleDoshituID(i) & "));"

            rsV = OpenRecordset(sQuery, connection)
            For Each d As DataRow In rsV.Rows
                If d("sglDoryo") <> 0 Then
                    leng = leng + Format(d("sglDoryo"), "0.0")
                End If
            Next
            rsV = Nothing
            If leng <> 0 Then
                ' The summed volume is divided by RatioC for that slot, and only when the sum is
                ' non-zero. For example, 120.0 with RatioC 0.9 gives about 133.3, printed as
                ' "133.3".
                totalVol(i) = leng / RatioC(i)
            End If
        Next
        For i = 4 To 6
            leng = 0

            totalVol(i) = 0

            sQuery = "SELECT dat_DosekiCyosyo.* " & _
                     "From dat_DosekiCyosyo " & _
                     "WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND " & _
                     "((dat_DosekiCyosyo.strCyoshoBunrui) IN ('26','28','29')) AND ((dat_DosekiCyosyo.bytDoshituID)=" & TitleDoshituID(i) & "));"

            rsV = OpenRecordset(sQuery, connection)
            For Each d As DataRow In rsV.Rows
                If d("sglDoryo") <> 0 Then
                    leng = leng + Format(d("sglDoryo"), "0.0")
                End If
            Next
            rsV = Nothing
            If leng <> 0 Then
                totalVol(i) = leng / RatioC(i)
            End If
        Next i
        sData22 = "f=C|ＢＤ押土運搬|ﾙｰｽﾞ||m3| SQZ006|"
        For i = 0 To 6
            If totalVol(i) <> 0 Then
                sData22 = sData22 & Format(totalVol(i), "#0.0") & " |"
            Else
                sData22 = sData22 & "|"
            End If
        Next
        RisekiView.Children.Add(GetRenderTable(sData, sData22, FontM, 0))
        totalLine = totalLine + txtHeight

        RisekiView.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), New Unit(15228, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), LineDefTh1))

        ' Direct diversion is shown as text only, using the merged s4 layout, and contributes no
        ' numbers.
        sData22 = "|直接流用||切土後に直接横断流用|||切土工で積算計上するのでここでは計上しない。|"
        RisekiView.Children.Add(GetRenderTable(s4, sData22, FontM, 0))
        totalLine = totalLine + txtHeight

        ' Partial rule starting at 7332 twips, the sum of the first six segments, so it only
        ' underlines the soil-column area below the note row.
        RisekiView.Children.Add(New RenderLine(New Unit(7332, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), New Unit(15228, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), LineDefTh1))

        ' On-site diversion row. Columns 0 to 3 read classification 27 and columns 4 to 6 read 25,
        ' both divided by RatioC.
        For i = 0 To 3
            leng = 0

            totalVol(i) = 0

            sQuery = "SELECT dat_DosekiCyosyo.* " & _
                     "From dat_DosekiCyosyo " & _
                     "WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND " & _
                     "((dat_DosekiCyosyo.strCyoshoBunrui)='27') AND ((dat_DosekiCyosyo.bytDoshituID)=" & TitleDoshituID(i) & "));"

            rsV = OpenRecordset(sQuery, connection)
            For Each d As DataRow In rsV.Rows
                If d("sglDoryo") <> 0 Then
                    leng = leng + Format(d("sglDoryo"), "0.0")
                End If
            Next
            rsV = Nothing
            If leng <> 0 Then
                totalVol(i) = leng / RatioC(i)
            End If
        Next
        For i = 4 To 6
            leng = 0

            totalVol(i) = 0

            sQuery = "SELECT dat_DosekiCyosyo.* " & _
                     "From dat_DosekiCyosyo " & _
                     "WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND " & _
                     "((dat_DosekiCyosyo.strCyoshoBunrui)='25') AND ((dat_DosekiCyosyo.bytDoshituID)=" & TitleDoshituID(i) & "));"

            rsV = OpenRecordset(sQuery, connection)
            For Each d As DataRow In rsV.Rows
                If d("sglDoryo") <> 0 Then
                    leng = leng + Format(d("sglDoryo"), "0.0")
                End If
            Next
            rsV = Nothing
            If leng <> 0 Then
                totalVol(i) = leng / RatioC(i)
            End If
        Next
        sData22 = "〃|その場流用|地山|ＢＤ地山掘削押土|〃| S9990|"
        For i = 0 To 6
            If totalVol(i) <> 0 Then
                sData22 = sData22 & Format(totalVol(i), "#0.0") & " |"
            Else
                sData22 = sData22 & "|"
            End If
        Next
        RisekiView.Children.Add(GetRenderTable(sData, sData22, FontM, 0))
        totalLine = totalLine + txtHeight

        RisekiView.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), New Unit(15228, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), LineDefTh2))

        ' The longitudinal diversion section repeats the heading, sub-heading and row structure of
        ' the cross-section block.
        sTitle = " 縦断流用|一式|||"
        RisekiView.Children.Add(GetRenderTable(sTitle2, sTitle, FontG, 0))
        totalLine = totalLine + txtHeight

        RisekiView.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), New Unit(15228, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), LineDefTh2))

        sData22 = "|間接流用||20t級||||||||||"
        RisekiView.Children.Add(GetRenderTable(sData, sData22, FontM, 0))
        totalLine = totalLine + txtHeight

        ' Net volume for columns 0 to 3 is classification 39 minus classification 44. Each pass
        ' subtracts its rows from leng, and after the first pass the sign is flipped.
        For i = 0 To 3
            leng = 0

            totalVol(i) = 0
            myCYoshoItem(0) = 39
            myCYoshoItem(1) = 44
            For j = 0 To 1
                sQuery = "SELECT dat_DosekiCyosyo.* " & _
                         "From dat_DosekiCyosyo " & _
                         "WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND " & _
                         "((dat_DosekiCyosyo.strCyoshoBunrui)='" & CStr(myCYoshoItem(j)) & "') AND" & _
                         " ((dat_DosekiCyosyo.bytDoshituID)=" & TitleDoshituID(i) & "));"

                rsV = OpenRecordset(sQuery, connection)
                For Each d As DataRow In rsV.Rows
                    If d("sglDoryo") <> 0 Then
                        leng = leng - Format(d("sglDoryo"), "0.0")
                    End If
                Next
                rsV = Nothing
                ' Trace: with 39 summing to 100 and 44 summing to 30, the first pass gives −100,
                ' flipped to 100; the second pass gives 100 − 30 = 70. Then 70 / RatioC.
                If j = 0 Then leng = leng * -1
            Next j
            If leng <> 0 Then
                totalVol(i) = leng / RatioC(i)
            End If
        Next
        For i = 4 To 6
            leng = 0

            totalVol(i) = 0
            myCYoshoItem(0) = 39
            myCYoshoItem(1) = 43
            ' For columns 4 to 6 the loop runs only for j = 0, so the net is just the
            ' classification 39 sum divided by RatioC.
            For j = 0 To 0
                sQuery = "SELECT dat_DosekiCyosyo.* " & _
                         "From dat_DosekiCyosyo " & _
                         "WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND " & _
                         "((dat_DosekiCyosyo.strCyoshoBunrui)='" & CStr(myCYoshoItem(j)) & "') AND" & _
                         " ((dat_DosekiCyosyo.bytDoshituID)=" & TitleDoshituID(i) & "));"

                rsV = OpenRecordset(sQuery, connection)
                For Each d As DataRow In rsV.Rows
                    If d("sglDoryo") <> 0 Then
                        leng = leng - Format(d("sglDoryo"), "0.0")
                    End If
                Next
                rsV = Nothing
                If j = 0 Then leng = leng * -1
            Next j
            If leng <> 0 Then
                totalVol(i) = leng / RatioC(i)
            End If
        Next i
        sData22 = "f=C|ＢＤ押土運搬|ﾙｰｽﾞ||m3| SQZ006|"
        For i = 0 To 6
            If totalVol(i) <> 0 Then
                sData22 = sData22 & Format(totalVol(i), "#0.0") & " |"
            Else
                sData22 = sData22 & "|"
            End If
        Next
        RisekiView.Children.Add(GetRenderTable(sData, sData22, FontM, 0))
        totalLine = totalLine + txtHeight

        RisekiView.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), New Unit(15228, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), LineDefTh1))

        sData22 = "|直接流用||切土後に直接縦断流用|||切土工で積算計上するのでここでは計上しない。|"
        RisekiView.Children.Add(GetRenderTable(s4, sData22, FontM, 0))
        totalLine = totalLine + txtHeight

        RisekiView.Children.Add(New RenderLine(New Unit(7332, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), New Unit(15228, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), LineDefTh1))

        ' Longitudinal on-site diversion reads classification 44 for columns 0 to 3 only.
        For i = 0 To 3
            leng = 0

            totalVol(i) = 0

            sQuery = "SELECT dat_DosekiCyosyo.* " & _
                     "From dat_DosekiCyosyo " & _
                     "WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND " & _
                     "((dat_DosekiCyosyo.strCyoshoBunrui)='44') AND" & _
                     " ((dat_DosekiCyosyo.bytDoshituID)=" & TitleDoshituID(i) & "));"

            rsV = OpenRecordset(sQuery, connection)
            For Each d As DataRow In rsV.Rows
                If d("sglDoryo") <> 0 Then
                    leng = leng + Format(d("sglDoryo"), "0.0")
                End If
            Next
            rsV = Nothing
            If leng <> 0 Then
                totalVol(i) = leng / RatioC(i)
            End If
        Next
        ' Columns 4 to 6 are zeroed for this row, and the printing loop below shows them as "－"
        ' instead of an empty cell.
        For i = 4 To 6
            totalVol(i) = 0
        Next
        sData22 = "〃|その場流用|地山|ＢＤ地山掘削押土|〃| S9990|"
        For i = 0 To 6
            If totalVol(i) <> 0 Then
                sData22 = sData22 & Format(totalVol(i), "#0.0") & " |"
            Else
                If i >= 4 Then
                    sData22 = sData22 & "－    |"
                Else
                    sData22 = sData22 & "|"
                End If
            End If
        Next
        RisekiView.Children.Add(GetRenderTable(sData, sData22, FontM, 0))
        totalLine = totalLine + txtHeight

        RisekiView.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), New Unit(15228, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), LineDefTh1))

        ' Dump-truck haulage volume. Columns 0 to 3 combine classifications 50 and 51, while
        ' columns 4 to 6 use 51 alone.
        For i = 0 To 3
            sQuery = "SELECT dat_DosekiCyosyo.* " & _
                     "From dat_DosekiCyosyo " & _
                     "WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND " & _
                     "((dat_DosekiCyosyo.strCyoshoBunrui) IN ('50','51')) AND ((dat_DosekiCyosyo.bytDoshituID)=" & TitleDoshituID(i) & "));"
            rsV = OpenRecordset(sQuery, connection)
            leng = 0
            totalVol(i) = 0
            For Each d As DataRow In rsV.Rows
                If d("sglDoryo") <> 0 Then
                    leng = leng + Format(d("sglDoryo"), "0.0")
                End If
            Next
            rsV = Nothing
            If leng <> 0 Then
                totalVol(i) = leng / RatioC(i)
            End If
        Next
        For i = 4 To 6
            sQuery = "SELECT dat_DosekiCyosyo.* " & _
                     "From dat_DosekiCyosyo " & _
                     "WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND " & _
                     "((dat_DosekiCyosyo.strCyoshoBunrui)='51') AND ((dat_DosekiCyosyo.bytDoshituID)=" & TitleDoshituID(i) & "));"
            rsV = OpenRecordset(sQuery, connection)
            leng = 0
            totalVol(i) = 0
            For Each d As DataRow In rsV.Rows
                If d("sglDoryo") <> 0 Then
                    leng = leng + Format(d("sglDoryo"), "0.0")
                End If
            Next
            rsV = Nothing
            If leng <> 0 Then
                totalVol(i) = leng / RatioC(i)
            End If
        Next
        ' The haul distance printed in this row comes from the diversion list rows with
        ' bytRyuyoKubun 2.
        rsV = OpenRecordset("SELECT * FROM dat_RyuyoKankeiItiran " & _
                            "Where (((bytSekkeijyotai) = " & CStr(planMode) & ") AND ((bytRyuyoKubun)= 2)) ORDER BY bytRyuyoKubun, bytRyuyoBango", connection)

        If rsV.Rows.Count > 0 Then
            ReDim lng(rsV.Rows.Count - 1)
            totalLeng2 = 0
            totalLeng = 0
            For i = 0 To rsV.Rows.Count - 1
                With rsV.Rows(i)
                    lng(i) = 0
                    For j = 4 To 10
                        ' Columns 4 to 10 are read by position, so each row's weight depends on
                        ' the table's column order.
                        lng(i) = lng(i) + .Item(j)
                    Next j
                    ' Each row's sngUnpanKyori is first rounded to a whole number (Int(x + 0.5))
                    ' and then weighted by that row's summed quantity.
                    totalLeng2 = totalLeng2 + lng(i) * Int(.Item("sngUnpanKyori") + 0.5)
                    totalLeng = totalLeng + lng(i)
                End With
                ' Keeps the UI responsive while rows are processed.
                Application.DoEvents()
            Next
            If totalLeng <> 0 Then
                ' Weighted mean distance, rounded to a whole number. For example, weights 10 and
                ' 30 with distances 100 and 140 give (1000 + 4200) / 40 = 130. A zero total weight
                ' yields 0.
                n = Int(totalLeng2 / totalLeng + 0.5)
            Else
                n = 0
            End If
            leng = n

            ' Reduces n to its last digit by repeated subtraction: 127 becomes 7. A negative n is
            ' left unchanged.
            Do While n > 9
                n = n - 10
                Application.DoEvents()
            Loop
            ' Rounds the distance to the nearest ten: 124 gives 120, and 127 gives 127 + 10 − 7 =
            ' 130. A negative n matches neither case, so the distance is left unrounded.
            Select Case n
                Case 0 To 4
                    leng = leng - n
                Case 5 To 9
                    leng = leng + 10 - n
            End Select

            ' Prints the distance twice in the description cell. Below 20 the second figure is 0m;
            ' otherwise it is the distance minus 20, so 130 prints as 130 and 110m.
            If leng < 20 Then
                sData22 = "〃|ＤＴ運搬|ﾙｰｽﾞ|Ｄ=(普)" & Format(leng, "####").PadLeft(4) & " (岩)   0m|〃| SQ002|"
            Else
                sData22 = "〃|ＤＴ運搬|ﾙｰｽﾞ|Ｄ=(普)" & Format(leng, "####").PadLeft(4) & " (岩)" & Format(leng - 20, "####").PadLeft(4) & "m|〃| SQ002|"
            End If
        Else
            ' With no diversion rows the distance fields stay blank, but the volumes from the
            ' haulage queries are still printed.
            sData22 = "〃|ＤＴ運搬|ﾙｰｽﾞ|Ｄ=(普)     (岩)    m|〃| SQ002|"
        End If
        rsV = Nothing
        For i = 0 To 6
            If totalVol(i) <> 0 Then
                sData22 = sData22 & Format(totalVol(i), "#0.0") & " |"
            Else
                sData22 = sData22 & "|"
            End If
        Next
        RisekiView.Children.Add(GetRenderTable(sData, sData22, FontM, 0))
        totalLine = totalLine + txtHeight

        RisekiView.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), New Unit(15228, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), LineDefTh1))

        ' Backhoe loading volume uses classification 51 for all seven columns, divided by RatioC.
        For i = 0 To 3
            sQuery = "SELECT dat_DosekiCyosyo.* " & _
                     "From dat_DosekiCyosyo " & _
                     "WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND " & _
                     "((dat_DosekiCyosyo.strCyoshoBunrui)='51') AND ((dat_DosekiCyosyo.bytDoshituID)=" & TitleDoshituID(i) & "));"
            rsV = OpenRecordset(sQuery, connection)
            leng = 0
            totalVol(i) = 0
            For Each d As DataRow In rsV.Rows
                If d("sglDoryo") <> 0 Then
                    leng = leng + Format(d("sglDoryo"), "0.0")
                End If
            Next
            rsV = Nothing
            If leng <> 0 Then
                totalVol(i) = leng / RatioC(i)
            End If
        Next
        For i = 4 To 6
            sQuery = "SELECT dat_DosekiCyosyo.* " & _
                     "From dat_DosekiCyosyo " & _
                     "WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND " & _
                     "((dat_DosekiCyosyo.strCyoshoBunrui)='51') AND ((dat_DosekiCyosyo.bytDoshituID)=" & TitleDoshituID(i) & "));"
            rsV = OpenRecordset(sQuery, connection)
            leng = 0
            totalVol(i) = 0
            For Each d As DataRow In rsV.Rows
                If d("sglDoryo") <> 0 Then
                    leng = leng + Format(d("sglDoryo"), "0.0")
                End If
            Next
            rsV = Nothing
            If leng <> 0 Then
                totalVol(i) = leng / RatioC(i)
            End If
        Next i
        sData22 = "〃|ＢＨ積込手間|ﾙｰｽﾞ|ＢＨ山積 0.80～1.4m3積|〃| SQZ007|"
        For i = 0 To 6
            If totalVol(i) <> 0 Then
                sData22 = sData22 & Format(totalVol(i), "#0.0") & " |"
            Else
                sData22 = sData22 & "|"
            End If
        Next
        RisekiView.Children.Add(GetRenderTable(sData, sData22, FontM, 0))
        totalLine = totalLine + txtHeight

        RisekiView.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), New Unit(15228, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), LineDefTh1))

        ' A row with empty cells, added twice as spacer rows with the same layout as the quantity
        ' rows.
        sData22 = "|||||||||||||"
        RisekiView.Children.Add(GetRenderTable(sData, sData22, FontM, 0))
        totalLine = totalLine + txtHeight

        RisekiView.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), New Unit(15228, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), LineDefTh1))

        RisekiView.Children.Add(GetRenderTable(sData, sData22, FontM, 0))
        totalLine = totalLine + txtHeight

        RisekiView.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), New Unit(15228, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), LineDefTh1))

        ' The closing fill-total row holds only text, in the merged layout.
        sData22 = "|盛土量計(締固め)||横断流用＋縦断流用|〃||別表『敷均し転圧総括表』を参照|"
        RisekiView.Children.Add(GetRenderTable(s4, sData22, FontM, 0))

        totalLine = totalLine + txtHeight
        ' Thick rule under the last row, using the same running offset as every earlier rule.
        RisekiView.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), New Unit(15228, UnitTypeEnum.Twip), New Unit(CStr(totalLine) & "pt"), LineDefTh2))

        ' The title block and table block are stacked in one area, which is what the caller
        ' receives.
        Dim myView As New C1.C1Preview.RenderArea
        myView.Children.Add(TitleView)
        myView.Children.Add(RisekiView)

        connection.Close()
        Return myView

    End Function

End Module
