' Builds a printable summary table of surplus soil and soil shortage as a C1 Preview RenderArea: a
' title area with the title and the name from get_Rname, followed by a report area of fixed-width
' table rows. It opens the temporary database once, reads the soil types for the current planMode
' to fill up to seven quantity columns, then queries dat_DosekiCyosyo once per column for each
' surplus-soil row. The shortage quantity is placed on either the reused-soil row or the
' purchased-soil row, depending on a flag in dat_KeisanJyoken. Each row is drawn through
' GetRenderTable, and horizontal rules are placed at a running height that must stay in step with
' the rows added.
Option Strict Off
Option Explicit On

Imports C1.C1Preview
Imports System.Data.OleDb

Partial Module ModPrt

    Public Function PrintZandoSokatu1904() As RenderArea

        ' The rows and rules go into Report, the title goes into hedrep, and frmrep stacks the two
        ' as the returned result.
        Dim Report As New RenderArea
        Dim hedrep As New RenderArea
        Dim frmrep As New RenderArea

        Dim Db As OleDbConnection
        Dim d5Rs, wkrs As DataTable
        Dim strRname As String

        Dim intloop As Integer
        Dim intloop2 As Integer

        Dim sglDoryo As Single

        ' The seven slots are the seven quantity columns. Slots 0-3 hold soil IDs below 7, slots
        ' 4-6 hold IDs above 6, and ID 0 marks an empty slot.
        Dim I_ID(6) As Single
        Dim S_KR(6) As Single
        Dim HENKAL(6) As Single
        Dim HENKAC(6) As Single
        Dim splDoryo(6) As Single

        Dim intDoshituID(2) As Integer

        Dim TmpDoshitu As String

        Dim TmpLine As String
        Dim TmpLine1 As String
        Dim TmpLine2 As String
        Dim TmpLine3 As String
        Dim TmpLine4 As String
        Dim TmpLine5 As String
        Dim TmpLine6 As String

        ' Running vertical offset, in points, of the bottom of the last row added to Report. Every
        ' rule is drawn at this value, so each row added must also add lngHeight here.
        Dim HeightCntr As Long

        Dim lngHeight As Integer

        Dim HEADID As String
        Dim HEAD2 As String

        Dim LineDefB As LineDef
        Dim LineDefT As LineDef

        Dim row As RenderTable

        LineDefB = New LineDef(CType("0.1pt", Unit), System.Drawing.Color.Black)
        LineDefT = New LineDef(CType("0.5pt", Unit), System.Drawing.Color.Black)

        ' Resolved before the database is opened, so it sits outside the Try.
        strRname = get_Rname("", "")


        ' Closed in the Finally block, so the connection is released even when a query or the
        ' layout throws.
        Db = OpenDatabase("Tmp.ewj", GPath)
        Try

        hedrep.Children.Add(New RenderText("残土・不足土総括表", New Font("ＭＳ ゴシック", 18)))

        Dim font1 As Font
        Dim font2 As Font

        font1 = New Font("ＭＳ 明朝", 10)
        font2 = New Font("ＭＳ ゴシック", 10)

        ' One height measured with font1 is used for every row, including the font2 header and
        ' section rows.
        lngHeight = TextHeight(font1)


        hedrep.Children.Add(New RenderText(" "))
        hedrep.Children.Add(New RenderText(strRname, font1))

        ' Column widths are in twips. The six leading columns sum to 744+1860+558+2418+744+930 =
        ' 7254, and the final 7812 equals 7 × 1116, so this header row spans the same 15066 twips
        ' as the thirteen-column rows.
        TmpLine1 = "+^~" & CStr(744) & "|^+~" & CStr(1860) & "|" & "^+~" & CStr(558) & "|" & "^+~" & CStr(2418) & "|" & "^+~" & CStr(744) & "|" & "^+~" & CStr(930) & "|" & "^+~B" & CStr(7812)
        TmpLine3 = "+^~" & CStr(744) & "|^+~" & CStr(1860) & "|" & "^+~" & CStr(558) & "|" & "^+~" & CStr(2418) & "|" & "^+~" & CStr(744) & "|" & "^+~" & CStr(930) & "|" & "^+~" & CStr(1116) & "|" & "^+~" & CStr(1116) & "|" & "^+~" & CStr(1116) & "|" & "^+~" & CStr(1116) & "|" & "^+~" & CStr(1116) & "|" & "^+~" & CStr(1116) & "|" & "^+~" & CStr(1116)
        ' The seven cells leave the first five columns blank and put the code and soil-name
        ' captions over the last two columns.
        HEADID = "|||||" & "コード|" & "土　　質　　名"
        ' Six fixed captions. The loops below append exactly seven soil-name cells, which
        ' completes the thirteen cells that TmpLine3 defines.
        HEAD2 = "変化率|工　種　名|状態|積　算　条　件|単位|番号|"

        row = GetRenderTable(TmpLine1, HEADID, font2, 0)

        row.Style.GridLines.Top = LineDefT

        Report.Children.Add(row)

        HeightCntr = HeightCntr + lngHeight

        ' The ORDER BY sets the left-to-right order of the soil columns within each of the two
        ' groups.
        d5Rs = OpenRecordset("SELECT dat_Doshitu.* From dat_Doshitu " & "Where (((dat_Doshitu.bytSekkeijyotai) = " & planMode & ")) " & "ORDER BY dat_Doshitu.bytDkbn , dat_Doshitu.bytDoshituJyun;", Db)

        With d5Rs
            If .Rows.Count > 0 Then
                intloop = 0
                For Each drDoshitu As DataRow In .Rows
                    ' First pass: IDs below 7 are assigned to slots 0, 1, 2 and so on in query
                    ' order, together with their header names and both rates.
                    If drDoshitu("bytDoshituID") < 7 Then
                        HEAD2 = HEAD2 & drDoshitu("strDoshituNameS") & "|"
                        I_ID(intloop) = drDoshitu("bytDoshituID")
                        HENKAL(intloop) = drDoshitu("strHenkaL")
                        S_KR(intloop) = drDoshitu("strHenkaC")
                        intloop = intloop + 1
                    End If
                Next
                ' Pads the first group to four cells with blank headers and ID 0, so the second
                ' group always starts at slot 4. For example, with two low IDs, slots 2 and 3 are
                ' blanked.
                For intloop2 = intloop To 3
                    HEAD2 = HEAD2 & "|"
                    I_ID(intloop2) = 0
                Next
                intloop = 0
                For Each drDoshitu As DataRow In .Rows
                    ' Second pass: IDs above 6 fill slots 4-6 in query order.
                    If drDoshitu("bytDoshituID") > 6 Then
                        HEAD2 = HEAD2 & drDoshitu("strDoshituNameS") & "|"
                        I_ID(intloop + 4) = drDoshitu("bytDoshituID")
                        HENKAL(intloop + 4) = drDoshitu("strHenkaL")
                        S_KR(intloop + 4) = drDoshitu("strHenkaC")
                        intloop = intloop + 1
                    End If
                Next
                For intloop2 = intloop To 2
                    HEAD2 = HEAD2 & "|"
                    I_ID(intloop2 + 4) = 0
                Next
            End If
        End With

        d5Rs = Nothing

        ' The section-title row uses four columns. The first is 5580 = 744+1860+558+2418, so the
        ' section-title row lines up with the table below it.
        TmpLine2 = "+~" & CStr(5580) & "|^+~" & CStr(744) & "|+~" & CStr(930) & "|" & "^+~" & CStr(7812)
        row = GetRenderTable(TmpLine3, HEAD2, font2, 0)
        row.Style.GridLines.Bottom = LineDefT
        Report.Children.Add(row)

        HeightCntr = HeightCntr + lngHeight


        ' This is the body-row layout: the same thirteen columns as TmpLine3, with a different
        ' prefix on the seven 1116-twip quantity cells.
        TmpLine4 = "+^~" & CStr(744) & "|+~" & CStr(1860) & "|" & "^+~" & CStr(558) & "|+~" & CStr(2418) & "|" & "^+~" & CStr(744) & "|+~" & CStr(930) & "|" & ">+~" & CStr(1116) & "|>+~" & CStr(1116) & "|>+~" & CStr(1116) & "|>+~" & CStr(1116) & "|>+~" & CStr(1116) & "|>+~" & CStr(1116) & "|>+~" & CStr(1116)
        ' Same six leading columns as TmpLine4, but the seven quantity columns are merged into one
        ' 7812-twip cell for the single shortage figure.
        TmpLine5 = "+^~" & CStr(744) & "|+~" & CStr(1860) & "|" & "^+~" & CStr(558) & "|+~" & CStr(2418) & "|" & "^+~" & CStr(744) & "|+~" & CStr(930) & "|+~" & CStr(7812)

        TmpLine6 = " 残土処理||||"

        Report.Children.Add(GetRenderTable(TmpLine2, TmpLine6, font2, 0))
        HeightCntr = HeightCntr + lngHeight
        ' The full-width rule runs from x 0 to 15066 twips, which is the sum of the column widths,
        ' and sits at the bottom of the row just added.
        Report.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", New Unit(15066, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", LineDefT))


        ' For each column, the quantities of classification '41' for that soil are summed. A slot
        ' padded to ID 0 queries bytDoshituID = 0.
        For intloop = 0 To 6
            sglDoryo = 0
            splDoryo(intloop) = 0
            wkrs = OpenRecordset("SELECT dat_DosekiCyosyo.* From dat_DosekiCyosyo " & "WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & planMode & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui)='41') AND ((dat_DosekiCyosyo.bytDoshituID)=" & CStr(I_ID(intloop)) & "));", Db)
            For Each drDoryo As DataRow In wkrs.Rows
                If drDoryo("sglDoryo") <> 0 Then
                    ' Format returns text, and Option Strict Off converts it back when adding.
                    ' Each value is therefore rounded to one decimal before summing; for example,
                    ' 12.34 and 5.06 add up as 12.3 + 5.1 = 17.4.
                    sglDoryo = sglDoryo + Format(drDoryo("sglDoryo"), "0.0")
                End If
            Next
            wkrs = Nothing
            If sglDoryo <> 0 Then
                ' The sum is converted using the slot's strHenkaC rate, for example 100.0 / 0.8 =
                ' 125.0. A zero sum skips the division and leaves the column at 0.
                splDoryo(intloop) = sglDoryo / S_KR(intloop)
            End If
        Next

        ' Only the first matching dat_KeisanJyoken row is used. If there is none, both haul rows
        ' are omitted while the sections below still print.
        wkrs = OpenRecordset("SELECT dat_KeisanJyoken.* From dat_KeisanJyoken " & "WHERE (((dat_KeisanJyoken.bytSekkeijyotai)=" & planMode & "));", Db)

        With wkrs
            If .Rows.Count > 0 Then
                With wkrs.Rows(0)
                    ' An empty distance prints as four spaces. Otherwise the distance is trimmed
                    ' and left-padded to width 4, so "12" prints as "  12".
                    If .Item("strZandoKyori1") = "" Then
                        TmpLine = "f=1|ＤＴ運搬(第一)|ﾙｰｽﾞ|Ｄ=" & Space(4) & " km|m3| SQ002|"
                    Else
                        TmpLine = "f=1|ＤＴ運搬(第一)|ﾙｰｽﾞ|Ｄ=" & Trim(.Item("strZandoKyori1")).PadLeft(4) & " km|m3| SQ002|"
                    End If

                    ' A non-zero quantity prints as "#0.0" followed by two spaces, for example
                    ' 125.0 → "125.0  ". A zero leaves the cell empty, so each row always gets
                    ' seven quantity cells.
                    For intloop = 0 To 6
                        If splDoryo(intloop) <> 0 Then
                            TmpLine = TmpLine & Format(splDoryo(intloop), "#0.0") & "  |"
                        Else
                            TmpLine = TmpLine & "|"
                        End If
                    Next

                    row = GetRenderTable(TmpLine4, TmpLine, font1, 0)
                    Report.Children.Add(row)
                    HeightCntr = HeightCntr + lngHeight
                    Report.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", New Unit(15066, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", LineDefB))

                    ' The second haul row shows only its distance; its seven quantity cells are
                    ' always blank.
                    If .Item("strZandoKyori2") = "" Then
                        TmpLine = "〃|ＤＴ運搬(第二)|ﾙｰｽﾞ|Ｄ=" & Space(4) & " km|〃| SQ002||||||||"
                    Else
                        TmpLine = "〃|ＤＴ運搬(第二)|ﾙｰｽﾞ|Ｄ=" & Trim(.Item("strZandoKyori2")).PadLeft(4) & " km|〃| SQ002||||||||"
                    End If
                    row = GetRenderTable(TmpLine4, TmpLine, font1, 0)
                    Report.Children.Add(row)
                    HeightCntr = HeightCntr + lngHeight
                    Report.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", New Unit(15066, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", LineDefB))
                End With
            End If
        End With
        wkrs = Nothing

        ' Same summation as above, but for classification '53'. It feeds the loading row.
        For intloop = 0 To 6
            sglDoryo = 0
            splDoryo(intloop) = 0
            wkrs = OpenRecordset("SELECT dat_DosekiCyosyo.* From dat_DosekiCyosyo " & "WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & planMode & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui)='53') AND ((dat_DosekiCyosyo.bytDoshituID)=" & CStr(I_ID(intloop)) & "));", Db)
            For Each drDoryo As DataRow In wkrs.Rows
                If drDoryo("sglDoryo") <> 0 Then
                    sglDoryo = sglDoryo + Format(drDoryo("sglDoryo"), "0.0")
                End If
            Next
            wkrs = Nothing
            If sglDoryo <> 0 Then
                splDoryo(intloop) = sglDoryo / S_KR(intloop)
            End If
        Next

        TmpLine = "〃|ＢＨ積込手間|ﾙｰｽﾞ|ＢＨ 山積0.8～1.4m3積|〃| SQZ007|"

        For intloop = 0 To 6
            If splDoryo(intloop) <> 0 Then
                TmpLine = TmpLine & Format(splDoryo(intloop), "#0.0") & "  |"
            Else
                TmpLine = TmpLine & "|"
            End If
        Next

        Report.Children.Add(GetRenderTable(TmpLine4, TmpLine, font1, 0))
        HeightCntr = HeightCntr + lngHeight
        Report.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", New Unit(15066, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", LineDefB))

        ' A caption-only row, and no rule is drawn under it.
        TmpLine = "|残土受入れ地||||||||||||"
        Report.Children.Add(GetRenderTable(TmpLine4, TmpLine, font1, 0))
        HeightCntr = HeightCntr + lngHeight

        ' Recomputes the classification '41' totals, because splDoryo was overwritten by the '53'
        ' pass. The disposal row therefore repeats the first haul row's figures.
        For intloop = 0 To 6
            sglDoryo = 0
            splDoryo(intloop) = 0
            wkrs = OpenRecordset("SELECT dat_DosekiCyosyo.* From dat_DosekiCyosyo " & "WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & planMode & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui)='41') AND ((dat_DosekiCyosyo.bytDoshituID)=" & CStr(I_ID(intloop)) & "));", Db)
            For Each drDoryo As DataRow In wkrs.Rows
                If drDoryo("sglDoryo") <> 0 Then
                    sglDoryo = sglDoryo + Format(drDoryo("sglDoryo"), "0.0")
                End If
            Next
            wkrs = Nothing
            If sglDoryo <> 0 Then
                splDoryo(intloop) = sglDoryo / S_KR(intloop)
            End If
        Next


        ' Continues the caption of the previous row, which is why that row has no rule beneath it.
        TmpLine = "〃|での処理|ﾙｰｽﾞ||〃| SQZ003|"

        For intloop = 0 To 6
            If splDoryo(intloop) <> 0 Then
                TmpLine = TmpLine & Format(splDoryo(intloop), "#0.0") & "  |"
            Else
                TmpLine = TmpLine & "|"
            End If
        Next

        Report.Children.Add(GetRenderTable(TmpLine4, TmpLine, font1, 0))
        HeightCntr = HeightCntr + lngHeight
        Report.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", New Unit(15066, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", LineDefB))

        ' Six blank rows with thin rules, then a seventh closed by the thick rule. Together they
        ' give seven filler rows.
        TmpLine = "|||||||||||||"
        For intloop = 0 To 5
            Report.Children.Add(GetRenderTable(TmpLine4, TmpLine, font1, 0))
            HeightCntr = HeightCntr + lngHeight
            Report.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", New Unit(15066, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", LineDefB))
        Next
        Report.Children.Add(GetRenderTable(TmpLine4, TmpLine, font1, 0))
        HeightCntr = HeightCntr + lngHeight

        Report.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", New Unit(15066, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", LineDefT))

        '不足土　購入先
        wkrs = OpenRecordset("SELECT dat_DosekiCyosyo.* From dat_DosekiCyosyo " & "WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & planMode & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui)='38') AND ((dat_DosekiCyosyo.bytDoshituID)=0)) ORDER BY dat_DosekiCyosyo.lngJyunban;", Db)

        ' Only the last row by lngJyunban counts. A negative value is negated and divided by 0.9;
        ' for example, -45 → 50.0 → "50.0". A zero or positive value, or no rows, leaves the cell
        ' empty.
        If wkrs.Rows.Count > 0 Then
            With wkrs.Rows(wkrs.Rows.Count - 1)
                If 0 > .Item("sglDoryo") Then
                    TmpDoshitu = Trim(Format(.Item("sglDoryo") * -1 / 0.9, "0.0"))
                Else
                    TmpDoshitu = ""
                End If
            End With
        Else
            TmpDoshitu = ""
        End If

        wkrs = Nothing

        ' Reuses the four-column section layout from the surplus-soil title.
        TmpLine6 = " 不足土（他の現場からの流用土）||||"

        Report.Children.Add(GetRenderTable(TmpLine2, TmpLine6, font2, 0))
        HeightCntr = HeightCntr + lngHeight
        Report.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", New Unit(15066, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", LineDefT))

        wkrs = OpenRecordset("SELECT dat_KeisanJyoken.* From dat_KeisanJyoken " & "WHERE (((dat_KeisanJyoken.bytSekkeijyotai)=" & planMode & "));", Db)

        If wkrs.Rows.Count > 0 Then
            ' When blnFusokudo is True, the shortage figure goes on this reused-soil row and the
            ' purchased-soil row below is left empty. Space(9 - Len) right-aligns it in nine
            ' characters, so "50.0" gets five leading spaces.
            If wkrs.Rows(0).Item("blnFusokudo") = True Then
                ' ToString lets a null distance print as blank. The distance is padded to width 5
                ' here, not the width 4 used for surplus soil.
                TmpLine = "f=1|ＤＴ運搬|ﾙｰｽﾞ|Ｄ=" & Trim(wkrs.Rows(0).Item("strFusokudoKyori").ToString).PadLeft(5) & "km|m3| S9990|" & Space(9 - Len(TmpDoshitu)) & TmpDoshitu & "|"
            Else
                TmpLine = "f=1|ＤＴ運搬|ﾙｰｽﾞ|Ｄ=" & Trim(wkrs.Rows(0).Item("strFusokudoKyori").ToString).PadLeft(5) & "km|m3| S9990||"
            End If
        End If

        wkrs = Nothing
        ' If no dat_KeisanJyoken row matched, TmpLine still holds the blank-row text from above,
        ' and this row prints empty.
        Report.Children.Add(GetRenderTable(TmpLine5, TmpLine, font1, 0))
        HeightCntr = HeightCntr + lngHeight
        Report.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", New Unit(15066, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", LineDefB))

        TmpLine = "|||||||||||||"
        Report.Children.Add(GetRenderTable(TmpLine4, TmpLine, font1, 0))
        HeightCntr = HeightCntr + lngHeight
        Report.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", New Unit(15066, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", LineDefB))

        Report.Children.Add(GetRenderTable(TmpLine4, TmpLine, font1, 0))
        HeightCntr = HeightCntr + lngHeight
        Report.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", New Unit(15066, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", LineDefT))

        TmpLine6 = " 不足土（購入土）||||"
        Report.Children.Add(GetRenderTable(TmpLine2, TmpLine6, font2, 0))
        HeightCntr = HeightCntr + lngHeight
        Report.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", New Unit(15066, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", LineDefT))

        wkrs = OpenRecordset("SELECT dat_KeisanJyoken.* From dat_KeisanJyoken " & "WHERE (((dat_KeisanJyoken.bytSekkeijyotai)=" & planMode & "));", Db)
        If wkrs.Rows.Count > 0 Then
            ' The opposite test to the reused-soil row, so the shortage figure appears on exactly
            ' one of the two rows.
            If wkrs.Rows(0).Item("blnFusokudo") = False Then
                TmpLine = "f=1|ＤＴ運搬|ﾙｰｽﾞ|Ｄ=" & Trim(wkrs.Rows(0).Item("strFusokudoKyori").ToString).PadLeft(5) & "km|m3| S3191|" & Space(9 - Len(TmpDoshitu)) & TmpDoshitu & "|"
            Else
                TmpLine = "f=1|ＤＴ運搬|ﾙｰｽﾞ|Ｄ=" & Trim(wkrs.Rows(0).Item("strFusokudoKyori").ToString).PadLeft(5) & "km|m3| S3191||"
            End If
        End If

        wkrs = Nothing
        Report.Children.Add(GetRenderTable(TmpLine5, TmpLine, font1, 0))
        HeightCntr = HeightCntr + lngHeight
        Report.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", New Unit(15066, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", LineDefB))

        TmpLine = "|||||||||||||"

        ' Three blank rows with thin rules, then the closing row with the thick bottom rule.
        For intloop = 0 To 2
            Report.Children.Add(GetRenderTable(TmpLine4, TmpLine, font1, 0))
            HeightCntr = HeightCntr + lngHeight
            Report.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", New Unit(15066, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", LineDefB))

        Next
        '最下行枠

        Report.Children.Add(GetRenderTable(TmpLine4, TmpLine, font1, 0))
        HeightCntr = HeightCntr + lngHeight
        Report.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", New Unit(15066, UnitTypeEnum.Twips), CStr(HeightCntr) + "pt", LineDefT))

        Finally
            ' Runs on success or failure. An exception still propagates, and the assembly below is
            ' then skipped.
            Db.Close()
            Db = Nothing
        End Try


        ' The title area is added before the table, so it prints above it.
        frmrep.Children.Add(hedrep)
        frmrep.Children.Add(Report)

        PrintZandoSokatu1904 = frmrep

    End Function

End Module
