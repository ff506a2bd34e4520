' Builds the printable embankment earthwork breakdown (盛土土工内訳書) for one soil type as a C1 preview
' RenderArea. Each section header and data row is a RenderTable made by GetRenderTable from a
' pipe-separated cell string. Horizontal rules are drawn at a running vertical offset so that they
' line up under those rows. Quantities come from queries on the Tmp.ewj database, filtered by the
' global planMode and the DoshituID argument: dat_Risseki feeds the 埋戻し rows, dat_DosekiCyosyo
' (grouped by strCyoshoBunrui codes) feeds the flow rows, dat_RyuyoKankeiItiran gives the mean
' haul distance and dat_KeisanJyoken gives the disposal distances. IDs below 7 select the soil
' variants of rows and queries, and 7 and above select the rock variants.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports C1.C1Preview
Partial Module ModPrt
    ''' <summary>
    ''' Returns a RenderArea holding the title block followed by the table body. blnMorido gates
    ''' only the dat_Risseki lookups for the 埋戻し rows, so when it is False those rows print with
    ''' empty quantity cells. DoshituC divides most volumes before they are shown and appears in the
    ''' formula text as １／DoshituC. The call also runs an UPDATE on dat_KeisanJyoken, so it writes
    ''' to the database as well as reading from it.
    ''' </summary>
    Function PrintMoridoUtiwake1904(ByVal DoshituID As Integer, ByVal blnMorido As Boolean, ByVal DoshituC As Single, ByVal DoshituNM As String, ByVal blnPrev As Boolean, ByVal PgCnt As Integer) As RenderArea

        Dim cn As OleDbConnection, rs As DataTable
        Dim strSQL As String
        Dim gName As String
        Dim i As Integer, j As Integer
        ' Holds the strCyoshoBunrui codes that the 縦断流用 calculation loops over. Only indices 0 and
        ' 1 are assigned, and the soil and rock branches assign them differently.
        Dim LoopMtx(2) As Integer
        Dim DorokoG As Single
        Dim strTitle, strMsg, strFormat, strFormatHead As String
        Dim karaTable As String
        Dim ListFont As Font
        Dim ListFont2 As Font
        ' Heavy 0.5pt rule, drawn at header and section boundaries. Gline below is the thin 0.1pt
        ' rule drawn between data rows inside a section.
        Dim GyoumatuLine1 As New LineDef("0.5pt", Color.Black)
        Dim Gline As New LineDef("0.1pt", Color.Black)
        Dim recDoshituC1 As DataRow
        ' Reused scratch total. Each row resets it to 0, fills it with that row's volume (divided
        ' by DoshituC wherever the row prints a formula) and prints it only when it is nonzero.
        Dim dblRisseki_Gokei As Single

        gName = Get_Rname("", "") '現場名取得

        ' The connection is opened before Try so that the Finally block only disposes a connection
        ' that was actually obtained. Every query and the UPDATE below share this one connection.
        cn = OpenDatabase("Tmp.ewj", sdmCommon.GPath)
        Try

        ' CsT is the running total for a group of codes. CsT1 to CsT3 are per-code subtotals that
        ' are echoed in the printed formula. CsT21 and CsT31 split the 縦断流用 total by code.
        Dim CsT, CsT1, CsT2, CsT3, CsT21, CsT31 As Single
        ' Vertical offset, in points, of the next rule. It grows by HGyo once per table row, so a
        ' RenderLine placed at LineCount falls on the bottom edge of the last row added. Adding or
        ' removing a row without the matching HGyo step shifts every later rule.
        Dim LineCount As Long '行数をカウント
        Dim HGyo As Integer
        Dim Mtx_L() As Single
        Dim SM, TM As Single
        Dim K As Single
        Dim recData As DataRow

        ListFont = New Font("ＭＳ 明朝", 10)
        ListFont2 = New Font("ＭＳ ゴシック", 10)
        'フォントの高さを切り上げて返す
        HGyo = TextHeight(ListFont)

        'タイトルをｾｯﾄ
        Dim Ren As New RenderArea
        ' Ren1 collects the title block and Ren2 is the outer container returned at the end. Ren,
        ' above, collects the table body.
        Dim Ren1 As New RenderArea
        Dim Ren2 As New RenderArea

        ' IDs below 7 get the 普通土 heading; 7 and above get the 岩 heading. The same threshold picks
        ' the soil or rock branch throughout the rest of the method.
        If DoshituID < 7 Then
            Ren1.Children.Add(New C1.C1Preview.RenderText("盛土土工内訳書（普通土用）", New System.Drawing.Font("ＭＳ ゴシック", 18)))
        Else
            Ren1.Children.Add(New C1.C1Preview.RenderText("盛土土工内訳書（岩用）", New System.Drawing.Font("ＭＳ ゴシック", 18)))
        End If
        Application.DoEvents()
        Ren1.Children.Add(New C1.C1Preview.RenderText(" "))
        Ren1.Children.Add(New C1.C1Preview.RenderText(gName, ListFont))

        'タイトル行のセルの割合と内容を設定
        strFormat = "+^~" & 744 & "|^+~" & 1860 & "|^+~" & 558 & "|^+~" & 2976 & "|^+~" & 744 & "|^+~" & 930 & "|^+~B" & 1116 & "|^+~" & 6138

        ' Has the same widths as strFormat, but the seventh cell has no B marker. It is used for
        ' the second header row.
        karaTable = "+^~" & 744 & "|^+~" & 1860 & "|^+~" & 558 & "|^+~" & 2976 & "|^+~" & 744 & "|^+~" & 930 & "|^+~" & 1116 & "|^+~" & 6138

        ' Pieces are matched to the eight cells in order. The five empty leading pieces put コード
        ' and 土 質 名 in the sixth and seventh cells.
        strTitle = "|||||コード|土 質 名|"
        ' The soil name lands in the seventh cell, the column where each data row later writes its
        ' quantity. The eighth cell heads the formula text.
        strMsg = "変化率|工　種　名|状態|積　算　条　件|単位|番号|" & DoshituNM & "|計　算　式"
        Dim rt As RenderTable

        LineCount = 0
        ' The first header row takes the heavy rule as its top border, and the second row takes it
        ' as its bottom border. Together they frame the header.
        rt = GetRenderTable(strFormat, strTitle, ListFont2, 0)
        rt.Style.GridLines.Top = GyoumatuLine1
        Ren.Children.Add(rt)
        LineCount = LineCount + HGyo

        rt = GetRenderTable(karaTable, strMsg, ListFont2, 0)
        rt.Style.GridLines.Bottom = GyoumatuLine1
        Ren.Children.Add(rt)
        LineCount = LineCount + HGyo

        ' Section-header layout: 6138 equals the first four data columns together, and 7254 equals
        ' 1116 + 6138. The total is still 15066, so a section title spans the left half of the
        ' grid.
        strFormatHead = "+~" & 6138 & "|^+~" & 744 & "|+~" & 930 & "|^+~" & 7254
        strTitle = " 埋戻し||||"
        Ren.Children.Add(GetRenderTable(strFormatHead, strTitle, ListFont2, 0))
        LineCount = LineCount + HGyo

        ' The first rule sits below the three header rows, where LineCount equals 3 × HGyo.
        Ren.Children.Add(New RenderLine(New C1.C1Preview.Unit(0, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), _
                                        New C1.C1Preview.Unit(15066, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), GyoumatuLine1))
        ' Used for all data rows. The widths match the header layout and only the markers differ,
        ' so data cells stay aligned under their headings.
        strFormat = "+^~" & 744 & "|+~" & 1860 & "|^+~" & 558 & "|+~" & 2976 & "|^+~" & 744 & "|+~" & 930 & "|>+~" & 1116 & "|+~" & 6138

        dblRisseki_Gokei = 0

        ' Sums sngrisseki for intKosyuID 14 rows of this soil and plan. Each value is rounded to
        ' one decimal by Format before it is added. Format returns a string, and Option Strict Off
        ' converts it back for the addition. Example: 12.34 and 7.06 add as 12.3 + 7.1 = 19.4.
        If blnMorido Then
            '--------- 被覆掘削　盛土掘削(1層目) -------------------------------
            strSQL = "SELECT dat_Risseki.* FROM dat_Risseki WHERE (((dat_Risseki.bytSekkeijyotai)=" & CStr(planMode) & ") AND" & _
                     "((dat_Risseki.intKosyuID)=14) AND ((dat_Risseki.bytDoshituID)=" & DoshituID & "));"
            rs = OpenRecordset(strSQL, cn)

            For Each recd As DataRow In rs.Rows
                If recd.Item("sngrisseki") <> 0 Then
                    dblRisseki_Gokei = dblRisseki_Gokei + Format(recd.Item("sngrisseki"), "0.0")
                End If
            Next
            rs = Nothing
        End If

        ' The row text fills the first six cells, and the quantity and formula cells are appended
        ' below. A zero total appends only a separator, so the row still ends with blank quantity
        ' and formula cells instead of printing 0.0.
        strTitle = "f=C|埋戻:(転圧有)|ﾙｰｽﾞ|Ｗ2≧4m|m3| SQZ016|"
        If dblRisseki_Gokei <> 0 Then
            strTitle = strTitle & Format(dblRisseki_Gokei, "#0.0") & " |土量計算書より"
        Else
            strTitle = strTitle & "|"
        End If
        Ren.Children.Add(GetRenderTable(strFormat, strTitle, ListFont, 0))

        'セルの上下に罫線を適用するための行の高さ作成用
        LineCount = LineCount + HGyo

        ' A thin rule closes each 埋戻し row. It is drawn after LineCount has advanced past that row.
        Ren.Children.Add(New RenderLine(New C1.C1Preview.Unit(0, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), _
                                        New C1.C1Preview.Unit(15066, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), Gline))


        ' Cleared so the previous layer's volume does not carry over when blnMorido is False or no
        ' rows match.
        dblRisseki_Gokei = 0

        '-------------　　盛土掘削(2層目)　　-------------------------------
        If blnMorido Then
            ' Same pattern as the first layer, here for intKosyuID 15. The ditto marks (〃) in the
            ' row text repeat the cells of the row above.
            strSQL = "SELECT dat_Risseki.* FROM dat_Risseki WHERE (((dat_Risseki.bytSekkeijyotai)=" & CStr(planMode) & ") AND" & _
                        "((dat_Risseki.intKosyuID)=15) AND ((dat_Risseki.bytDoshituID)=" & DoshituID & "));"
            rs = OpenRecordset(strSQL, cn)

            For Each recd As DataRow In rs.Rows
                If recd.Item("sngrisseki") <> 0 Then
                    dblRisseki_Gokei = dblRisseki_Gokei + Format(recd.Item("sngrisseki"), "0.0")
                End If
            Next
            rs = Nothing
        End If

        strTitle = "〃| 〃 :(　〃　)| 〃 |Ｗ1≧4m|〃| SQZ016|"
        If dblRisseki_Gokei <> 0 Then
            strTitle = strTitle & Format(dblRisseki_Gokei, "#0.0") & " |土量計算書より"
        Else
            strTitle = strTitle & "|"
        End If
        Ren.Children.Add(GetRenderTable(strFormat, strTitle, ListFont, 0))

        'セルの上下に罫線を適用するための行の高さ作成用
        LineCount = LineCount + HGyo
        Ren.Children.Add(New RenderLine(New C1.C1Preview.Unit(0, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), _
                                        New C1.C1Preview.Unit(15066, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), Gline))


        dblRisseki_Gokei = 0

        '-------------　　盛土掘削(3層目)　　-------------------------------
        If blnMorido Then
            ' Same accumulation, for intKosyuID 16.
            strSQL = "SELECT dat_Risseki.* FROM dat_Risseki WHERE (((dat_Risseki.bytSekkeijyotai)=" & CStr(planMode) & ") AND" & _
                        "((dat_Risseki.intKosyuID)=16) AND ((dat_Risseki.bytDoshituID)=" & DoshituID & "));"
            rs = OpenRecordset(strSQL, cn)

            For Each recd As DataRow In rs.Rows
                If recd.Item("sngrisseki") <> 0 Then
                    dblRisseki_Gokei = dblRisseki_Gokei + Format(recd.Item("sngrisseki"), "0.0")
                End If
            Next
            rs = Nothing
        End If

        strTitle = "〃| 〃 :(　〃　)| 〃 |1m≦Ｗ1＜4m|〃| SQZ016|"
        If dblRisseki_Gokei <> 0 Then
            strTitle = strTitle & Format(dblRisseki_Gokei, "#0.0") & " |土量計算書より"
        Else
            strTitle = strTitle & "|"
        End If
        Ren.Children.Add(GetRenderTable(strFormat, strTitle, ListFont, 0))

        'セルの上下に罫線を適用するための行の高さ作成用
        LineCount = LineCount + HGyo
        Ren.Children.Add(New RenderLine(New C1.C1Preview.Unit(0, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), _
                                        New C1.C1Preview.Unit(15066, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), Gline))


        dblRisseki_Gokei = 0

        '-------------　　盛土掘削(4層目)　　-------------------------------
        If blnMorido Then
            ' Same accumulation, for intKosyuID 17.
            strSQL = "SELECT dat_Risseki.* FROM dat_Risseki WHERE (((dat_Risseki.bytSekkeijyotai)=" & CStr(planMode) & ") AND" & _
                        "((dat_Risseki.intKosyuID)=17) AND ((dat_Risseki.bytDoshituID)=" & DoshituID & "));"
            rs = OpenRecordset(strSQL, cn)

            For Each recd As DataRow In rs.Rows
                If recd.Item("sngrisseki") <> 0 Then
                    dblRisseki_Gokei = dblRisseki_Gokei + Format(recd.Item("sngrisseki"), "0.0")
                End If
            Next
            rs = Nothing
        End If

        strTitle = "〃| 〃 :(　〃　)| 〃 |Ｗ1＜1m|〃| SQZ016|"
        If dblRisseki_Gokei <> 0 Then
            strTitle = strTitle & Format(dblRisseki_Gokei, "#0.0") & " |土量計算書より"
        Else
            strTitle = strTitle & "|"
        End If
        Ren.Children.Add(GetRenderTable(strFormat, strTitle, ListFont, 0))

        'セルの上下に罫線を適用するための行の高さ作成用
        LineCount = LineCount + HGyo
        Ren.Children.Add(New RenderLine(New C1.C1Preview.Unit(0, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), _
                                        New C1.C1Preview.Unit(15066, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), Gline))


        dblRisseki_Gokei = 0

        '-------------　　盛土掘削(岩片有)　　-------------------------------
        If blnMorido Then
            ' Same accumulation, for intKosyuID 18.
            strSQL = "SELECT dat_Risseki.* FROM dat_Risseki WHERE (((dat_Risseki.bytSekkeijyotai)=" & CStr(planMode) & ") AND" & _
                        "((dat_Risseki.intKosyuID)=18) AND ((dat_Risseki.bytDoshituID)=" & DoshituID & "));"
            rs = OpenRecordset(strSQL, cn)

            For Each recd As DataRow In rs.Rows
                If recd.Item("sngrisseki") <> 0 Then
                    dblRisseki_Gokei = dblRisseki_Gokei + Format(recd.Item("sngrisseki"), "0.0")
                End If
            Next
            rs = Nothing
        End If

        strTitle = "〃| 〃 :　(制約有)| 〃 |現場制約有り|〃| SQZ016|"
        If dblRisseki_Gokei <> 0 Then
            strTitle = strTitle & Format(dblRisseki_Gokei, "#0.0") & " |土量計算書より"
        Else
            strTitle = strTitle & "|"
        End If
        Ren.Children.Add(GetRenderTable(strFormat, strTitle, ListFont, 0))

        'セルの上下に罫線を適用するための行の高さ作成用
        LineCount = LineCount + HGyo

        ' Only soil types get the 小規模土工 row (intKosyuID 206), with its own thin rule above it. For
        ' rock the heavy rule below follows the 制約有 row directly.
        If DoshituID < 7 Then
            Ren.Children.Add(New RenderLine(New C1.C1Preview.Unit(0, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), _
                                            New C1.C1Preview.Unit(15066, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), Gline))

            dblRisseki_Gokei = 0
            '-------------　　盛土掘削(小規模土工)　　-------------------------------
            If blnMorido Then
                strSQL = "SELECT dat_Risseki.* FROM dat_Risseki WHERE (((dat_Risseki.bytSekkeijyotai)=" & CStr(planMode) & ") AND" & _
                            "((dat_Risseki.intKosyuID)=206) AND ((dat_Risseki.bytDoshituID)=" & DoshituID & "));"
                rs = OpenRecordset(strSQL, cn)

                For Each recd As DataRow In rs.Rows
                    If recd.Item("sngrisseki") <> 0 Then
                        dblRisseki_Gokei = dblRisseki_Gokei + Format(recd.Item("sngrisseki"), "0.0")
                    End If
                Next
                rs = Nothing
            End If

            strTitle = "〃| 〃 :小規模土工| 〃 |山積0.28m3|〃| SQZ016|"
            If dblRisseki_Gokei <> 0 Then
                strTitle = strTitle & Format(dblRisseki_Gokei, "#0.0") & " |土量計算書より"
            Else
                strTitle = strTitle & "|"
            End If
            Ren.Children.Add(GetRenderTable(strFormat, strTitle, ListFont, 0))

            'セルの上下に罫線を適用するための行の高さ作成用
            LineCount = LineCount + HGyo
        End If

        ' A heavy rule closes the 埋戻し section before the 横断流用 header.
        Ren.Children.Add(New RenderLine(New C1.C1Preview.Unit(0, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), _
                                        New C1.C1Preview.Unit(15066, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), GyoumatuLine1))


        ' Starts the 横断流用 section, with the header row and its heavy rule, followed by a 20t級
        ' label row that carries no quantity.
        strTitle = " 横断流用||||"
        Ren.Children.Add(GetRenderTable(strFormatHead, strTitle, ListFont2, 0))

        'セルの上下に罫線を適用するための行の高さ作成用
        LineCount = LineCount + HGyo
        Ren.Children.Add(New RenderLine(New C1.C1Preview.Unit(0, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), _
                                        New C1.C1Preview.Unit(15066, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), GyoumatuLine1))


        strTitle = "|||20t級|||||||||||"
        Ren.Children.Add(GetRenderTable(strFormat, strTitle, ListFont, 0))
        LineCount = LineCount + HGyo

        '切土量
        DorokoG = 0
        dblRisseki_Gokei = 0

        ' The cut volume for the ＢＤ row comes from three codes: '28','29','30' for soil, or
        ' '26','28','29' for rock. CsT1 to CsT3 keep the per-code subtotals in that order so the
        ' formula can list them.
        Select Case DoshituID
            Case Is < 7

                CsT = 0
                dblRisseki_Gokei = 0
                CsT1 = 0
                CsT2 = 0
                CsT3 = 0

                '=======土量計算書から取得========================================
                strSQL = "SELECT dat_DosekiCyosyo.* From dat_DosekiCyosyo" & _
                            " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND" & _
                            " ((dat_DosekiCyosyo.strCyoshoBunrui) IN ('28','29','30'))" & _
                            " AND ((dat_DosekiCyosyo.bytDoshituID)=" & DoshituID & "));"


                rs = OpenRecordset(strSQL, cn)

                For Each recd As DataRow In rs.Rows
                    If recd.Item("sglDoryo") <> 0 Then
                        CsT = CsT + Format(recd.Item("sglDoryo"), "0.0")
                        Select Case recd.Item("strCyoshoBunrui")
                            Case "28"
                                ' The subtotal is rounded again after every addition, because the
                                ' string from Format is stored back into the Single.
                                CsT1 = Format(CsT1 + recd.Item("sglDoryo"), "0.0")
                            Case "29"
                                CsT2 = Format(CsT2 + recd.Item("sglDoryo"), "0.0")
                            Case "30"
                                CsT3 = Format(CsT3 + recd.Item("sglDoryo"), "0.0")
                        End Select
                    End If
                Next
                'レコードスナップ閉じる
                rs = Nothing
                '=======土量計算書から取得========================================
                'べた表示
                If CsT <> 0 Then
                    ' Example: subtotals 100.0, 50.0 and 30.0 give CsT = 180.0. With DoshituC =
                    ' 0.9 the printed quantity is 200.0. Because CsT is nonzero here, a DoshituC
                    ' of 0 gives floating-point infinity instead of an exception.
                    dblRisseki_Gokei = CsT / DoshituC
                End If


            ' The rock branch keeps the same slots but reads codes 26, 28 and 29, so CsT1 holds
            ' code 26 here.
            Case Is >= 7
                '軟岩・土丹岩盤
                CsT = 0
                dblRisseki_Gokei = 0
                CsT1 = 0
                CsT2 = 0
                CsT3 = 0

                '=======土量計算書から取得========================================
                strSQL = "SELECT dat_DosekiCyosyo.* From dat_DosekiCyosyo" & _
                                " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND" & _
                                " ((dat_DosekiCyosyo.strCyoshoBunrui) IN ('26','28','29'))" & _
                                " AND ((dat_DosekiCyosyo.bytDoshituID)=" & DoshituID & "));"


                rs = OpenRecordset(strSQL, cn)

                For Each recd As DataRow In rs.Rows
                    If recd.Item("sglDoryo") <> 0 Then
                        CsT = CsT + Format(recd.Item("sglDoryo"), "0.0")
                        Select Case recd.Item("strCyoshoBunrui")
                            Case "26"
                                CsT1 = Format(CsT1 + recd.Item("sglDoryo"), "0.0")
                            Case "28"
                                CsT2 = Format(CsT2 + recd.Item("sglDoryo"), "0.0")
                            Case "29"
                                CsT3 = Format(CsT3 + recd.Item("sglDoryo"), "0.0")
                        End Select
                    End If
                Next
                'レコードスナップ閉じる
                rs = Nothing
                '=======土量計算書から取得========================================
                'べた表示
                If CsT <> 0 Then
                    dblRisseki_Gokei = CsT / DoshituC
                End If
        End Select

        ' Before the ＢＤ row is printed, any dat_KeisanJyoken row for this plan whose intBDave is 0
        ' is set to 20. Rows that already hold a nonzero value are untouched, so later calls
        ' change nothing more.
        strSQL = "update dat_KeisanJyoken set intBDave = 20 WHERE (dat_KeisanJyoken.bytSekkeijyotai=" & CStr(planMode) & ")" & _
                 " and intBDave=0"
        Using comd As New System.Data.OleDb.OleDbCommand(strSQL, cn)
            comd.ExecuteNonQuery()
        End Using

        strTitle = "f=C|ＢＤ押土運搬|ﾙｰｽﾞ||m3| SQZ006|"
        If dblRisseki_Gokei <> 0 Then
            ' For the example above, the row prints 200.0 and the formula （ 100.0 ＋ 50.0 ＋ 30.0 ）×
            ' １／0.9.
            strTitle = strTitle & Format(dblRisseki_Gokei, "#0.0") & " |（ " & Format(CsT1, "#0.0") & " ＋ " & Format(CsT2, "#0.0") & " ＋ " & Format(CsT3, "#0.0") & " ）× １／" & CStr(DoshituC)
        Else
            strTitle = strTitle & "|"
        End If
        Ren.Children.Add(GetRenderTable(strFormat, strTitle, ListFont, 0))
        LineCount = LineCount + HGyo

        Ren.Children.Add(New RenderLine(New C1.C1Preview.Unit(0, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), _
                                        New C1.C1Preview.Unit(15066, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), Gline))

        If DoshituID < 7 Then
            ' Text-only row that shares the ＢＤ row's rule. Its wording depends on soil versus
            ' rock.
            strTitle = "|||地山切土後に直接横断流用||||切土工で積算計上するのでここでは計上しない。"
        Else
            strTitle = "|||地山掘削と同時に直接横断流用||||切土工で積算計上するのでここでは計上しない。"
        End If

        Ren.Children.Add(GetRenderTable(strFormat, strTitle, ListFont, 0))
        LineCount = LineCount + HGyo

        '-------------「押土」の取得-----------------------------------------------------------------------------
        DorokoG = 0
        dblRisseki_Gokei = 0
        ' The 押土 volume comes from code '27' for soil or '25' for rock. It is divided by DoshituC
        ' in the same way as above.
        Select Case DoshituID
            Case Is < 7
                '土砂等
                '=======土量計算書から取得========================================
                strSQL = "SELECT dat_DosekiCyosyo.* From dat_DosekiCyosyo" & _
                            " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND" & _
                            " ((dat_DosekiCyosyo.strCyoshoBunrui)='27')" & _
                            " AND ((dat_DosekiCyosyo.bytDoshituID)=" & DoshituID & "));"

                rs = OpenRecordset(strSQL, cn)

                For Each recd As DataRow In rs.Rows
                    If recd.Item("sglDoryo") <> 0 Then
                        DorokoG = DorokoG + Format(recd.Item("sglDoryo"), "0.0")
                    End If
                Next
                'レコードスナップ閉じる
                rs = Nothing
                If DorokoG <> 0 Then
                    dblRisseki_Gokei = DorokoG / DoshituC
                End If

            Case Is >= 7
                '軟岩・土丹岩盤

                '=======土量計算書から取得========================================
                strSQL = "SELECT dat_DosekiCyosyo.* From dat_DosekiCyosyo" & _
                            " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND" & _
                            " ((dat_DosekiCyosyo.strCyoshoBunrui)='25')" & _
                            " AND ((dat_DosekiCyosyo.bytDoshituID)=" & DoshituID & "));"

                rs = OpenRecordset(strSQL, cn)

                For Each recd As DataRow In rs.Rows
                    If recd.Item("sglDoryo") <> 0 Then
                        DorokoG = DorokoG + Format(recd.Item("sglDoryo"), "0.0")
                    End If
                Next
                'レコードスナップ閉じる
                rs = Nothing
                If DorokoG <> 0 Then
                    dblRisseki_Gokei = DorokoG / DoshituC
                End If
                '=======土量計算書から取得========================================
        End Select

        If DoshituID < 7 Then
            strTitle = "〃|その場流用|地山|ブルドーザ地山掘削押土|〃| S9990|"
        Else
            strTitle = "〃|その場流用|地山|リッパドーザ地山掘削押土|〃| S9990|"
        End If

        If dblRisseki_Gokei <> 0 Then
            ' This quantity is printed in parentheses and followed by the raw sum and the divisor.
            ' Example: DorokoG 45.0 with DoshituC 0.9 prints (50.0)|45.0 × １／0.9.
            strTitle = strTitle & "(" & Format(dblRisseki_Gokei, "#0.0") & ")|" & Format(DorokoG, "#0.0") & " × １／" & CStr(DoshituC)
        Else
            strTitle = strTitle & "(       )|"
        End If
        Ren.Children.Add(GetRenderTable(strFormat, strTitle, ListFont, 0))

        LineCount = LineCount + HGyo
        Ren.Children.Add(New RenderLine(New C1.C1Preview.Unit(0, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), _
                                        New C1.C1Preview.Unit(15066, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), GyoumatuLine1))

        ' Starts the 縦断流用 section, which has the same header-and-rule layout as 横断流用.
        strTitle = " 縦断流用||||"
        Ren.Children.Add(GetRenderTable(strFormatHead, strTitle, ListFont2, 0))

        'セルの上下に罫線を適用するための行の高さ作成用
        LineCount = LineCount + HGyo
        Ren.Children.Add(New RenderLine(New C1.C1Preview.Unit(0, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), _
                                        New C1.C1Preview.Unit(15066, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), GyoumatuLine1))

        If DoshituID < 7 Then
            strTitle = "|||20t級||||"
        Else
            ' Only rock rows carry the −20m note in the formula cell.
            strTitle = "|||20t級||||土砂集積作業を計上するので－２０ｍとする。"
        End If

        Ren.Children.Add(GetRenderTable(strFormat, strTitle, ListFont, 0))
        LineCount = LineCount + HGyo
        'この行以下で、"|||20t級||||"の計算を行う。

        CsT1 = 0
        dblRisseki_Gokei = 0
        CsT21 = 0
        CsT31 = 0

        ' Computes the 縦断流用 volume as code 39 minus code 44 for soil, or code 39 alone for rock.
        ' The codes are read one pass per LoopMtx entry.
        Select Case DoshituID
            Case Is < 7

                LoopMtx(0) = 39
                LoopMtx(1) = 44


                For i = 0 To 1 Step 1


                    strSQL = "SELECT dat_DosekiCyosyo.* From dat_DosekiCyosyo" & _
                                " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND" & _
                                " ((dat_DosekiCyosyo.strCyoshoBunrui)='" & CStr(LoopMtx(i)) & "') AND" & _
                                " ((dat_DosekiCyosyo.bytDoshituID)=" & DoshituID & "));"
                    rs = OpenRecordset(strSQL, cn)

                    For Each recd As DataRow In rs.Rows

                        If recd.Item("sglDoryo") <> 0 Then

                            ' Each matching value is subtracted, so after the first pass CsT1
                            ' holds the negated code-39 total.
                            CsT1 = CsT1 - Format(recd.Item("sglDoryo"), "0.0")
                            If i = 0 Then
                                CsT21 = CsT21 + Val(Format(recd.Item("sglDoryo"), "0.0"))
                            Else
                                CsT31 = CsT31 + Val(Format(recd.Item("sglDoryo"), "0.0"))
                            End If
                        End If
                    Next
                    'レコードスナップ閉じる
                    rs = Nothing


                    ' Flipping the sign after the first pass makes CsT1 the positive code-39
                    ' total. The second pass then subtracts code 44. Example: 120.0 for code 39
                    ' and 30.0 for code 44 give −120 → 120 → 90. With DoshituC 0.9 the quantity is
                    ' 100.0.
                    If i = 0 Then
                        CsT1 = CsT1 * -1
                    End If
                Next i
                If CsT1 <> 0 Then
                    dblRisseki_Gokei = CsT1 / DoshituC
                End If

            Case Is >= 7


                LoopMtx(0) = 39
                LoopMtx(1) = 43


                ' The rock branch makes a single pass over code 39, so CsT31 stays 0 and CsT1 ends
                ' as the code-39 total.
                For i = 0 To 0 Step 1


                    strSQL = "SELECT dat_DosekiCyosyo.* From dat_DosekiCyosyo" & _
                                " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND" & _
                                " ((dat_DosekiCyosyo.strCyoshoBunrui)='" & CStr(LoopMtx(i)) & "') AND" & _
                                " ((dat_DosekiCyosyo.bytDoshituID)=" & DoshituID & "));"
                    rs = OpenRecordset(strSQL, cn)

                    For Each recd As DataRow In rs.Rows

                        If recd.Item("sglDoryo") <> 0 Then

                            CsT1 = CsT1 - Format(recd.Item("sglDoryo"), "0.0")
                            If i = 0 Then
                                CsT21 = CsT21 + Val(Format(recd.Item("sglDoryo"), "0.0"))
                            Else
                                CsT31 = CsT31 + Val(Format(recd.Item("sglDoryo"), "0.0"))
                            End If
                        End If
                    Next
                    'レコードスナップ閉じる
                    rs = Nothing


                    If i = 0 Then
                        CsT1 = CsT1 * -1
                    End If
                Next i
                If CsT1 <> 0 Then
                    dblRisseki_Gokei = CsT1 / DoshituC
                End If
        End Select

        strTitle = "f=C|ＢＤ押土運搬|ﾙｰｽﾞ||m3| SQZ006|"

        If dblRisseki_Gokei <> 0 Then
            If DoshituID < 7 Then
                ' Soil shows the difference of the two code totals. Rock shows only CsT21,
                ' matching the single pass.
                strTitle = strTitle & Format(dblRisseki_Gokei, "#0.0") & " | ( " & Format(CsT21, "#0.0") & " － " & Format(CsT31, "#0.0") & " ) × １／" & CStr(DoshituC)
            Else
                strTitle = strTitle & Format(dblRisseki_Gokei, "#0.0") & " | " & Format(CsT21, "#0.0") & " × １／" & CStr(DoshituC)
            End If
        Else
            strTitle = strTitle & "|"
        End If
        Ren.Children.Add(GetRenderTable(strFormat, strTitle, ListFont, 0))
        LineCount = LineCount + HGyo


        '罫線
        Ren.Children.Add(New RenderLine(New C1.C1Preview.Unit(0, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), _
                                        New C1.C1Preview.Unit(15066, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), Gline))

        If DoshituID < 7 Then
            strTitle = "|||地山切土後に直接縦断流用||||切土工で積算計上するのでここでは計上しない。"
        Else
            strTitle = "|||地山掘削と同時に直接縦断流用||||切土工で積算計上するのでここでは計上しない。"
        End If
        Ren.Children.Add(GetRenderTable(strFormat, strTitle, ListFont, 0))
        LineCount = LineCount + HGyo


        '-------------「押土」の取得-----------------------------------------------------------------------------
        DorokoG = 0
        dblRisseki_Gokei = 0
        ' The 押土 volume for 縦断流用 is accumulated negated from code '44'. Abs at the print step
        ' turns it back into a positive figure.
        Select Case DoshituID
            Case Is < 7
                '土砂等
                '=======土量計算書から取得========================================
                strSQL = "SELECT dat_DosekiCyosyo.* From dat_DosekiCyosyo" & _
                            " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND" & _
                            " ((dat_DosekiCyosyo.strCyoshoBunrui)='44')" & _
                            " AND ((dat_DosekiCyosyo.bytDoshituID)=" & DoshituID & "));"

                rs = OpenRecordset(strSQL, cn)

                For Each recd As DataRow In rs.Rows
                    If recd.Item("sglDoryo") <> 0 Then
                        DorokoG = DorokoG - Format(recd.Item("sglDoryo"), "0.0")
                    End If
                Next
                'レコードスナップ閉じる
                rs = Nothing
                If DorokoG <> 0 Then
                    dblRisseki_Gokei = DorokoG / DoshituC
                End If

            ' Rock types query nothing here, so DorokoG and the total stay 0 and the row below
            ' prints empty parentheses.
            Case Is >= 7

        End Select

        If DoshituID < 7 Then
            strTitle = "〃|その場流用|地山|ブルドーザ地山掘削押土|〃| S9990|"
        Else
            strTitle = "〃|その場流用|地山|リッパドーザ地山掘削押土|〃| S9990|"
        End If

        If dblRisseki_Gokei <> 0 Then
            strTitle = strTitle & "(" & Format(Math.Abs(dblRisseki_Gokei), "#0.0") & ")|" & Format(Math.Abs(DorokoG), "#0.0") & " × １／" & CStr(DoshituC)
        Else
            strTitle = strTitle & "(       )|"
        End If
        Ren.Children.Add(GetRenderTable(strFormat, strTitle, ListFont, 0))
        LineCount = LineCount + HGyo
        Ren.Children.Add(New RenderLine(New C1.C1Preview.Unit(0, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), _
                                  New C1.C1Preview.Unit(15066, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), Gline))


        CsT = 0
        dblRisseki_Gokei = 0
        CsT1 = 0
        CsT2 = 0

        ' The DT haul volume is codes '50' and '51' for soil, or '51' alone for rock. CsT is
        ' accumulated negated, while CsT1 and CsT2 stay positive because the formula lists them.
        Select Case DoshituID
            Case Is < 7
                '土砂等
                '=======土量計算書から取得========================================
                strSQL = "SELECT dat_DosekiCyosyo.* From dat_DosekiCyosyo" & _
                            " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND" & _
                            " ((dat_DosekiCyosyo.strCyoshoBunrui) IN ('50','51'))" & _
                            " AND ((dat_DosekiCyosyo.bytDoshituID)=" & DoshituID & "));"

                CsT = 0
                dblRisseki_Gokei = 0

                rs = OpenRecordset(strSQL, cn)

                For Each recd As DataRow In rs.Rows
                    If recd.Item("sglDoryo") <> 0 Then
                        CsT = CsT - Format(recd.Item("sglDoryo"), "0.0")
                        Select Case recd.Item("strCyoshoBunrui")
                            Case "50"
                                CsT1 = Format(CsT1 + recd.Item("sglDoryo"), "0.0")
                            Case "51"
                                CsT2 = Format(CsT2 + recd.Item("sglDoryo"), "0.0")
                        End Select
                    End If
                Next
                'レコードスナップ閉じる
                rs = Nothing
                'べた表示
                If CsT <> 0 Then
                    dblRisseki_Gokei = CsT / DoshituC
                End If

            Case Is >= 7
                strSQL = "SELECT dat_DosekiCyosyo.* From dat_DosekiCyosyo" & _
                            " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND" & _
                            " ((dat_DosekiCyosyo.strCyoshoBunrui)='51')" & _
                            " AND ((dat_DosekiCyosyo.bytDoshituID)=" & DoshituID & "));"

                rs = OpenRecordset(strSQL, cn)

                For Each recd As DataRow In rs.Rows
                    If recd.Item("sglDoryo") <> 0 Then
                        CsT = CsT - Format(recd.Item("sglDoryo"), "0.0")
                    End If
                Next
                'レコードスナップ閉じる
                rs = Nothing
                'べた表示
                If CsT <> 0 Then
                    dblRisseki_Gokei = CsT / DoshituC
                End If
        End Select
        '============ＤＴ運搬=============================================================


        strSQL = "SELECT * FROM dat_RyuyoKankeiItiran" & _
                    " Where (((bytSekkeijyotai) = " & CStr(planMode) & ") AND ((bytRyuyoKubun)= 2)) ORDER BY bytRyuyoKubun, bytRyuyoBango;"


        rs = OpenRecordset(strSQL, cn)
        If rs.Rows.Count > 0 Then
            ' One slot per row, holding that row's total volume.
            ReDim Mtx_L(rs.Rows.Count - 1)
            SM = 0
            TM = 0

            For i = 0 To rs.Rows.Count - 1
                recData = rs.Rows(i)
                Mtx_L(i) = 0
                ' Columns are read by ordinal position 4 to 10 of SELECT *, so a change to the
                ' table's column order changes this sum.
                For j = 4 To 10
                    Mtx_L(i) = Mtx_L(i) + recData(j)
                Next
                '運搬距離はsngUnpanKyoriから取得
                SM = SM + (Mtx_L(i) * Int(recData("sngUnpanKyori") + 0.5))
                TM = TM + Mtx_L(i)
                ' Lets pending window messages run while rows are processed.
                System.Windows.Forms.Application.DoEvents()
            Next i
            ' This is the volume-weighted mean haul distance, rounded half up to a whole number
            ' and then to the nearest 10 below. Example: SM = 69520 and TM = 200 give 347.6, so i
            ' = 348; its last digit 8 sends K up to 350. With TM at zero the mean is taken as 0.
            If TM <> 0 Then i = Int(SM / TM + 0.5) Else i = 0
            K = i
            ' Repeated subtraction leaves the last digit of a non-negative i. K keeps the full
            ' value for the adjustment below. A negative i skips the loop and matches neither
            ' branch, so K is left unchanged.
            While i > 9
                i = i - 10
                System.Windows.Forms.Application.DoEvents()
            End While
            j = i

            ' Example: i = 343 has last digit 3, so K becomes 343 − 3 = 340.
            If j >= 0 AndAlso j <= 4 Then
                K = K - i
            ElseIf j >= 5 AndAlso j <= 9 Then
                K = K + 10 - i
            End If
            If DoshituID < 7 Then
                ' K is divided by 1000 for display in km. Example: K = 350 prints Ｄ=0.35 km.
                strTitle = "〃|ＤＴ運搬|ﾙｰｽﾞ|Ｄ=" & Format((K / 1000), "0.00").PadLeft(4) & " km|〃| SQ002|"
            Else
                '20ｔは－０．０２ｋｍする
                If K < 20 Then
                    strTitle = "〃|ＤＴ運搬|ﾙｰｽﾞ|Ｄ=" & Format((K / 1000), "0.00") & "-0.02km= 0.00km|〃| SQ002|"
                Else
                    strTitle = "〃|ＤＴ運搬|ﾙｰｽﾞ|Ｄ=" & Format((K / 1000), "0.00") & "-0.02km=" & Format(((K - 20) / 1000), "0.00").PadLeft(4) & "km|〃| SQ002|"
                End If
            End If
        Else
            ' With no matching rows, the distance cell is left blank.
            strTitle = "〃|ＤＴ運搬|ﾙｰｽﾞ|Ｄ=      km|〃| SQ002|"
        End If

        rs = Nothing

        ' Abs undoes the negated accumulation above, so the quantity and the rock formula print as
        ' positive figures.
        dblRisseki_Gokei = Math.Abs(dblRisseki_Gokei)
        CsT = Math.Abs(CsT)

        If dblRisseki_Gokei <> 0 Then
            If DoshituID < 7 Then
                ' Example: CsT1 60.0 and CsT2 30.0 give CsT −90.0. With DoshituC 0.9 that becomes
                ' 100.0 after Abs, printed with （ 60.0 ＋ 30.0 ）× １／0.9.
                strTitle = strTitle & Format(dblRisseki_Gokei, "#0.0") & " |（ " & Format(CsT1, "#0.0") & " ＋ " & Format(CsT2, "#0.0") & " ）× １／" & CStr(DoshituC)
            Else
                strTitle = strTitle & Format(dblRisseki_Gokei, "#0.0") & " |" & Format(CsT, "#0.0") & " × １／" & CStr(DoshituC)
            End If
        Else
            strTitle = strTitle & "|"
        End If
        Ren.Children.Add(GetRenderTable(strFormat, strTitle, ListFont, 0))
        LineCount = LineCount + HGyo
        Ren.Children.Add(New RenderLine(New C1.C1Preview.Unit(0, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), _
                                     New C1.C1Preview.Unit(15066, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), Gline))

        '-------------「ＢＨ積込手間」の取得-----------------------------------------------------------------------------
        DorokoG = 0
        ' The ＢＨ loading volume uses code '51', the same code as the rock DT haul above. It is
        ' negated while summing and made positive by Abs before division.
        dblRisseki_Gokei = 0
        '土砂等
        '=======土量計算書から取得========================================
        strSQL = "SELECT dat_DosekiCyosyo.* From dat_DosekiCyosyo" & _
                    " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND" & _
                    " ((dat_DosekiCyosyo.strCyoshoBunrui)='51')" & _
                    " AND ((dat_DosekiCyosyo.bytDoshituID)=" & DoshituID & "));"

        rs = OpenRecordset(strSQL, cn)

        For Each recd As DataRow In rs.Rows
            If recd.Item("sglDoryo") <> 0 Then
                DorokoG = DorokoG - Format(recd.Item("sglDoryo"), "0.0")
            End If
        Next
        'レコードスナップ閉じる
        rs = Nothing
        DorokoG = Math.Abs(DorokoG)
        If DorokoG <> 0 Then
            dblRisseki_Gokei = DorokoG / DoshituC
        End If

        strTitle = "〃|ＢＨ積込手間|ﾙｰｽﾞ|ＢＨ 山積0.80～1.4m3積|〃| SQZ007|"

        If dblRisseki_Gokei <> 0 Then
            strTitle = strTitle & Format(dblRisseki_Gokei, "#0.0") & " |" & Format(DorokoG, "#0.0") & " × １／" & CStr(DoshituC)
        Else
            strTitle = strTitle & "|"
        End If
        Ren.Children.Add(GetRenderTable(strFormat, strTitle, ListFont, 0))
        LineCount = LineCount + HGyo

        Ren.Children.Add(New RenderLine(New C1.C1Preview.Unit(0, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), _
                                        New C1.C1Preview.Unit(15066, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), Gline))


        ' Text-only row pointing to another table, and no quantity is computed for it. The heavy
        ' rule below closes the 縦断流用 section.
        strTitle = "〃|盛土量計(締固め)||横断流用＋縦断流用|〃|||別表『敷均し転圧総括表』を参照"
        Ren.Children.Add(GetRenderTable(strFormat, strTitle, ListFont, 0))
        LineCount = LineCount + HGyo

        '罫線
        Ren.Children.Add(New RenderLine(New C1.C1Preview.Unit(0, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), _
                                        New C1.C1Preview.Unit(15066, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), GyoumatuLine1))

        '----------縦断流用の終わり-------------------------------------------------------------------------------
        strTitle = " 残土処理||||"
        ' Starts the 残土処理 section, with the header row and its heavy rule.
        Ren.Children.Add(GetRenderTable(strFormatHead, strTitle, ListFont2, 0))
        LineCount = LineCount + HGyo

        Ren.Children.Add(New RenderLine(New C1.C1Preview.Unit(0, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), _
                                        New C1.C1Preview.Unit(15066, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), GyoumatuLine1))


        '「ＤＴ運搬(第一)」の取得-----------------------------------------------------------------------------

        DorokoG = 0
        ' DorokoG holds the negated sum of code '41' for the first DT row. It is divided by
        ' DoshituC without Abs.
        dblRisseki_Gokei = 0
        '土砂等
        '=======土量計算書から取得========================================
        strSQL = "SELECT dat_DosekiCyosyo.* From dat_DosekiCyosyo" & _
                    " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND" & _
                    " ((dat_DosekiCyosyo.strCyoshoBunrui)='41')" & _
                    " AND ((dat_DosekiCyosyo.bytDoshituID)=" & DoshituID & "));"

        rs = OpenRecordset(strSQL, cn)

        For Each recd As DataRow In rs.Rows
            If recd.Item("sglDoryo") <> 0 Then
                DorokoG = DorokoG - Format(recd.Item("sglDoryo"), "0.0")
            End If
        Next
        'レコードスナップ閉じる
        rs = Nothing
        If DorokoG <> 0 Then
            dblRisseki_Gokei = DorokoG / DoshituC
        End If

        ' Only the first dat_KeisanJyoken row for this plan is read. It provides the two disposal
        ' distances, each padded to five characters.
        strSQL = "SELECT dat_KeisanJyoken.* From dat_KeisanJyoken WHERE (((dat_KeisanJyoken.bytSekkeijyotai)=" & CStr(planMode) & "));"


        rs = OpenRecordset(strSQL, cn)

        ' With no row for the plan, both DT rows and their rules are skipped and LineCount does
        ' not advance.
        If rs.Rows.Count > 0 Then
            recDoshituC1 = rs.Rows(0)
            If dblRisseki_Gokei <> 0.0 Then
                strTitle = "f=1|ＤＴ運搬(第一)|ﾙｰｽﾞ|Ｄ=" & recDoshituC1("strZandoKyori1").ToString.PadLeft(5) & "km|m3| SQ002|" & Format(dblRisseki_Gokei, "#0.0") & " |" & Format(DorokoG, "#0.0") & " × １／" & CStr(DoshituC)
            Else
                strTitle = "f=1|ＤＴ運搬(第一)|ﾙｰｽﾞ|Ｄ=" & recDoshituC1("strZandoKyori1").ToString.PadLeft(5) & "km|m3| SQ002|"
            End If

            Ren.Children.Add(GetRenderTable(strFormat, strTitle, ListFont, 0))
            LineCount = LineCount + HGyo
            Ren.Children.Add(New RenderLine(New C1.C1Preview.Unit(0, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), _
                                            New C1.C1Preview.Unit(15066, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), Gline))
            ' The second DT row always prints without a quantity. Only its distance comes from the
            ' data.
            strTitle = "〃|ＤＴ運搬(第二)|ﾙｰｽﾞ|Ｄ=" & recDoshituC1("strZandoKyori2").ToString.PadLeft(5) & "km|〃| SQ002||||||||"
            Ren.Children.Add(GetRenderTable(strFormat, strTitle, ListFont, 0))
            LineCount = LineCount + HGyo
            Ren.Children.Add(New RenderLine(New C1.C1Preview.Unit(0, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), _
                                            New C1.C1Preview.Unit(15066, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), Gline))

        End If

        rs = Nothing

        ' The ＢＨ loading volume for disposal is the negated sum of code '53', divided by DoshituC.
        CsT = 0
        dblRisseki_Gokei = 0
        '土砂等
        '=======土量計算書から取得========================================
        strSQL = "SELECT dat_DosekiCyosyo.* From dat_DosekiCyosyo" & _
                    " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND" & _
                    " ((dat_DosekiCyosyo.strCyoshoBunrui)='53')" & _
                    " AND ((dat_DosekiCyosyo.bytDoshituID)=" & DoshituID & "));"

        rs = OpenRecordset(strSQL, cn)

        For Each recd As DataRow In rs.Rows
            If recd.Item("sglDoryo") <> 0 Then
                CsT = CsT - Format(recd.Item("sglDoryo"), "0.0")
            End If
        Next
        'レコードスナップ閉じる
        rs = Nothing
        If CsT <> 0 Then
            dblRisseki_Gokei = CsT / DoshituC
        End If

        strTitle = "〃|ＢＨ積込手間|ﾙｰｽﾞ|ＢＨ 山積0.80～1.4m3積|〃| SQZ007|"

        If dblRisseki_Gokei <> 0 Then
            strTitle = strTitle & Format(dblRisseki_Gokei, "#0.0") & " |" & Format(CsT, "#0.0") & " × １／" & CStr(DoshituC)
        Else
            strTitle = strTitle & "|"
        End If


        Ren.Children.Add(GetRenderTable(strFormat, strTitle, ListFont, 0))
        LineCount = LineCount + HGyo

        Ren.Children.Add(New RenderLine(New C1.C1Preview.Unit(0, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), _
                                        New C1.C1Preview.Unit(15066, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), Gline))


        ' Label row naming the receiving site. The next row continues it with での処理.
        strTitle = "|残土受け入地||||||||||||"

        Ren.Children.Add(GetRenderTable(strFormat, strTitle, ListFont, 0))
        LineCount = LineCount + HGyo


        ' Code '41' is read again, the same source as the first DT row, to give the processing
        ' volume.
        dblRisseki_Gokei = 0
        CsT = 0
        strSQL = "SELECT dat_DosekiCyosyo.* From dat_DosekiCyosyo" & _
            " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND" & _
            " ((dat_DosekiCyosyo.strCyoshoBunrui)='41')" & _
            " AND ((dat_DosekiCyosyo.bytDoshituID)=" & DoshituID & "));"

        rs = OpenRecordset(strSQL, cn)
        For Each recd As DataRow In rs.Rows

            If recd.Item("sglDoryo") <> 0 Then
                CsT = CsT - Format(recd.Item("sglDoryo"), "0.0")
            End If

        Next
        'レコードスナップ閉じる
        rs = Nothing
        If CsT <> 0 Then
            dblRisseki_Gokei = CsT / DoshituC
        End If
        strTitle = "〃|での処理|ﾙｰｽﾞ||〃| SQZ003|"

        If dblRisseki_Gokei <> 0 Then
            strTitle = strTitle & Format(dblRisseki_Gokei, "#0.0") & " |" & Format(CsT, "#0.0") & " × １／" & CStr(DoshituC)
        Else
            strTitle = strTitle & "|"
        End If

        Ren.Children.Add(GetRenderTable(strFormat, strTitle, ListFont, 0))

        ' Filler row pieces with every cell empty, used to pad the end of the table.
        strTitle = "|||||||||||||"

        ' Two passes each advance LineCount, draw a thin rule and then add a blank row. The final
        ' advance after the loop puts the closing heavy rule under the second blank row.
        For j = 0 To 1 Step 1
            LineCount = LineCount + HGyo
            Ren.Children.Add(New RenderLine(New C1.C1Preview.Unit(0, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), _
                            New C1.C1Preview.Unit(15066, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), Gline))

            Ren.Children.Add(GetRenderTable(strFormat, strTitle, ListFont, 0))
        Next

        LineCount = LineCount + HGyo

        '罫線
        Ren.Children.Add(New RenderLine(New C1.C1Preview.Unit(0, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), _
                                        New C1.C1Preview.Unit(15066, UnitTypeEnum.Twip), New C1.C1Preview.Unit(CStr(LineCount & "pt")), GyoumatuLine1))

        ' The title block is added before the body, so the heading prints above the table.
        Ren2.Children.Add(Ren1)
        Ren2.Children.Add(Ren)
        PrintMoridoUtiwake1904 = Ren2
        Finally
            ' Disposing in Finally releases the connection even when a query or a render step
            ' throws. The exception still reaches the caller.
            cn.Dispose()
        End Try

    End Function

End Module
