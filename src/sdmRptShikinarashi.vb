''' <summary>
''' Builds the printable summary table of spreading and compaction volumes (敷均し転圧総括表) as a landscape
''' A4 C1PrintDocument. PrintShikinarashi1904 reads soil-type names from dat_Doshitu and volume rows
''' from dat_Tenatu for the current planMode. It totals those volumes per column into subtotals for
''' 路体, 路床 and その他 fill, then into an overall total. Each printed row is one RenderTable from
''' GetRenderTableShikinarashi. That function turns a "|"-separated format string of alignment
''' codes, line codes and twip widths into columns, and fills them from a matching "|"-separated
''' text string. The rows are added in order to a single RenderArea, so the order of the Add calls
''' is the top-to-bottom order of the printed table.
''' </summary>
Module sdmRptShikinarashi

    '２０個/ページ(1904)敷きならし・転圧総括表
    '帳票作成の構造が従来と逆になっている
    Public Function PrintShikinarashi1904() As C1.C1Preview.C1PrintDocument

        ' The document is filled while the database connection is open and is generated before
        ' being returned, so the caller gets a laid-out document.
        Dim prt As New C1.C1Preview.C1PrintDocument

        'TableからConvRPTよりコピー
        Dim strBodyFormat(2) As Byte                'フォント・寄せ・罫線
        Dim strBody(2) As String                    '内容
        Dim Lin(2) As String                        '行位置
        Dim Sp(6) As String                         '盛土種類
        Dim i As Short
        Dim con As System.Data.OleDb.OleDbConnection
        Dim rs As System.Data.DataTable
        Dim suii(6) As String
        Dim sum(7) As Single
        ' SJ is sized after the dat_Tenatu query and indexed by bytlineNo. Column 0 holds the line
        ' number, columns 1-7 hold sngDoryo11..sngDoryo23, and column 8 holds sngSumDoryo. Rows
        ' for line numbers that have no record stay all zero.
        Dim SJ(,) As Single
        Dim ShikiUchi(7) As Single                  '状態毎の敷き均し厚。敷き均しの行に転写する場合に利用
        Dim C, j As Short
        Dim sum1 As Single

        Dim str0, str1, str2, str3, str4, str5, str6 As String
        Dim strPage, str7, str8, str9, str10 As String


        'ラインデフォルト設定
        Dim l10 As New C1.C1Preview.LineDef("1pt", Color.Black)
        Dim l20 As New C1.C1Preview.LineDef("2pt", Color.Black)
        Dim l03 As New C1.C1Preview.LineDef("0.3pt", Color.Black)
        Dim l_3 As New C1.C1Preview.LineDef("0.3pt", Color.Black, Drawing2D.DashStyle.Dot)


        'タイトル取得（非表示）
        Dim rptName As String
        ' The returned name is not used as a page header; it later becomes the text of the second
        ' title row.
        rptName = get_Rname("", "")

        'データオープン
        con = OpenDatabase("Tmp.ewj", GPath)
        Try
        '下層件名
        rs = OpenRecordset("SELECT * FROM dat_Doshitu Where (((bytSekkeijyotai) = " & CStr(planMode) & ")) ORDER BY bytDkbn, bytDoshituJyun", con)
        ' j walks the records and i walks the seven soil columns. Slots 0-3 take only bytDkbn "1"
        ' rows and slots 4-6 take only "2" rows. A record that does not fit the current slot
        ' leaves that slot blank and is retried at the next slot. For example, two "1" rows and
        ' one "2" row give A, B, "", "", C, and slots 5-6 stay unset.
        j = 0
        i = 0
        Do
            With rs.Rows.Item(j)
                If (i < 4) And .Item("bytDkbn") = "1" Then
                    Sp(i) = .Item("strDoshituNameS")
                    j = j + 1
                ElseIf (i > 3) And .Item("bytDkbn") = "2" Then
                    Sp(i) = .Item("strDoshituNameS")
                    j = j + 1
                Else
                    Sp(i) = ""
                End If
            End With
            ' Stops as soon as every record has been placed, leaving any later slots unassigned.
            ' Concatenation treats them as empty text.
            If rs.Rows.Count = j Then
                Exit Do
            End If
            i = i + 1
        Loop Until i > 6

        '敷き均し転圧総括表から合計（路体路床別＆インターバルタイプ別)を算出
        rs = OpenRecordset("SELECT * FROM dat_Tenatu Where (((bytSekkeijyotai) = " & CStr(planMode) & ")) ORDER BY bytlineNo", con)
        Dim LRec As Short = rs.Rows.Count              'レコードカウント
        ' ReDim Preserve on the still-unallocated SJ simply allocates it, with rows 0 through the
        ' highest line number.
        With rs.Rows(LRec - 1)
            ReDim Preserve SJ(CInt(.Item("bytlineNo")), 8)           '施工パターンが存在する範囲をラインに保持
        End With
        '敷き均し転圧総括表のバックアップバッファを作成
        For i = 0 To LRec - 1
            With rs.Rows(i)
                SJ(CInt(.Item("bytlineNo")), 0) = CSng(.Item("bytlineNo"))
                SJ(CInt(.Item("bytlineNo")), 1) = CSng(.Item("sngDoryo11"))
                SJ(CInt(.Item("bytlineNo")), 2) = CSng(.Item("sngDoryo12"))
                SJ(CInt(.Item("bytlineNo")), 3) = CSng(.Item("sngDoryo13"))
                SJ(CInt(.Item("bytlineNo")), 4) = CSng(.Item("sngDoryo14"))
                SJ(CInt(.Item("bytlineNo")), 5) = CSng(.Item("sngDoryo21"))
                SJ(CInt(.Item("bytlineNo")), 6) = CSng(.Item("sngDoryo22"))
                SJ(CInt(.Item("bytlineNo")), 7) = CSng(.Item("sngDoryo23"))
                SJ(CInt(.Item("bytlineNo")), 8) = CSng(.Item("sngSumDoryo"))
            End With
        Next

        With prt
            .DocumentInfo.Title = "敷均し転圧総括表"

            With .PageLayout
                .PageSettings.PaperKind = Drawing.Printing.PaperKind.A4
                .PageSettings.Landscape = True
                .PageHeader = New C1.C1Preview.RenderText("敷均し転圧総括表")
                .PageHeader.Style.FontName = "ＭＳ ゴシック"
                .PageHeader.Style.FontSize = 18
                .PageHeader.Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                .PageSettings.TopMargin = "2.6cm"
                ' 850.5 twips is 1.5 cm at 567 twips per cm.
                .PageSettings.LeftMargin = New C1.C1Preview.Unit(850.5, C1.C1Preview.UnitTypeEnum.Twip)
                .PageSettings.RightMargin = 0
                .PageSettings.BottomMargin = 0
            End With

            ' フォント・サイズ
            Dim fntM As New Font("ＭＳ 明朝", 10, GraphicsUnit.Point)
            Dim fntMx As New Font("ＭＳ 明朝", 10, GraphicsUnit.Point)
            Dim fntG As New Font("ＭＳ ゴシック", 10, GraphicsUnit.Point)


            '固定行（見出し）

            str1 = ">+15180"
            str2 = "<↑3080<↑6600"                                   'コラムヘッダ
            Dim area As New C1.C1Preview.RenderArea
            ' Every following table is a child of this one area. Each Add stacks the next table
            ' below the previous one inside the 28 cm width.
            area.X = "1.4cm"
            area.Y = "3.2cm"
            area.Width = "28cm"

            prt.Body.Children.Add(area)

            ' 枠罫線を行う
            area.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(0, 3), New C1.C1Preview.Unit(10, 3), New C1.C1Preview.Unit(271.1, 3), New C1.C1Preview.Unit(10, 3), l10))
            area.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(0.13, 3), New C1.C1Preview.Unit(10, 3), New C1.C1Preview.Unit(0.13, 3), New C1.C1Preview.Unit(158, 3), l10))
            area.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(109.1, 3), New C1.C1Preview.Unit(10, 3), New C1.C1Preview.Unit(109.1, 3), New C1.C1Preview.Unit(137.5, 3), l10))
            area.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(271, 3), New C1.C1Preview.Unit(10, 3), New C1.C1Preview.Unit(271, 3), New C1.C1Preview.Unit(158, 3), l10))
            ' The page count is fixed text, because the whole table is laid out to fit on one
            ' page.
            strPage = "Page:　 1 /　1"

            area.Children.Add(GetRenderTableShikinarashi(str1, strPage, fntMx, False))
            strPage = rptName
            area.Children.Add(GetRenderTableShikinarashi(str2, strPage, fntMx, False))


            'ヘッダ情報
            str1 = "^+660|^+1870|^+1276|^+880|^+1496|^+B7854|^+1320"
            str2 = "^+~BB660|^+BB1870|^+BB1276|^BB880|^+BB1496|^+~BB1122|^+BB1122|^+~BB1122|^+~BB1122|^+BB1122|^+BB1122|^+BB1122|^+BB1320"
            str3 = "<+~B6182|<+~B9174"
            str4 = "^+B660|<+B1870|<+B1276|^+B880|<+B1496|>+B1122|>+B1122|>+B1122|>+B1122|>+B1122|>+B1122|>+B1122|>+B1320"
            ' str5 matches str4 except that its first column has no bottom line. The 機 cell and
            ' the 械 cell below it therefore read as one merged box, separated from 人力 above.
            str5 = "^+660|<+B1870|<+B1276|^+B880|<+B1496|>+B1122|>+B1122|>+B1122|>+B1122|>+B1122|>+B1122|>+B1122|>+B1320"
            ' Label column spans the first five columns (6182 twips), followed by the seven soil
            ' columns and the total column without alignment codes.
            str6 = ">+~6182|1122|1122|1122|1122|1122|1122|1122|1320"               'フィット（下部）
            str7 = ">+~BB6182|>+BB1122|>+BB1122|>+BB1122|>+BB1122|>+BB1122|>+BB1122|>+BB1122|>+BB1320"
            ' str8 merges the first two columns (660+1870 = 2530), so the その他 rows have one label
            ' cell and 12 fields in total.
            str8 = "<+B2530|<+B1276|^+B880|<+B1496|>+B1122|>+B1122|>+B1122|>+B1122|>+B1122|>+B1122|>+B1122|>+B1320"
            ' Remarks block: a narrow 550-twip label column and a 14806-twip text column. Together
            ' they total 15356 like the other rows.
            str9 = "^+550|^+14806"
            str10 = "^+BB550|^+BB14806"

            ' The trailing "|" supplies an empty seventh field, leaving the total column's top
            ' header cell blank.
            str0 = "盛土|締固めの区分|コード番号|敷均し|転  圧|土   質   別   内   訳|"
            area.Children.Add(GetRenderTableShikinarashi(str1, str0, fntMx, True))

            ' Five fixed headers, then the seven soil names, then 合計, giving 13 fields for the 13
            ' columns of str2.
            Dim strSub1 As String = "区分|||工　法|工　法"
            For i = 0 To 6
                strSub1 = strSub1 & "|" & Sp(i)
            Next
            strSub1 = strSub1 & "|合計"
            area.Children.Add(GetRenderTableShikinarashi(str2, strSub1, fntMx, True))

            str0 = "       路体盛土|"
            area.Children.Add(GetRenderTableShikinarashi(str3, str0, fntG, True))

            ' Five label fields plus the eight values appended below give the 13 fields that str4
            ' expects.
            str0 = "人力| Ｗ＜2.5| SQZ004|人  力| 振動ローラ"
            '標準デフォルト
            Do While SJ(C, 0) < 2
                C = C + 1
                If LRec = C Then
                    Exit Do
                End If
            Loop
            If SJ(C, 0) = 2 Then
                For i = 1 To 8
                    If SJ(C, i) <> 0 Then
                        str0 = str0 & "|" & Format(SJ(C, i), "#,0.0")
                    Else
                        str0 = str0 & "|"
                        If (i >= 5 And i <= 7) Then
                            If Sp(i - 1) Like "*硬岩*" Then
                                str0 = str0 & "－　"
                            End If
                        End If
                    End If
                    ' Rounds to one decimal before summing. For example, 12.34 becomes
                    ' Int(12.39*10) = 123, so 12.3 is added; 12.35 adds 12.4. Column 8 is rounded
                    ' the same way, so the subtotal's total column sums the rounded row totals.
                    sum1 = Int((SJ(C, i) + 0.05) * 10)                      '小数点2位を四捨五入
                    ShikiUchi(i - 1) = ShikiUchi(i - 1) + sum1 / 10
                Next i
            End If

            area.Children.Add(GetRenderTableShikinarashi(str4, str0, fntMx, True))

            str0 = "機| 2.5≦Ｗ≦4.0| SQZ004|3tＢＤ| 振動ローラ"

            Do While SJ(C, 0) < 3
                C = C + 1
                If LRec = C Then
                    Exit Do
                End If
            Loop
            If SJ(C, 0) = 3 Then
                For i = 1 To 8
                    If SJ(C, i) <> 0 Then
                        str0 = str0 & "|" & Format(SJ(C, i), "#,0.0")
                    Else
                        str0 = str0 & "|"
                    End If
                    sum1 = Int((SJ(C, i) + 0.05) * 10)                      '小数点2位を四捨五入
                    ShikiUchi(i - 1) = ShikiUchi(i - 1) + sum1 / 10
                Next
            End If
            area.Children.Add(GetRenderTableShikinarashi(str5, str0, fntMx, True))

            str0 = "械| 4.0＜Ｗ| SQZ004|ＢＤ| タイヤローラ"
            Do While SJ(C, 0) < 4
                C = C + 1
                If LRec = C Then
                    Exit Do
                End If
            Loop
            If SJ(C, 0) = 4 Then
                For i = 1 To 8
                    If SJ(C, i) <> 0 Then
                        str0 = str0 & "|" & Format(SJ(C, i), "#,0.0")
                    Else
                        str0 = str0 & "|"
                    End If
                    sum1 = Int((SJ(C, i) + 0.05) * 10)                      '小数点2位を四捨五入
                    ShikiUchi(i - 1) = ShikiUchi(i - 1) + sum1 / 10
                Next
            End If
            area.Children.Add(GetRenderTableShikinarashi(str4, str0, fntMx, True))

            str0 = ""
            area.Children.Add(GetRenderTableShikinarashi(str6, str0, fntMx, True))

            str0 = "小  計 (1)"

            ' Subtotal (1) seeds sum by assignment rather than addition, because it is the first
            ' contribution. A zero column leaves sum at its initial zero.
            For i = 1 To 8
                If ShikiUchi(i - 1) <> 0 Then
                    str0 = str0 & "|" & Format(ShikiUchi(i - 1), "#,0.0")
                    sum(i - 1) = ShikiUchi(i - 1)
                Else
                    str0 = str0 & "|"
                End If
                ' ShikiUchi is cleared so the next section's subtotal starts from zero.
                ShikiUchi(i - 1) = 0
            Next
            area.Children.Add(GetRenderTableShikinarashi(str7, str0, fntMx, True))

            str0 = "       路床盛土|"
            area.Children.Add(GetRenderTableShikinarashi(str3, str0, fntG, True))

            str0 = "人力| Ｗ＜2.5| SQZ005|人  力| 振動ローラ"
            Do While SJ(C, 0) < 6
                C = C + 1
                If LRec = C Then
                    Exit Do
                End If
            Loop
            If SJ(C, 0) = 6 Then
                For i = 1 To 8
                    If SJ(C, i) <> 0 Then
                        str0 = str0 & "|" & Format(SJ(C, i), "#,0.0")
                    Else
                        str0 = str0 & "|"
                        If (i >= 5 And i <= 7) Then
                            If Sp(i - 1) Like "*硬岩*" Then
                                str0 = str0 & "－　"
                            End If
                        End If
                    End If
                    sum1 = Int((SJ(C, i) + 0.05) * 10)                      '小数点2位を四捨五入
                    ShikiUchi(i - 1) = ShikiUchi(i - 1) + sum1 / 10
                Next i
            End If
            area.Children.Add(GetRenderTableShikinarashi(str4, str0, fntMx, True))

            str0 = "機| 2.5≦Ｗ≦4.0| SQZ005|3tＢＤ| 振動ローラ"
            Do While SJ(C, 0) < 7
                C = C + 1
                If LRec = C Then
                    Exit Do
                End If
            Loop
            If SJ(C, 0) = 7 Then
                For i = 1 To 8
                    If SJ(C, i) <> 0 Then
                        str0 = str0 & "|" & Format(SJ(C, i), "#,0.0")
                    Else
                        str0 = str0 & "|"
                    End If
                    sum1 = Int((SJ(C, i) + 0.05) * 10)                      '小数点2位を四捨五入
                    ShikiUchi(i - 1) = ShikiUchi(i - 1) + sum1 / 10
                Next i
            End If
            area.Children.Add(GetRenderTableShikinarashi(str5, str0, fntMx, True))

            str0 = "械| 4.0＜Ｗ| SQZ005|ＢＤ| タイヤローラ"
            Do While SJ(C, 0) < 8
                C = C + 1
                If LRec = C Then
                    Exit Do
                End If
            Loop
            If SJ(C, 0) = 8 Then
                For i = 1 To 8
                    If SJ(C, i) <> 0 Then
                        str0 = str0 & "|" & Format(SJ(C, i), "#,0.0")
                    Else
                        str0 = str0 & "|"
                    End If
                    sum1 = Int((SJ(C, i) + 0.05) * 10)                      '小数点2位を四捨五入
                    ShikiUchi(i - 1) = ShikiUchi(i - 1) + sum1 / 10
                Next i
            End If
            area.Children.Add(GetRenderTableShikinarashi(str4, str0, fntMx, True))

            str0 = "※コードは設計 CBR3.0%以上に適用"
            area.Children.Add(GetRenderTableShikinarashi(str6, str0, fntMx, True))

            str0 = "小  計 (2)"
            For i = 1 To 8
                If ShikiUchi(i - 1) <> 0 Then
                    str0 = str0 & "|" & Format(ShikiUchi(i - 1), "#,0.0")
                    ' Later subtotals are added into sum, building the grand total column by
                    ' column.
                    sum(i - 1) = sum(i - 1) + ShikiUchi(i - 1)
                Else
                    str0 = str0 & "|"
                End If
                ShikiUchi(i - 1) = 0
            Next i
            area.Children.Add(GetRenderTableShikinarashi(str7, str0, fntMx, True))

            str0 = "       その他盛土|"
            area.Children.Add(GetRenderTableShikinarashi(str3, str0, fntG, True))

            ' The empty third field fills the merged method column, so the eight values line up
            ' with the soil columns of str8.
            str0 = " 敷均し(ルーズ)| SQZ003||"
            Do While SJ(C, 0) < 9
                C = C + 1
                If LRec = C Then
                    Exit Do
                End If
            Loop
            If SJ(C, 0) = 9 Then
                For i = 1 To 8
                    If SJ(C, i) <> 0 Then
                        str0 = str0 & "|" & Format(SJ(C, i), "#,0.0")
                    Else
                        str0 = str0 & "|"
                    End If
                    sum1 = Int((SJ(C, i) + 0.05) * 10)                      '小数点2位を四捨五入
                    ShikiUchi(i - 1) = ShikiUchi(i - 1) + sum1 / 10
                Next i
            End If
            area.Children.Add(GetRenderTableShikinarashi(str8, str0, fntMx, True))

            str0 = " 表土(土質指定の時)|||"
            Do While SJ(C, 0) < 10
                C = C + 1
                If LRec = C Then
                    Exit Do
                End If
            Loop
            If SJ(C, 0) = 10 Then
                For i = 1 To 8
                    If SJ(C, i) <> 0 Then
                        str0 = str0 & "|" & Format(SJ(C, i), "#,0.0")
                    Else
                        str0 = str0 & "|"
                    End If
                    sum1 = Int((SJ(C, i) + 0.05) * 10)                      '小数点2位を四捨五入
                    ShikiUchi(i - 1) = ShikiUchi(i - 1) + sum1 / 10
                Next i
            End If
            area.Children.Add(GetRenderTableShikinarashi(str8, str0, fntMx, True))

            str0 = " 盛土発生量|||"
            Do While SJ(C, 0) < 11
                C = C + 1
                If LRec = C Then
                    Exit Do
                End If
            Loop
            If SJ(C, 0) = 11 Then
                For i = 1 To 8
                    If SJ(C, i) <> 0 Then
                        str0 = str0 & "|" & Format(SJ(C, i), "#,0.0")
                    Else
                        str0 = str0 & "|"
                    End If
                    sum1 = Int((SJ(C, i) + 0.05) * 10)                      '小数点2位を四捨五入
                    ShikiUchi(i - 1) = ShikiUchi(i - 1) + sum1 / 10
                Next i
            End If
            area.Children.Add(GetRenderTableShikinarashi(str8, str0, fntMx, True))

            str0 = " 埋戻し残(－)数量|||"
            Do While SJ(C, 0) < 12
                C = C + 1
                If LRec = C Then
                    Exit Do
                End If
            Loop
            If SJ(C, 0) = 12 Then
                For i = 1 To 8
                    If SJ(C, i) <> 0 Then
                        str0 = str0 & "|" & Format(SJ(C, i), "#,0.0")
                    Else
                        str0 = str0 & "|"
                    End If
                Next i
            End If
            area.Children.Add(GetRenderTableShikinarashi(str8, str0, fntMx, True))

            ' A label cell, two blank fields and eight empty values give 12 empty cells, matching
            ' str8. This leaves blank ruled rows.
            str0 = "|||"
            For i = 0 To 7
                str0 = str0 & "|" & ""
            Next i
            area.Children.Add(GetRenderTableShikinarashi(str8, str0, fntMx, True))

            str0 = "|||"
            For i = 0 To 7
                str0 = str0 & "|" & ""
            Next i
            area.Children.Add(GetRenderTableShikinarashi(str8, str0, fntMx, True))

            str0 = ""
            area.Children.Add(GetRenderTableShikinarashi(str6, str0, fntMx, True))

            ' ShikiUchi is not cleared here because no section follows that would reuse it.
            str0 = "小  計 (3)"
            For i = 1 To 8
                If ShikiUchi(i - 1) <> 0 Then
                    str0 = str0 & "|" & Format(ShikiUchi(i - 1), "#,0.0")
                    sum(i - 1) = sum(i - 1) + ShikiUchi(i - 1)
                Else
                    str0 = str0 & "|"
                End If
            Next i
            area.Children.Add(GetRenderTableShikinarashi(str7, str0, fntMx, True))

            str0 = "小計(1)+(2)+(3)|"
            area.Children.Add(GetRenderTableShikinarashi(str6, str0, fntMx, True))

            str0 = "盛土全体合計"
            ' sum already holds subtotals (1) through (3), each built from one-decimal rounded
            ' values. A zero total prints as an empty cell.
            For i = 0 To 7
                If sum(i) <> 0 Then
                    str0 = str0 & "|" & Format(sum(i), "#,0.0")
                Else
                    str0 = str0 & "|"
                End If
            Next i
            area.Children.Add(GetRenderTableShikinarashi(str7, str0, fntMx, True))

            str0 = ""
            area.Children.Add(GetRenderTableShikinarashi(str9, str0, fntMx, True))

            ' 備 and 考 are placed in two consecutive rows of the narrow column, so together they
            ' read as the remarks label.
            str0 = "備"
            area.Children.Add(GetRenderTableShikinarashi(str9, str0, fntMx, True))

            str0 = "考"
            area.Children.Add(GetRenderTableShikinarashi(str9, str0, fntMx, True))

            str0 = ""
            area.Children.Add(GetRenderTableShikinarashi(str10, str0, fntMx, True))

        End With

        ' The table is laid out now, while the area tree is complete, so the caller receives a
        ' ready document.
        prt.Generate()

        rs.Dispose()
        Finally
        ' Closing in Finally releases the connection even when reading or layout throws. rs is
        ' disposed only on the normal path.
        con.Close()
        End Try

        rs = Nothing
        con = Nothing

        Return prt

    End Function

    'リポートテーブル取得（罫線を表の形で引く）
    '行文字長を定める為  全文字にf0を追加
    '全てのUBOUNDからlabelを抜く
    '全体をつくらないところは空白を入れる
    'テーブル全体の処理（pbwにすり).管理項目は名称以外の文字列でも取得できる仕組み
    '元データ	   	文字列記号
    '1.	区分	   	表示形式
    '_	    	下寄せ
    '+	    	上下の中央
    '↑	    	上寄せ
    '<	  	 	左寄せ
    '>	    	右寄せ
    '^	    	中央寄せ
    'F		    フォント指定
    '戻り値	RenderTable
    Public Function GetRenderTableShikinarashi(ByVal strBodyFormat As String, ByVal strBody As String, ByVal fnt As System.Drawing.Font, Optional ByVal Line As Boolean = True, Optional ByVal hight As Boolean = True) As C1.C1Preview.RenderTable

        ' Returns a one-row table whose column count equals the number of "|"-separated tokens in
        ' strBodyFormat.
        Dim vOut As New C1.C1Preview.RenderTable        '戻り値
        Dim vHEnd() As String                           '行末
        Dim vFormat() As String                         '行形式
        Dim VColr As Short
        Dim vf As Integer = 0
        'UBOUNDがあるコントロールのため後方に"|"を加える
        strBody = strBody & "||||||||||||||||||||||||||||||||||||||||||||||||||||||||||||"

        ' The padding appended above makes vHEnd longer than any format used here, so a body with
        ' fewer fields than columns gives empty cells instead of an index error.
        vHEnd = Split(strBody, "|")
        vFormat = Split(strBodyFormat, "|")
        ' Each format token is decoded by stripping recognised codes one at a time. Whatever is
        ' left must be a number, which becomes the column width in twips.
        For VColr = 0 To UBound(vFormat)
            With vOut.CellStyle.Padding
                .Left = "0.5mm" : .Right = "0.5mm"
            End With
            ' With hight False, no cell text or row height is set, so the table has its columns
            ' but no content.
            If hight Then
                vOut.Cells(0, VColr).Text = vHEnd(VColr)
                vOut.Height = "0.51cm"
            End If
            '罫線
            If Line Then
                ' Thin outer and inner vertical rules are applied only when Line is True. The
                ' title rows pass False and get no grid.
                vOut.Style.GridLines.Left = New C1.C1Preview.LineDef("0.1pt", Color.Black)
                vOut.Style.GridLines.Right = New C1.C1Preview.LineDef("0.1pt", Color.Black)
                vOut.Style.GridLines.Vert = New C1.C1Preview.LineDef("0.1pt", Color.Black)

            End If
            '文字フォント設定
            vOut.Style.Font = fnt
            '文字列操作
            If vFormat(VColr) Like "*F*" Then
                ' F switches just this column to an 11 pt Gothic font, overriding the table font
                ' set above.
                vOut.Cols(VColr).Style.Font = New Font("ＭＳ ゴシック", 11, GraphicsUnit.Point)
                vFormat(VColr) = vFormat(VColr).Replace("F", "")
            End If
            If vFormat(VColr) Like "*RR*" Then
                vOut.Cols(VColr).Style.GridLines.Right = New C1.C1Preview.LineDef("1pt", Color.Black)
                vFormat(VColr) = vFormat(VColr).Replace("RR", "")
            End If
            If vFormat(VColr) Like "*LL*" Then
                vOut.Cols(VColr).Style.GridLines.Left = New C1.C1Preview.LineDef("1pt", Color.Black)
                vFormat(VColr) = vFormat(VColr).Replace("LL", "")
            End If
            ' BB must be tested before B. BB gives a 1 pt bottom line, and removing every "B"
            ' clears both letters. A single B gives a 0.3 pt line.
            If vFormat(VColr) Like "*BB*" Then
                vOut.Cols(VColr).Style.GridLines.Bottom = New C1.C1Preview.LineDef("1pt", Color.Black)
                vFormat(VColr) = vFormat(VColr).Replace("B", "")
            ElseIf vFormat(VColr) Like "*B*" Then
                vOut.Cols(VColr).Style.GridLines.Bottom = New C1.C1Preview.LineDef("0.3pt", Color.Black)
                vFormat(VColr) = vFormat(VColr).Replace("B", "")
            End If
            If vFormat(VColr) Like "*T*" Then
                vOut.Cols(VColr).Style.GridLines.Top = New C1.C1Preview.LineDef("0.5pt", Color.Black)
                vFormat(VColr) = vFormat(VColr).Replace("T", "")
            End If
            ' Horizontal codes are applied in the order >, <, ^, so the last code present in a
            ' token decides the alignment.
            If vFormat(VColr) Like "*>*" Then
                vOut.Cols(VColr).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                vFormat(VColr) = vFormat(VColr).Replace(">", "")
            End If
            If vFormat(VColr) Like "*<*" Then
                vOut.Cols(VColr).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                vFormat(VColr) = vFormat(VColr).Replace("<", "")
            End If
            If vFormat(VColr) Like "*^*" Then
                vOut.Cols(VColr).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Center
                vFormat(VColr) = vFormat(VColr).Replace("^", "")
            End If
            ' Vertical codes are applied in the order _, ↑, +, so + wins if a token contains more
            ' than one.
            If vFormat(VColr) Like "*_*" Then
                vOut.Cols(VColr).Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Bottom
                vFormat(VColr) = vFormat(VColr).Replace("_", "")
            End If
            If vFormat(VColr) Like "*↑*" Then
                vOut.Cols(VColr).Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Top
                vFormat(VColr) = vFormat(VColr).Replace("↑", "")
            End If
            ' ~ changes no style. It is only removed so that the rest of the token can still be
            ' read as a number.
            If vFormat(VColr) Like "*~*" Then
                vFormat(VColr) = vFormat(VColr).Replace("~", "")
            End If
            If vFormat(VColr) Like "*+*" Then
                vOut.Cols(VColr).Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                vFormat(VColr) = vFormat(VColr).Replace("+", "")
            End If
            ' For example, "^+BB660" loses BB, then ^, then +, leaving "660", which gives a
            ' 660-twip column. A token with leftover non-numeric text gets no width and adds
            ' nothing to vf.
            If IsNumeric(vFormat(VColr)) Then                   '列幅指定
                vOut.Cols(VColr).Width = New C1.C1Preview.Unit(Val(vFormat(VColr)), C1.C1Preview.UnitTypeEnum.Twip)
                vf = vf + Val(vFormat(VColr))
            End If
        Next
        '表幅
        vOut.Width = New C1.C1Preview.Unit(vf, C1.C1Preview.UnitTypeEnum.Twip)
        ' Fixed sizing with no stretching keeps each column at its twip width, so the table width
        ' equals vf. For str1 that is 15356 twips.
        vOut.StretchColumns = C1.C1Preview.StretchTableEnum.None
        vOut.ColumnSizingMode = C1.C1Preview.TableSizingModeEnum.Fixed

        Return vOut

    End Function
End Module
