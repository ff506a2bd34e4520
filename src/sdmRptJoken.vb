''' <summary>
''' Builds a five-page landscape A4 C1PrintDocument that lists the calculation and estimating
''' conditions stored for the current planMode in Tmp.ewj. PrintJoken reads one condition row, the
''' soil rows, the work-type rows and the station rows. It turns them into display strings in the
''' strKings2 grid and the shtRL priority table, then lays out each page as a RenderArea filled with
''' one-row tables. GetRenderTableJoken builds each of those tables from a pipe-separated column
''' format string and a pipe-separated text string. Pages are separated by empty RenderText objects
''' whose BreakBefore is Page, and MkSpc supplies blank padding for text fields that have no value.
''' </summary>
Module sdmRptJoken

    ''' <summary>
    ''' Returns Nothing after a message box when no condition row matches planMode; otherwise
    ''' returns the generated document. The station table is indexed with Rows(0) and Rows(head - 1)
    ''' without a count check, so it must hold at least one row for the planMode.
    ''' </summary>
    Friend Function PrintJoken() As C1.C1Preview.C1PrintDocument
        Dim c1Rpt     As New C1.C1Preview.C1PrintDocument

        Dim db        As OleDb.OleDbConnection
        Dim rsKeisanJyoken As DataTable
        Dim rsDoshitu As DataTable
        Dim rsKosyu   As DataTable
        Dim rsKijyunTenmei As DataTable
        Dim rsDanmen  As DataTable

        Dim head      As Short
        Dim dmpline   As Short
        Dim limit     As Short
        Dim KosyuCnt  As Short

        ' Holds the column format strings passed to GetRenderTableJoken, filled in as the pages
        ' are built. sp(2) is reassigned on page 4, so rows added after that point use its
        ' two-column layout, while earlier rows keep the tables they were already built with.
        Dim sp(40) As String
        Dim stKijyunName As String = ""
        Dim edKijyunName As String

        Dim KosyuID() As Integer

        Dim tmp         As String
        Dim dRec        As DataRow
        Dim DoshituRec  As DataRow
        Dim KosyuRec    As DataRow
        Dim strBuf As String
        Dim strBuf2 As String
        ' strKings holds the seven row labels for slots 0–6: ordinary soil 1–4 in slots 0–3 and
        ' rock 1–3 in slots 4–6.
        Dim strKings(6) As String
        ' First index is the attribute and second is the slot 0–6. The attributes are 0 name, 1
        ' change rate C, 2 fill-use mark, 3 bytRyuyoJyun2, 4 bytRyuyoJyun1, 5 bytRyuyoJyun3 and 6
        ' soil ID, which is later rewritten as rank text.
        Dim strKings2(6, 6) As String

        ' Rows 0–6 hold (soil ID, priority) for slots whose fill-use flag is set; row 7 is scratch
        ' space for the swap in the sort. Slots without the flag keep ID 0 and priority 0.
        Dim shtRL( 8 ,  2 ) As Short     '     Integer

        ' The connection is closed on both exits shown here: the empty-data return and the end
        ' after Generate.
        db = OpenDatabase("Tmp.ewj", GPath)

        '計算条件データのオープン
        rsKeisanJyoken = OpenRecordset("SELECT * FROM dat_KeisanJyoken Where (((bytSekkeijyotai) = " & planMode & "))", db)

        ' With no condition row, nothing is built and the caller receives Nothing.
        If rsKeisanJyoken.Rows.Count = 0 Then
            MsgBox("印刷するデータがありません。印刷処理を中止します。", , "エラー")
            rsKeisanJyoken.Dispose() : db.Close()
            Return Nothing
        End If

            ' Only the first matching condition row is used; every later setting such as bytYuusen
            ' or bytKeisankukan comes from dRec.
            dRec = rsKeisanJyoken.Rows(0)

            '土質データのオープン
            rsDoshitu = OpenRecordset("SELECT * FROM dat_Doshitu Where (((bytSekkeijyotai) = " & planMode & "))" & _
                             " ORDER BY bytDkbn, bytDoshituJyun", db)
            ' head briefly holds the soil row count here; it is overwritten by the station count
            ' before it is used.
            head = rsDoshitu.Rows.Count

            '土質条件の並び替え ToRec．table
            dmpline = 0
            limit = 0
            ' limit walks the slots 0–6 while dmpline walks the soil rows, and a row is consumed
            ' only when its bytDkbn fits the slot range (1 into slots 0–3, 2 into slots 4–6). For
            ' rows with bytDkbn 1,1,2: slots 0 and 1 take the first two rows, slots 2 and 3 are
            ' skipped and stay empty, slot 4 takes the third row, and then dmpline equals the row
            ' count, so the loop exits. The ORDER BY on bytDkbn is what lets this single pass
            ' work.
            Do
                DoshituRec = rsDoshitu.Rows(dmpline)
                If (DoshituRec("bytDkbn") = 1 And limit < 4) Or (DoshituRec("bytDkbn") = 2 And limit > 3) Then
                    strKings2(0, limit) = DoshituRec("strDoshituNameS")
                    strKings2(1, limit) = DoshituRec("strHenkaC")

                    ' These exact mark strings are compared again when the rank columns are
                    ' cleared, so changing the text here means changing that comparison too.
                    If DoshituRec("blnMoridoJyoken1") = False Then
                        strKings2(2, limit) = "  する，●しない"
                    Else
                        strKings2(2, limit) = "●する，  しない"
                        '流用優先順を取得し保存する．table
                        shtRL(limit, 0) = DoshituRec("bytDoshituID")
                        ' bytYuusen 0 takes bytRyuyoJyun2 and 1 takes bytRyuyoJyun1; any other
                        ' value leaves the priority at 0, which the renumbering then skips.
                        Select Case (dRec("bytYuusen"))
                            Case 0    '「経済性優先」
                                shtRL(limit, 1) = DoshituRec("bytRyuyoJyun2")
                            Case 1  '「ユーザー優先」
                                shtRL(limit, 1) = DoshituRec("bytRyuyoJyun1")
                        End Select
                    End If
                    ' A Null field leaves the cell as Nothing, which concatenates as empty text.
                    ' Jyun2 goes to index 3 and Jyun1 to index 4, so index 3 + bytYuusen selects
                    ' the same column that the Select Case above used.
                    If IsDBNull(DoshituRec("bytRyuyoJyun1")) = False Then strKings2(4, limit) = DoshituRec("bytRyuyoJyun1")
                    If IsDBNull(DoshituRec("bytRyuyoJyun2")) = False Then strKings2(3, limit) = DoshituRec("bytRyuyoJyun2")
                    If IsDBNull(DoshituRec("bytRyuyoJyun3")) = False Then strKings2(5, limit) = DoshituRec("bytRyuyoJyun3")
                    If IsDBNull(DoshituRec("bytDoshituID")) = False Then strKings2(6, limit) = DoshituRec("bytDoshituID")
                    ' dmpline advances only inside this If, so a row that does not fit the current
                    ' slot is retried at the next slot.
                    dmpline = dmpline + 1
                End If
                If dmpline = rsDoshitu.Rows.Count Then Exit Do
                ' Lets the message loop run between slots while the report is being assembled; the
                ' same call recurs throughout the build.
                System.Windows.Forms.Application.DoEvents()
                limit = limit + 1
            Loop Until limit > 6

            '並び替え「流用順」
            For limit = 0 To 6
                ' Exchange sort of rows 0–6 in ascending priority, swapping through row 7. Empty
                ' slots with priority 0 end up first.
                For dmpline = limit + 1 To 6
                    If shtRL(limit, 1) > shtRL(dmpline, 1) Then
                        shtRL(7, 0) = shtRL(limit, 0)
                        shtRL(7, 1) = shtRL(limit, 1)
                        shtRL(limit, 0) = shtRL(dmpline, 0)
                        shtRL(limit, 1) = shtRL(dmpline, 1)
                        shtRL(dmpline, 0) = shtRL(7, 0)
                        shtRL(dmpline, 1) = shtRL(7, 1)
                    End If
                Next dmpline
            Next limit

            '流用順番号を再付番する 1から

            dmpline = 0
            ' Positive priorities are renumbered consecutively from 1 in sorted order, so gaps and
            ' ties disappear. For example, sorted priorities 0,0,2,5,5 become 0,0,1,2,3.
            For limit = 0 To 6
                If shtRL(limit, 1) > 0 Then
                    dmpline = dmpline + 1
                    shtRL(limit, 1) = dmpline
                End If
            Next limit

            '工種マスタークエリーのオープン
            rsKosyu = OpenRecordset("SELECT * FROM dat_Kosyu Where (((bytSekkeijyotai) = " & planMode & "))" & _
                             " ORDER BY intKosyuID", db)
            ' This count is printed on page 1 as the total number of work types.
            KosyuCnt = rsKosyu.Rows.Count

            ' ReDim with KosyuCnt gives indexes 0 to KosyuCnt, one more than the rows; the loop
            ' fills 0 to KosyuCnt - 1.
            ReDim KosyuID(KosyuCnt)         '追加

            For limit = 0 To rsKosyu.Rows.Count - 1
                KosyuRec = rsKosyu.Rows(limit)
                KosyuID(limit) = KosyuRec("intKosyuID")
            Next limit

        System.Windows.Forms.Application.DoEvents()

        '用紙セット
        c1Rpt.DocumentInfo.Title = "計算及び積算条件の設定"
        With c1Rpt.PageLayout
            .PageSettings.PaperKind = Drawing.Printing.PaperKind.A4
            .PageSettings.Landscape = True
            ' At 567 twips per cm, the top margin of 1134 twips is 2.0 cm and the left margin of
            ' 680.4 twips is 1.2 cm; the right and bottom margins are zero.
            .PageSettings.TopMargin = New C1.C1Preview.Unit(1134, C1.C1Preview.UnitTypeEnum.Twip)
            .PageSettings.LeftMargin = New C1.C1Preview.Unit(680.4, C1.C1Preview.UnitTypeEnum.Twip)
            .PageSettings.RightMargin = 0
            .PageSettings.BottomMargin = 0
        End With

        'フォントセット
        Dim ft1    As New Drawing.Font("ＭＳ ゴシック", 18, Drawing.GraphicsUnit.Point)    'タイトル
        Dim ft2    As New Drawing.Font("ＭＳ ゴシック", 10, Drawing.GraphicsUnit.Point)    '項目
        Dim ft3    As New Drawing.Font("ＭＳ 明朝", 10, Drawing.GraphicsUnit.Point)       '項目
        Dim l As New C1.C1Preview.LineDef("1pt", Drawing.Color.Black)

        'Formatセット
        'Page 1
        sp(0) = "^+~" & CStr(360) & "|<+~" & CStr(1800) & "|<+~" & CStr(10980) & "|>+~" & CStr(1980)
        sp(1) = "^+~" & CStr(360) & "|<+~" & CStr(1800) & "|<+~" & CStr(1800) & "|<+~" & CStr(4140) & "|<+~" & CStr(7200)
        sp(2) = "^+~" & CStr(2880) & "|<+~" & CStr(11340) & "|<+~" & CStr(900)
        sp(3) = "^+~" & CStr(360) & "|<+~" & CStr(1800) & "|<+~" & CStr(5580) & "|<+~" & CStr(3780)
        sp(4) = "^+~" & CStr(2880) & "|<+~" & CStr(3510.0) & "|<+~" & CStr(8100)
        sp(5) = "<+~" & CStr(10710.0) & "|<+~" & CStr(630.0) & "|<+~" & CStr(3600)
        Dim rna1   As New C1.C1Preview.RenderArea
        rna1.X = "1.2cm" : rna1.Y = "2.0cm"
        rna1.Width = "28cm"
        c1Rpt.Body.Children.Add(rna1)
        ' The title sits in the first of the three sp(5) columns, left-aligned.
        rna1.Children.Add(GetRenderTableJoken(sp(5), "計算及び積算条件の設定", ft1, "0.62cm"))
        Dim rna1a    As New C1.C1Preview.RenderArea
        rna1a.X = "1.2cm" : rna1a.Y = "2.5cm"
        rna1a.Width = "28cm"
        c1Rpt.Body.Children.Add(rna1a)
        rna1a.Children.Add(GetRenderTableJoken(sp(0), "|||Page :  1 /   5", ft3, "0.44cm"))
        ' Rows holding only "|" are empty spacers whose height argument sets the vertical gap.
        rna1a.Children.Add(GetRenderTableJoken(sp(0), "|", ft2, "0.75cm"))
        rna1a.Children.Add(GetRenderTableJoken(sp(0), "|1.計算区間", ft2, "0.44cm"))
        rna1a.Children.Add(GetRenderTableJoken(sp(0), "|", ft2, "0.35cm"))

        '計算区間を求める(20101222)
        '計算終了測点番号を求める -
        rsKijyunTenmei = OpenRecordset("SELECT * FROM dat_Sokuten Where (((bytSekkeijyotai) = " & planMode & "))" & _
                        " ORDER BY lngJyunban", db)
        head = rsKijyunTenmei.Rows.Count
        ' bytKeisankukan 0 selects the full range: the first and last station rows.
        If dRec("bytKeisankukan") = 0 Then
            'すべて
            stKijyunName = rsKijyunTenmei.Rows(0)("strSokutenmei")
            edKijyunName = rsKijyunTenmei.Rows(head - 1)("strSokutenmei")
        Else
            '指定
            For limit = 1 To dRec("lngEndJyunban") - 1
                If limit = dRec("lngStartJyunban") Then
                    stKijyunName = rsKijyunTenmei.Rows(limit - 1)("strSokutenmei")
                End If
            Next limit
            edKijyunName = rsKijyunTenmei.Rows(limit - 1)("strSokutenmei")
        End If

        rna1a.Children.Add(GetRenderTableJoken(sp(1), "||(1) 開始測点|" & stKijyunName, ft3, "0.44cm"))
        rna1a.Children.Add(GetRenderTableJoken(sp(1), "||(2) 終了測点|" & edKijyunName, ft3, "0.44cm"))
        rna1a.Children.Add(GetRenderTableJoken(sp(0), "|", ft2, "0.1cm"))


        Dim MAXKYORI As Single

        '工事延長Ｌ=の求め方(20101222)DATキロテーブル優先
        rsDanmen = OpenRecordset("SELECT Max(dat_JyudanRyuyo.sngRuikaKyori) AS MAXKYORI, Min(dat_JyudanRyuyo.sngRuikaDoryo) AS MINsngRuikaDoryo" & _
                " From dat_JyudanRyuyo" & _
                " WHERE (((dat_JyudanRyuyo.bytSekkeijyotai)=" & planMode & "));", db)
        If rsDanmen.Rows.Count <> 0 Then
            MAXKYORI = IIf(IsDBNull(rsDanmen.Rows(0)("MAXKYORI")), 0, rsDanmen.Rows(0)("MAXKYORI"))
        End If
        rsDanmen.Dispose()

        ' Format with "#0.00" prints two decimals, so 1234.5 shows as 1234.50.
        rna1a.Children.Add(GetRenderTableJoken(sp(1), "||(3) 工事延長|" & "Ｌ= " & Format(MAXKYORI, "#0.00") & " ｍ", ft3, "0.44cm"))


        ' The full range counts every station row. A specified range counts both ends, so
        ' stations 3 to 10 give 8.
        If dRec("bytKeisankukan") = 0 Then
            ' head now holds the station row count assigned from the station query.
            tmp = CStr(head)
        Else
            ' The numeric result is converted implicitly because tmp is a String.
            tmp = dRec("lngEndJyunban") - dRec("lngStartJyunban") + 1
        End If
        rna1a.Children.Add(GetRenderTableJoken(sp(1), "||(4) 全測点数|" & "( " & tmp & " )測点", ft3, "0.44cm"))

        '全工種数
        tmp = CStr(KosyuCnt)
        rna1a.Children.Add(GetRenderTableJoken(sp(1), "||(5) 全工種数|" & "( " & tmp & " )工種", ft3, "0.44cm"))
        rna1a.Children.Add(GetRenderTableJoken(sp(0), "|", ft2, "0.1cm"))

        '断面集計データのオープン
        rsDanmen = OpenRecordset("SELECT * FROM dat_Danmenseki Where (((bytSekkeijyotai) = " & planMode & "))" & _
                                  " ORDER BY lngJyunban", db)
        rsDanmen.Dispose()

        ' The ● goes into one of the two 252-twip boxed columns of sp(6). After the split, box
        ' index 4 belongs to "する" and box index 6 to "しない", so a false blnDosekiKeisan marks
        ' "しない".
        If dRec("blnDosekiKeisan") = False Then
            tmp = "|　|する，|●|しない"
        Else
            tmp = "|●|する，|　|しない"
        End If
        sp(6) = "^+~" & CStr(360) & "|<+~" & CStr(1800) & "|<+~" & CStr(1800) & "|<+~" & CStr(4140) & "|<+GBT~" & CStr(251.99999999999997) & _
                 "|^+~" & CStr(756.0) & "|<+GBT~" & CStr(251.99999999999997) & "|^+~" & CStr(737.9999999999999) & "|^+~" & CStr(5184.0)
        rna1a.Children.Add(GetRenderTableJoken(sp(6), "||(6) 計算の設定|土積調書計算(マスカーブ)まで実行" & tmp, ft3, "0.44cm"))
        ' The doubled quotes produce literal quote characters in the printed note.
        rna1a.Children.Add(GetRenderTableJoken(sp(1), "||||(注1.単なる数量計算の場合は""しない""を選択する)", ft3, "0.44cm"))
        rna1a.Children.Add(GetRenderTableJoken(sp(1), "||||(注2.また，河川工事の場合には土積調書計算には対応していない)", ft3, "0.44cm"))
        rna1a.Children.Add(GetRenderTableJoken(sp(0), "|", ft2, "0.5cm"))

        rna1a.Children.Add(GetRenderTableJoken(sp(0), "|", ft2, "0.4cm"))
        rna1a.Children.Add(GetRenderTableJoken(sp(0), "|2.切土条件", ft2, "0.44cm"))
        rna1a.Children.Add(GetRenderTableJoken(sp(1), "||(1)土質", ft3, "0.44cm"))
        rna1a.Children.Add(GetRenderTableJoken(sp(0), "|", ft2, "0.44cm"))

        ' In these table formats, LL/RR/TT/BB give thick outer borders and G gives thin grid
        ' lines. sp(9) ends with one 3906-twip column (1206+1350+1350) carrying only a thick left
        ' border, which spans the missing right-hand pair in the fourth row.
        sp(7) = "^+~" & CStr(2880) & "|GLLBBTT^+~" & CStr(2556.0) & "|GBBTT^+~" & CStr(1350.0) & _
                "|GLLBBTT^+~" & CStr(2556.0) & "|GBBTTRR^+~" & CStr(1350.0)
        sp(8) = "^+~" & CStr(2880) & "|^GLLB+~" & CStr(1206.0) & "|GB<+~" & CStr(1350.0) & _
                "|<GB+~" & CStr(1350.0) & "|^GLLB+~" & CStr(1206.0) & "|<GB+~" & CStr(1350.0) & _
                "|GBRR<+~" & CStr(1350.0)
        sp(9) = "^+~" & CStr(2880) & "|^GLLBB+~" & CStr(1206.0) & "|GBB<+~" & CStr(1350.0) & _
                "|GBB<+~" & CStr(1350.0) & "|LL<+~" & CStr(3906.0)
        rna1a.Children.Add(GetRenderTableJoken(sp(7), "|土質名|変化率：Ｃ|土質名|変化率：Ｃ", ft3, "0.44cm"))
        ' The left pair shows slots 0–3 (ordinary soil) and the right pair slots 4–6 (rock); the
        ' fourth row has no rock entry.
        rna1a.Children.Add(GetRenderTableJoken(sp(8), "|普通土１|" & strKings2(0, 0) & "|  " & strKings2(1, 0) & "|岩    １|" & strKings2(0, 4) & "|  " & strKings2(1, 4), ft3, "0.44cm"))
        rna1a.Children.Add(GetRenderTableJoken(sp(8), "|  〃  ２|" & strKings2(0, 1) & "|  " & strKings2(1, 1) & "|  〃  ２|" & strKings2(0, 5) & "|  " & strKings2(1, 5), ft3, "0.44cm"))
        rna1a.Children.Add(GetRenderTableJoken(sp(8), "|  〃  ３|" & strKings2(0, 2) & "|  " & strKings2(1, 2) & "|  〃  ３|" & strKings2(0, 6) & "|  " & strKings2(1, 6), ft3, "0.44cm"))
        rna1a.Children.Add(GetRenderTableJoken(sp(9), "|  〃  ４|" & strKings2(0, 3) & "|  " & strKings2(1, 3), ft3, "0.44cm"))
        rna1a.Children.Add(GetRenderTableJoken(sp(0), "|", ft2, "0.55cm"))
        ' The line starts at 6786 twips (2880+1206+1350+1350, the left edge of the rock pair) and
        ' runs 3906 twips to close the bottom of the rock table. Its Y of 274 pt is fixed, so
        ' changing any row height above moves the table but not this line.
        rna1a.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(6786.000000000001, C1.C1Preview.UnitTypeEnum.Twip), New C1.C1Preview.Unit(274, C1.C1Preview.UnitTypeEnum.Point), New C1.C1Preview.Unit(10692, C1.C1Preview.UnitTypeEnum.Twip), New C1.C1Preview.Unit(274, C1.C1Preview.UnitTypeEnum.Point), l))

        rna1a.Children.Add(GetRenderTableJoken(sp(0), "||(2)切土工法の決定", ft3, "0.6cm"))
        rna1a.Children.Add(GetRenderTableJoken(sp(2), "|1)オープンカット領域内で軟岩(1),(2)の掘削がある場合", ft3, "0.6cm"))
        rna1a.Children.Add(GetRenderTableJoken(sp(2), "|    ①(軟岩(1),(2)の各掘削土量)×(リッパドーザ掘削単価)＋(リッパドーザ運搬費)", ft3, "0.6cm"))
        rna1a.Children.Add(GetRenderTableJoken(sp(2), "|    ②(軟岩(1),(2)の各掘削土量)×(大型ブレーカ掘削単価)", ft3, "0.6cm"))
        rna1a.Children.Add(GetRenderTableJoken(sp(0), "|", ft2, "0.55cm"))
        rna1a.Children.Add(GetRenderTableJoken(sp(2), "|    の内，安価な方を採用すること", ft3, "0.6cm"))
        rna1a.Children.Add(GetRenderTableJoken(sp(0), "|", ft2, "0.55cm"))
        rna1a.Children.Add(GetRenderTableJoken(sp(2), "|2)オープンカット領域内で硬岩以上の掘削がある場合", ft3, "0.6cm"))
        rna1a.Children.Add(GetRenderTableJoken(sp(2), "|    ①火薬使用が可能か        　YES     →    火薬併用リッパドーザ掘削", ft3, "0.6cm"))
        rna1a.Children.Add(GetRenderTableJoken(sp(2), "|                              　NO      →    大型ブレーカ掘削", ft3, "0.5cm"))

        Dim rna1b   As New C1.C1Preview.RenderText
        ' An empty RenderText with BreakBefore set to Page forces the next area onto a new page;
        ' the same pattern separates every page.
        rna1b.Text = "" : rna1b.BreakBefore = C1.C1Preview.BreakEnum.Page
        c1Rpt.Body.Children.Add(rna1b)
        Dim rna2    As New C1.C1Preview.RenderArea
        rna2.X = "1.2cm" : rna2.Y = "2.5cm"
        rna2.Width = "28cm"
        c1Rpt.Body.Children.Add(rna2)
        ' The page numbers are fixed text, so adding or removing a page means editing each "x / 5"
        ' string.
        rna2.Children.Add(GetRenderTableJoken(sp(0), "|||Page :  2 /   5", ft3, "0.44cm"))
        rna2.Children.Add(GetRenderTableJoken(sp(0), "|", ft2, "1cm"))
        sp(10) = "^+~" & CStr(360) & "|<+~" & CStr(10980)
        rna2.Children.Add(GetRenderTableJoken(sp(10), "|3.土質の流用優先順位の決定", ft2, "0.44cm"))
        rna2.Children.Add(GetRenderTableJoken(sp(0), "|", ft2, "0.4cm"))
        ' sp(11) has a top and bottom grid on the box column and sp(12) only a bottom grid, so the
        ' two stacked rows form one boxed column of marks.
        sp(11) = "^+~" & CStr(360) & "|<+~" & CStr(1800) & "|<+^GBT~" & CStr(248.39999999999998) & "|<+~" & CStr(10980)
        sp(12) = "^+~" & CStr(360) & "|<+~" & CStr(1800) & "|<+^GB~" & CStr(248.39999999999998) & "|<+~" & CStr(10980)
        ' bytYuusen 0 marks the first option and 1 the second; any other value marks neither.
        If dRec("bytYuusen") = 0 Then
            tmp = "||●|"
        Else
            tmp = "|||"
        End If
        rna2.Children.Add(GetRenderTableJoken(sp(11), tmp & "  経済性優先      (標準的な場合で，岩の硬い方から優先的に盛土へ流用される)", ft3, "0.44cm"))
        If dRec("bytYuusen") = 1 Then
            tmp = "||●|"
        Else
            tmp = "|||"
        End If
        rna2.Children.Add(GetRenderTableJoken(sp(12), tmp & "  ユーザー指定優先(特殊な場合で，ユーザー側が指定した土質から優先的に盛土へ流用される)", ft3, "0.44cm"))
        rna2.Children.Add(GetRenderTableJoken(sp(0), "|", ft2, "0.35cm"))

        rna2.Children.Add(GetRenderTableJoken(sp(0), "|4.盛土条件", ft2, "0.44cm"))
        rna2.Children.Add(GetRenderTableJoken(sp(0), "|", ft2, "0.35cm"))

        rna2.Children.Add(GetRenderTableJoken(sp(0), "||(1)その土質を現場内の盛土材として", ft3, "0.44cm"))
        rna2.Children.Add(GetRenderTableJoken(sp(0), "|", ft2, "0.4cm"))

        ' Same layout scheme as the cut-soil table, with a name column of 1116 twips and a
        ' fill-use column of 1836 twips per pair.
        sp(13) = "^+~" & CStr(2790.0) & "|GLLBBTT^+~" & CStr(1134.0) & "|^GBBTT+~" & CStr(1116.0) & "|^GBBTT+~" & CStr(1835.9999999999998) & _
                  "|GLLBBTT^+~" & CStr(1134.0) & "|GBBTT^+~" & CStr(1116.0) & "|GBBTTRR^+~" & CStr(1835.9999999999998)
        sp(14) = "^+~" & CStr(2790.0) & "|GLLB^+~" & CStr(1134.0) & "|^GB+~" & CStr(1116.0) & _
                 "|^GB+~" & CStr(1835.9999999999998) & "|LLGB^+~" & CStr(1134.0) & "|GB^+~" & CStr(1116.0) & _
                 "|GBRR^+~" & CStr(1835.9999999999998)
        sp(15) = "^+~" & CStr(2790.0) & "|GLLBB^+~" & CStr(1134.0) & "|GBB^+~" & CStr(1116.0) & "|GBB^+~" & CStr(1835.9999999999998) & "|LL^+~" & CStr(1800)
        rna2.Children.Add(GetRenderTableJoken(sp(13), "||土質名|流用||土質名|流用", ft3, "0.42cm"))
        ' strKings2(2, slot) carries the fill-use mark string built in the slot loop.
        rna2.Children.Add(GetRenderTableJoken(sp(14), "|普通土１|" & strKings2(0, 0) & "|" & strKings2(2, 0) & "|岩    １|" & strKings2(0, 4) & "|" & strKings2(2, 4), ft3, "0.42cm"))
        rna2.Children.Add(GetRenderTableJoken(sp(14), "|  〃  ２|" & strKings2(0, 1) & "|" & strKings2(2, 1) & "|  〃  ２|" & strKings2(0, 5) & "|" & strKings2(2, 5), ft3, "0.42cm"))
        rna2.Children.Add(GetRenderTableJoken(sp(14), "|  〃  ３|" & strKings2(0, 2) & "|" & strKings2(2, 2) & "|  〃  ３|" & strKings2(0, 6) & "|" & strKings2(2, 6), ft3, "0.42cm"))
        rna2.Children.Add(GetRenderTableJoken(sp(15), "|  〃  ４|" & strKings2(0, 3) & "|" & strKings2(2, 3), ft3, "0.44cm"))
        ' The line starts at 6876 twips (2790+1134+1116+1836) and spans 4086 twips, the width of
        ' the right-hand pair, at a fixed Y of 193 pt.
        rna2.Children.Add(New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(6876.000000000001, C1.C1Preview.UnitTypeEnum.Twip), New C1.C1Preview.Unit(193, C1.C1Preview.UnitTypeEnum.Point), New C1.C1Preview.Unit(10962, C1.C1Preview.UnitTypeEnum.Twip), New C1.C1Preview.Unit(193, C1.C1Preview.UnitTypeEnum.Point), l))
        rna2.Children.Add(GetRenderTableJoken(sp(0), "|", ft2, "0.35cm"))
        rna2.Children.Add(GetRenderTableJoken(sp(0), "||(2)その土質の流用順位の決定法，または表土の土質指定は", ft3, "0.44cm"))
        rna2.Children.Add(GetRenderTableJoken(sp(0), "|", ft2, "0.3cm"))
        sp(16) = "^+~" & CStr(2880) & "|<+^GBT~" & CStr(248.39999999999998) & "|<+~" & CStr(10800)
        sp(17) = "^+~" & CStr(2880) & "|<+^GB~" & CStr(248.39999999999998) & "|<+~" & CStr(10800)
        If dRec("bytYuusen") = 0 Then
            tmp = "|●|"
        Else
            tmp = "||"
        End If
        rna2.Children.Add(GetRenderTableJoken(sp(16), tmp & " 経済性を考慮し，決定する(この場合プログラムで当初より設定)", ft3, "0.44cm"))
        If dRec("bytYuusen") = 1 Then
            tmp = "|●|"
        Else
            tmp = "||"
        End If
        rna2.Children.Add(GetRenderTableJoken(sp(17), tmp & " 土質条件・現場条件を考慮し，設計者が決定する  ・・・・・・・・ユーザー指定", ft3, "0.44cm"))
        tmp = ""
        rna2.Children.Add(GetRenderTableJoken(sp(0), "|", ft2, "0.3cm"))
        rna2.Children.Add(GetRenderTableJoken(sp(2), "|(注)経済性か，ユーザー指定か，必ずいずれかを選択する", ft3, "0.44cm"))
        rna2.Children.Add(GetRenderTableJoken(sp(2), "|                                  ( )内数値は登録土質番号", ft3, "0.44cm"))


        System.Windows.Forms.Application.DoEvents()
        '-----------------------------------------------------------------
        tmp = 7
        ' For each slot marked as not used for fill, this clears the rank column chosen by
        ' bytYuusen (index 3 for economy, 4 for user). The test needs an exact match with the mark
        ' string, including its leading spaces.
        For limit = 0 To 6
            If strKings2(2, limit) = "  する，●しない" Then
                strKings2(3 + dRec("bytYuusen"), limit) = ""
                tmp = CStr(Val(tmp) - 1)
            End If
        Next limit

        '------２−５．～土質名の優先順位！！！
        tmp = ""
        ' Replaces the soil ID with "rank (ID)" from the renumbered shtRL. For example, ID 12 with
        ' rank 2 becomes "2 (12)". IDs that are missing from shtRL or not positive become "". The
        ' Val > 0 test keeps the ID-0 rows of unmarked slots from matching.
        For limit = 0 To 6
            If Val(strKings2(6, limit)) > 0 Then
                For dmpline = 0 To 6
                    If Val(strKings2(6, limit)) = shtRL(dmpline, 0) Then
                        strKings2(6, limit) = shtRL(dmpline, 1) & " (" & shtRL(dmpline, 0) & ")"
                        ' Jumps past the clearing line so a matched entry keeps its rank text.
                        GoTo IFX
                    End If
                Next dmpline
                strKings2(6, limit) = ""
            Else
                strKings2(6, limit) = ""
            End If
IFX:
            System.Windows.Forms.Application.DoEvents()
        Next limit

        ' The row has one column each for economy and user priority. Appending "|" puts the rank
        ' under economy, and prefixing it puts the rank under user, matching bytYuusen.
        If dRec("bytYuusen") = 0 Then
            For limit = 0 To 6
                strKings2(6, limit) = strKings2(6, limit) & "|"
            Next limit
        Else
            For limit = 0 To 6
                strKings2(6, limit) = "|" & strKings2(6, limit)
            Next limit
        End If

        '----------------
        sp(18) = "^+~" & CStr(2790.0) & "|GLLBBTT^+~" & CStr(1475.9999999999998) & "|GBBTT^+~" & CStr(1475.9999999999998) & _
                 "|GLLBBTT^+~" & CStr(1475.9999999999998) & "|GBBTTRR^+~" & CStr(1475.9999999999998)
        sp(19) = "^+~" & CStr(2790.0) & "|GLLB^+~" & CStr(1475.9999999999998) & "|GB^+~" & CStr(1475.9999999999998) & _
                 "|GLLB^+~" & CStr(1475.9999999999998) & "|GBRR^+~" & CStr(1475.9999999999998)
        sp(20) = "^+~" & CStr(2790.0) & "|GLLBB^+~" & CStr(1475.9999999999998) & "|GBB^+~" & CStr(1475.9999999999998) & _
                 "|GLLBB^+~" & CStr(1475.9999999999998) & "|GBBRR^+~" & CStr(1475.9999999999998)
        rna2.Children.Add(GetRenderTableJoken(sp(18), "||土質名|経済性優先|ユーザー指定", ft3, "0.42cm"))
        strKings(0) = "普通土１"
        strKings(1) = "  〃  ２"
        strKings(2) = "  〃  ３"
        strKings(3) = "  〃  ４"
        strKings(4) = "岩    １"
        strKings(5) = "  〃  ２"
        strKings(6) = "  〃  ３"

        '----------

        For limit = 0 To 5
            ' Each row splits into an empty spacer, the label, the soil name and then the two rank
            ' columns, matching the header's column order.
            rna2.Children.Add(GetRenderTableJoken(sp(19), "|" & strKings(limit) & "|" & strKings2(0, limit) & "|" & strKings2(6, limit), ft3, "0.42cm"))
        Next limit
        ' After the loop, limit is 6, so this prints the last rock slot with sp(20), whose double
        ' bottom borders close the table.
        rna2.Children.Add(GetRenderTableJoken(sp(20), "|" & strKings(limit) & "|" & strKings2(0, limit) & "|" & strKings2(6, 6), ft3, "0.42cm"))

        rna2.Children.Add(GetRenderTableJoken(sp(0), "|", ft2, "0.44cm"))
        rna2.Children.Add(GetRenderTableJoken(sp(0), "||(3)敷外盛土を路体と同様の転圧工法とする ・・・ 地山土量×Ｃ", ft3, "0.44cm"))
        rna2.Children.Add(GetRenderTableJoken(sp(0), "|", ft2, "0.35cm"))

        rna2.Children.Add(GetRenderTableJoken(sp(0), "||(4)ブルドーザ縦断流用の最大運搬距離は(" & dRec("intBDmax") & ")ｍとする。", ft3, "0.44cm"))
        rna2.Children.Add(GetRenderTableJoken(sp(0), "|", ft2, "0.35cm"))
        rna2.Children.Add(GetRenderTableJoken(sp(0), "||(5)ブルドーザ横断流用の平均運搬距離は(" & dRec("intBDave") & ")ｍとする。", ft3, "0.44cm"))

        Dim rna2b   As New C1.C1Preview.RenderText
        rna2b.Text = "" : rna2b.BreakBefore = C1.C1Preview.BreakEnum.Page
        c1Rpt.Body.Children.Add(rna2b)
        Dim rna3     As New C1.C1Preview.RenderArea
        rna3.X = "1.2cm" : rna3.Y = "2.5cm"
        rna3.Width = "28cm"
        c1Rpt.Body.Children.Add(rna3)
        rna3.Children.Add(GetRenderTableJoken(sp(0), "|||Page :  3 /   5", ft3, "0.44cm"))
        rna3.Children.Add(GetRenderTableJoken(sp(0), "|", ft3, "0.7cm"))
        rna3.Children.Add(GetRenderTableJoken(sp(0), "|5.残土処理条件", ft2, "0.44cm"))
        rna3.Children.Add(GetRenderTableJoken(sp(0), "|", ft3, "0.44cm"))

        ' DBNull.ToString returns "", so a Null or empty place name falls back to 30 spaces, which
        ' keep the parentheses spread apart.
        If dRec("strZandoBasyo1").ToString <> "" Then
            strBuf = dRec("strZandoBasyo1").ToString
        Else
            strBuf = CStr(MkSpc(30))
        End If
        rna3.Children.Add(GetRenderTableJoken(sp(3), "||(1)第一捨土指定場所  (" & strBuf & "|)", ft3, "0.44cm"))

        If dRec("strZandoMemo1").ToString <> "" Then
            strBuf = dRec("strZandoMemo1").ToString
        Else
            strBuf = CStr(MkSpc(90))
        End If
        rna3.Children.Add(GetRenderTableJoken(sp(2), "|・コメント(" & strBuf & "|)", ft3, "0.44cm"))

        If dRec("strZandoKyori1").ToString <> "" Then
            strBuf = dRec("strZandoKyori1").ToString
            ' Short distances are left-padded to four characters, so "2.5" prints as " 2.5";
            ' longer values are left as they are.
            If Len(strBuf) < 4 Then
                strBuf = MkSpc(4 - Len(strBuf)) & strBuf
            End If
        Else
            strBuf = CStr(MkSpc(4))
        End If
        rna3.Children.Add(GetRenderTableJoken(sp(2), "|・運搬距離    Ｄ＝ " & strBuf & " Km", ft3, "0.44cm"))
        rna3.Children.Add(GetRenderTableJoken(sp(0), "|", ft3, "0.8cm"))

        If dRec("strZandoBasyo2").ToString <> "" Then
            strBuf = dRec("strZandoBasyo2").ToString
        Else
            strBuf = CStr(MkSpc(30))
        End If
        rna3.Children.Add(GetRenderTableJoken(sp(3), "||(2)第二捨土指定場所  (" & strBuf & "|)", ft3, "0.44cm"))

        If dRec("strZandoMemo2").ToString <> "" Then
            strBuf = dRec("strZandoMemo2").ToString
        Else
            strBuf = CStr(MkSpc(90))
        End If
        rna3.Children.Add(GetRenderTableJoken(sp(2), "|・コメント(" & strBuf & "|)", ft3, "0.44cm"))

        If dRec("strZandoKyori2").ToString <> "" Then
            strBuf = dRec("strZandoKyori2").ToString
            If Len(strBuf) < 4 Then
                strBuf = MkSpc(4 - Len(strBuf)) & strBuf
            End If
        Else
            strBuf = CStr(MkSpc(4))
        End If
        System.Windows.Forms.Application.DoEvents()
        rna3.Children.Add(GetRenderTableJoken(sp(2), "|・運搬距離    Ｄ＝ " & strBuf & " Km", ft3, "0.44cm"))
        rna3.Children.Add(GetRenderTableJoken(sp(0), "|", ft3, "0.44cm"))

        rna3.Children.Add(GetRenderTableJoken(sp(0), "|", ft3, "0.44cm"))
        rna3.Children.Add(GetRenderTableJoken(sp(0), "|6.不足土条件", ft2, "0.44cm"))
        rna3.Children.Add(GetRenderTableJoken(sp(0), "|", ft3, "0.44cm"))

        ' When blnFusokudo is true, section (1) shows the stored distance and memo and section (2)
        ' shows blanks; the check further down reverses this, so only one section ever shows
        ' values. A Null memo leaves strBuf2 as Nothing, which prints as empty.
        If dRec("blnFusokudo") <> False Then
            strBuf = ""
            If IsDBNull(dRec("strFusokudoKyori")) = False Then
                strBuf = dRec("strFusokudoKyori")
            End If
            If IsDBNull(dRec("strFusokudoMemo")) = False Then
                strBuf2 = dRec("strFusokudoMemo")
            End If
            If Len(strBuf) < 4 Then
                strBuf = MkSpc(4 - Len(strBuf)) & strBuf
            End If
        Else
            strBuf = CStr(MkSpc(4))
            strBuf2 = CStr(MkSpc(90))
        End If
        rna3.Children.Add(GetRenderTableJoken(sp(0), "||(1)他の現場(工区)から流用する場合・・・・・・土自体の価格が無代の場合", ft3, "0.44cm"))
        rna3.Children.Add(GetRenderTableJoken(sp(0), "|", ft3, "0.44cm"))
        rna3.Children.Add(GetRenderTableJoken(sp(2), "|・運搬距離    Ｄ＝ " & strBuf & " Km", ft3, "0.44cm"))
        rna3.Children.Add(GetRenderTableJoken(sp(2), "|・コメント(" & strBuf2 & "|)", ft3, "0.44cm"))
        rna3.Children.Add(GetRenderTableJoken(sp(0), "|", ft3, "0.4cm"))

        If dRec("blnFusokudo") = False Then
            ' ToString turns Null fields into "" here, and the padding then gives four spaces.
            strBuf = dRec("strFusokudoKyori").ToString
            strBuf2 = dRec("strFusokudoMemo").ToString
            If Len(strBuf) < 4 Then
                strBuf = MkSpc(4 - Len(strBuf)) & strBuf
            End If
        Else
            strBuf = CStr(MkSpc(4))
            strBuf2 = CStr(MkSpc(90))
        End If
        rna3.Children.Add(GetRenderTableJoken(sp(0), "||(2)購入土とする場合・・・・・・・・・・・・・土自体の価格が有料の場合", ft3, "0.44cm"))
        rna3.Children.Add(GetRenderTableJoken(sp(0), "|", ft3, "0.44cm"))
        rna3.Children.Add(GetRenderTableJoken(sp(2), "|・運搬距離    Ｄ＝ " & strBuf & " Km", ft3, "0.44cm"))
        rna3.Children.Add(GetRenderTableJoken(sp(2), "|・コメント(" & strBuf2 & "|)", ft3, "0.44cm"))

        Dim rna3b   As New C1.C1Preview.RenderText
        rna3b.Text = "" : rna3b.BreakBefore = C1.C1Preview.BreakEnum.Page
        c1Rpt.Body.Children.Add(rna3b)
        Dim rna4     As New C1.C1Preview.RenderArea
        rna4.X = "1.2cm" : rna4.Y = "2.5cm"
        rna4.Width = "28cm"
        c1Rpt.Body.Children.Add(rna4)
        rna4.Children.Add(GetRenderTableJoken(sp(0), "|||Page :  4 /   5", ft3, "0.44cm"))
        System.Windows.Forms.Application.DoEvents()
        rna4.Children.Add(GetRenderTableJoken(sp(0), "|", ft3, "0.7cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(0), "|7.使用機械", ft2, "0.44cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(0), "||(1)切土", ft3, "0.44cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(0), "|", ft3, "0.44cm"))
        System.Windows.Forms.Application.DoEvents()

        ' GetRenderTableJoken looks for each marker anywhere in an entry, so the order of G, B, T,
        ' ^ and + within an entry does not matter.
        sp(21) = "^+~" & CStr(2880) & "|^GLLBBTT+~" & CStr(1530.0) & "|^GLLBBTT+~" & CStr(1530.0) & _
                 "|^+GBBTT~" & CStr(1530.0) & "|^GBBTT+~" & CStr(1530.0) & "|^GBBTT+~" & CStr(1530.0) & _
                 "|^+GBBTT~" & CStr(1530.0) & "|^+GBBTTRR~" & CStr(2790.0)
        sp(22) = "^+~" & CStr(2880) & "|GLLB<+~" & CStr(1530.0) & "|<GLLB+~" & CStr(1530.0) & _
                 "|<GB+~" & CStr(1530.0) & "|GB<+~" & CStr(1530.0) & "|GB<+~" & CStr(1530.0) & _
                 "|GB<+~" & CStr(1530.0) & "|GBRR<+~" & CStr(2790.0)
        sp(23) = "^+~" & CStr(2880) & "|GLL<+~" & CStr(1530.0) & "|GLL<+~" & CStr(1530.0) & _
                 "|<G+~" & CStr(1530.0) & "|<G+~" & CStr(1530.0) & "|<G+~" & CStr(1530.0) & _
                 "|<G+~" & CStr(1530.0) & "|<GRR+~" & CStr(2790.0)
        sp(24) = "^+~" & CStr(2880) & "|GLLBB<+~" & CStr(1530.0) & "|GLLBB<+~" & CStr(1530.0) & _
                 "|<GBB+~" & CStr(1530.0) & "|GBB<+~" & CStr(1530.0) & "|<GBB+~" & CStr(1530.0) & _
                 "|<+GBB~" & CStr(1530.0) & "|<GBBRR+~" & CStr(2790.0)
        rna4.Children.Add(GetRenderTableJoken(sp(21), "|領域区分|普通土|軟岩Ⅰ|軟岩Ⅱ|中硬岩|硬岩|備考", ft3, "0.44cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(22), "|片切領域|バックホウ|大型ブレーカー|大型ブレーカー|大型ブレーカー||", ft3, "0.44cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(23), "|オープン領域|バックホウ|リッパ装置付|リッパ装置付|大型ブレーカー||", ft3, "0.44cm"))
        ' The first two columns are left empty so the row reads as a continuation of the open-cut
        ' row above.
        rna4.Children.Add(GetRenderTableJoken(sp(24), "||ブルドーザ  |ブルドーザ|ブルドーザ|||", ft3, "0.44cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(0), "|", ft3, "0.4cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(4), "|①ブルドーザの機種の決定|・30,000m3 未満の時は 20ｔ級湿地ブルドーザ", ft3, "0.44cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(4), "|　掘削押土(運搬)|・30,000m3 以上の時は 32ｔ級普通ブルドーザ", ft3, "0.44cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(4), "||・湿地軟弱土部の時は取扱い土量に関わらず 湿地 20ｔ級ブルドーザ", ft3, "0.44cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(0), "|", ft3, "0.42cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(4), "|②バックホウの機種の決定|・50,000m3 未満の時は 山積 0.8（平積 0.6）m3積バックホウ", ft3, "0.44cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(4), "|　掘削積込み及びﾙｰｽﾞ状態の積込|・50,000m3 以上の時は 山積 1.4（平積 1.0）m3積バックホウ", ft3, "0.44cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(0), "|", ft3, "0.42cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(4), "|③床掘作業の機種の決定|・標準の場合は 山積 0.8（平積 0.6）m3積バックホウ", ft3, "0.44cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(4), "||・平均掘削幅 2ｍ未満の場合は 山積 0.45（平積 0.35）m3積バックホウ", ft3, "0.44cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(2), "|※上記①～③で示す土量は１工事当りの取扱い土量", ft3, "0.44cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(0), "|", ft3, "0.4cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(0), "||(2)盛土(路体，路床，築堤)", ft3, "0.44cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(0), "|", ft3, "0.45cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(2), "|①敷均し作業は基本的に下記表によるものとする", ft3, "0.44cm"))
        System.Windows.Forms.Application.DoEvents()

        sp(25) = "^+~" & CStr(5490.0) & "|GLLBBTT^+~" & CStr(1890.0) & "|GLLBBTT^+~" & CStr(1890.0) & _
                 "|GBBTTRR^+~" & CStr(1944.0000000000002)
        sp(26) = "^+~" & CStr(5490.0) & "|GLLB<+~" & CStr(1890.0) & "|GLLB^+~" & CStr(1890.0) & _
                 "|GBRR<+~" & CStr(1944.0000000000002)
        sp(27) = "^+~" & CStr(5490.0) & "|GLL<+~" & CStr(1890.0) & "|GLLB^+~" & CStr(1890.0) & _
                 "|GBRR<+~" & CStr(1944.0000000000002)
        sp(28) = "^+~" & CStr(5490.0) & "|GLLBB<+~" & CStr(1890.0) & "|GLLBB^+~" & CStr(1890.0) & _
                 "|GBBRR<+~" & CStr(1944.0000000000002)
        rna4.Children.Add(GetRenderTableJoken(sp(25), "|施工幅|作業量|作業形態及び機種", ft3, "0.44cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(26), "|       Ｗ＜2.5m  ||人力", ft3, "0.44cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(26), "| 2.5m＜Ｗ＜4.0m  || 3t級ブルドーザ", ft3, "0.44cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(27), "| 4.0m＜Ｗ        |10,000m3未満|15t級ブルドーザ", ft3, "0.44cm"))
        ' The empty width column and the unmarked bottom of the row above make the last two rows
        ' read as one width class.
        rna4.Children.Add(GetRenderTableJoken(sp(28), "||10,000m3以上|21t級ブルドーザ", ft3, "0.44cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(0), "|", ft3, "0.42cm"))
        ' From here on sp(2) is a 2880 + 12600 twip layout for the long note lines.
        sp(2) = "^+~" & CStr(2880) & "|<+~" & CStr(12600)
        rna4.Children.Add(GetRenderTableJoken(sp(2), "|②締固め作業・・・・・・・・タイヤローラ8～20ｔ，路体においては普通ブルドーザが使用できない場合は湿地16t級とする。", ft3, "0.44cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(2), "|③敷均し締固め作業(盛土材料がタイヤローラの締固めに適さない土質(砂)などの場合にブルドーザによる敷均し締固め作業を適用する)", ft3, "0.44cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(0), "|", ft3, "0.44cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(0), "||(3)運搬", ft3, "0.44cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(0), "|", ft3, "0.44cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(2), "|①基本的に運搬距離が60ｍ以下はブルドーザとする。", ft3, "0.44cm"))
        rna4.Children.Add(GetRenderTableJoken(sp(2), "|②        〃        60ｍを超える場合はダンプトラックとし，標準として10ｔ車とする。", ft3, "0.44cm"))

        Dim rna4b   As New C1.C1Preview.RenderText
        rna4b.Text = "" : rna4b.BreakBefore = C1.C1Preview.BreakEnum.Page
        c1Rpt.Body.Children.Add(rna4b)
        System.Windows.Forms.Application.DoEvents()

        Dim rna5     As New C1.C1Preview.RenderArea
        rna5.X = "1.2cm" : rna5.Y = "2.0cm"
        rna5.Width = "28cm"
        c1Rpt.Body.Children.Add(rna5)
        rna5.Children.Add(GetRenderTableJoken(sp(0), "|||Page :  5 /   5", ft3, "0.44cm"))
        rna5.Children.Add(GetRenderTableJoken(sp(0), "|", ft3, "0.2cm"))

        rna5.Children.Add(GetRenderTableJoken(sp(0), "||(4)埋戻し", ft3, "0.44cm"))
        rna5.Children.Add(GetRenderTableJoken(sp(2), "|条件区分は、次表を標準とする。", ft3, "0.44cm"))
        rna5.Children.Add(GetRenderTableJoken(sp(0), "|", ft3, "0.2cm"))

        sp(29) = "^+~" & CStr(2880) & "|GT^+~" & CStr(3240) & "|GT^+~" & CStr(1620) & "|GT^+~" & CStr(1980)
        sp(30) = "^+~" & CStr(2880) & "|GB^+~" & CStr(3240) & "|GB<+~" & CStr(1620) & "|^GB+~" & CStr(1980)
        sp(31) = "^+~" & CStr(2880) & "|G^+~" & CStr(3240) & "|G^+~" & CStr(1620) & "|G^+~" & CStr(1980)
        ' The "~" marker is only stripped, so leaving it out here changes nothing. "_"
        ' bottom-aligns the text, and after the markers are removed, "G^_3240" leaves the width
        ' 3240.
        sp(33) = "^+" & CStr(2880) & "|G^_" & CStr(3240) & "|GB^_" & CStr(1620) & "|GB^+" & CStr(1980)
        sp(34) = "^+" & CStr(2880) & "|G^_" & CStr(3240) & "|G^_" & CStr(1620) & "|GB^+" & CStr(1980)
        rna5.Children.Add(GetRenderTableJoken(sp(29), "|施工方法|土質|締固めの有無", ft3, "0.44cm"))
        ' Rows of 0.4 mm and 0 mm act as thin separators inside the grid.
        rna5.Children.Add(GetRenderTableJoken(sp(29), "|||", ft3, "0.4mm"))
        rna5.Children.Add(GetRenderTableJoken(sp(29), "|最小埋戻幅 4m以上|－|－", ft3, "0.44cm"))
        rna5.Children.Add(GetRenderTableJoken(sp(29), "|最大埋戻幅 4m以上|－|－", ft3, "0.44cm"))
        rna5.Children.Add(GetRenderTableJoken(sp(29), "|最大埋戻幅 1m以上 4m未満|－|－", ft3, "0.44cm"))
        rna5.Children.Add(GetRenderTableJoken(sp(29), "|最大埋戻幅 1m未満|－|－", ft3, "0.44cm"))
        rna5.Children.Add(GetRenderTableJoken(sp(29), "|上記以外（小規模）|土砂|－", ft3, "0.44cm"))
        rna5.Children.Add(GetRenderTableJoken(sp(29), "|||", ft3, "0mm"))
        rna5.Children.Add(GetRenderTableJoken(sp(34), "||土砂|有り", ft3, "0.44cm"))
        rna5.Children.Add(GetRenderTableJoken(sp(33), "|現場制約あり||無し", ft3, "0.44cm"))
        rna5.Children.Add(GetRenderTableJoken(sp(34), "||岩塊・玉石|有り", ft3, "0.44cm"))
        rna5.Children.Add(GetRenderTableJoken(sp(30), "|||無し", ft3, "0.44cm"))
        ' ft4 has the same face and size as ft3 and is used only for the notes below.
        Dim ft4 As New Drawing.Font("ＭＳ 明朝", 10, Drawing.GraphicsUnit.Point)
        sp(32) = "^+~" & CStr(2160) & "|^+~" & CStr(540) & "|<+~" & CStr(14400)
        rna5.Children.Add(GetRenderTableJoken(sp(0), "|", ft3, "1.0mm"))
        rna5.Children.Add(GetRenderTableJoken(sp(32), "|(注)|１．上表は，構造物の築造及び撤去後の床掘部のはねつけ，埋戻し，敷均し・締固め等，補助労務(敷均し及びタンパ締固め補助)，", ft4, "3.6mm"))
        rna5.Children.Add(GetRenderTableJoken(sp(32), "||　その施工に必要な全ての機械・労務・材料費（損料を含む）を含む。", ft4, "3.6mm"))
        rna5.Children.Add(GetRenderTableJoken(sp(32), "||２．施工方法「上記以外（小規模）」とは，１箇所当たりの施工土量が100m3程度まで，又は平均施工幅 1m未満の床掘りに伴う埋戻しで，", ft4, "3.6mm"))
        rna5.Children.Add(GetRenderTableJoken(sp(32), "||　「１箇所当り」とは，目的物１箇所当りであり，目的物が連続している場合は，連続している区間を１箇所とする。", ft4, "3.6mm"))
        rna5.Children.Add(GetRenderTableJoken(sp(32), "||３．施工方法「現場制約あり」とは，機械施工が困難な場合。", ft4, "3.6mm"))
        rna5.Children.Add(GetRenderTableJoken(sp(32), "||４．埋戻幅", ft4, "3.6mm"))
        rna5.Children.Add(GetRenderTableJoken(sp(32), "||　最大埋戻幅：次図における埋戻幅（Ｗ1）", ft4, "3.6mm"))
        rna5.Children.Add(GetRenderTableJoken(sp(32), "||　最小埋戻幅：次図における埋戻幅（Ｗ2）", ft4, "3.6mm"))
        rna5.Children.Add(GetRenderTableJoken(sp(32), "||　　なお，擁壁等で前背面の最大埋戻幅が異なる場合は，広い方の領域を基準とし，狭い方も同一条件区分を適用するものとする。", ft4, "3.6mm"))
        rna5.Children.Add(GetRenderTableJoken(sp(32), "||５．最小埋戻幅が4m以上の場合は，最大埋戻幅に関係なく，最小埋戻幅4m以上を適用する。", ft4, "3.6mm"))
        rna5.Children.Add(GetRenderTableJoken(sp(32), "||６．はねつけ機械の搬入が困難な場合は，施工方法を現場制約あり，締固め有りとする。", ft4, "3.6mm"))
        rna5.Children.Add(GetRenderTableJoken(sp(32), "||７．機械施工が困難な場合において,小運搬や盛土法面整形が必要な場合は,別途計上する。", ft4, "3.6mm"))
        rna5.Children.Add(GetRenderTableJoken(sp(32), "||８．締固めを伴わない作業等，本施工パッケージによることが著しく不適当と判断される場合は別途考慮する。", ft4, "3.6mm"))
        Dim rna5a    As New C1.C1Preview.RenderArea
        ' The image is placed at a fixed 65 mm / 132 mm offset with a 160 × 65 mm box, independent
        ' of the rows above.
        rna5a.X = "65mm" : rna5a.Y = "132mm"
        rna5a.Width = "160mm" : rna5a.Height = "65mm"
        c1Rpt.Body.Children.Add(rna5a)
        Dim pic58    As New C1.C1Preview.RenderImage
        ' Image.FromFile throws if the image file is missing from the application directory, and
        ' that exception is not caught here.
        pic58.Image = Drawing.Image.FromFile(IO.Path.Combine(My.Application.Info.DirectoryPath, "埋戻し.jpg"))
        ' Keeping the aspect ratio at 93% width lets the image height follow from the box width.
        pic58.Style.ImageAlign.KeepAspectRatio = True : pic58.Width = "93%"
        rna5a.Children.Add(pic58)

        ' The document is generated before the connection closes, and the finished document goes
        ' to the caller.
        c1Rpt.Generate()
        rsKeisanJyoken.Dispose() : db.Close()
        rsKeisanJyoken = Nothing : db = Nothing


        Return c1Rpt
    End Function

    ''' <summary>
    ''' Builds a one-row table with one column per format entry. Text fields beyond the format count
    ''' are ignored, and the appended pipes supply empty cells when the text is shorter. Each
    ''' entry's markers are applied and then removed until only the width is left. For example,
    ''' "GLLBBTT^+~2556.0" gives a thin grid, thick left, bottom and top lines, centered text and a
    ''' width of 2556 twips.
    ''' </summary>
    Public Function GetRenderTableJoken(ByVal strBodyFormat As String, ByVal strBody As String, ByVal fnt As Drawing.Font, Optional ByVal Height As String = "0.44cm") As C1.C1Preview.RenderTable

        Dim rtable As New C1.C1Preview.RenderTable

        Dim strBodies() As String
        Dim strBodyFormats() As String
        Dim idx As Short
        Dim w As Integer = 0

        ' Pads strBodies so that indexing by format position stays inside the array when the text
        ' has fewer fields than the format.
        strBody = strBody & "||||||||||||||||||||||||||||||||||||||||||||||||||||||||||||"

        strBodies = Split(strBody, "|")
        strBodyFormats = Split(strBodyFormat, "|")

        For idx = 0 To UBound(strBodyFormats)

            ' set cell content and font
            With rtable.CellStyle.Padding
                .Left = "0.5mm"
                .Right = "0.5mm"
            End With


            ' All text goes into row 0, one cell per format entry.
            rtable.Cells(0, idx).Text = strBodies(idx)
            rtable.Height = Height
            ' The table font applies to every column unless an F marker sets a column font.
            rtable.Style.Font = fnt

            ' G sets thin left, right and vertical lines. The later LL and RR checks replace the
            ' left or right line with a 1 pt one.
            If strBodyFormats(idx) Like "*G*" Then
                rtable.Cols(idx).Style.GridLines.Left = New C1.C1Preview.LineDef("0.5pt", Drawing.Color.Black)
                rtable.Cols(idx).Style.GridLines.Right = New C1.C1Preview.LineDef("0.5pt", Drawing.Color.Black)
                rtable.Cols(idx).Style.GridLines.Vert = New C1.C1Preview.LineDef("0.5pt", Drawing.Color.Black)
                ' Each marker is removed once handled, so the remainder can pass IsNumeric as the
                ' width.
                strBodyFormats(idx) = strBodyFormats(idx).Replace("G", "")
            End If

            If strBodyFormats(idx) Like "*F*" Then
                rtable.Cols(idx).Style.Font = New Drawing.Font("ＭＳ 明朝", 8, Drawing.GraphicsUnit.Point)
                strBodyFormats(idx) = strBodyFormats(idx).Replace("F", "")
            End If

            If strBodyFormats(idx) Like "*RR*" Then
                rtable.Cols(idx).Style.GridLines.Right = New C1.C1Preview.LineDef("1pt", Drawing.Color.Black)
                strBodyFormats(idx) = strBodyFormats(idx).Replace("RR", "")
            End If

            If strBodyFormats(idx) Like "*LL*" Then
                rtable.Cols(idx).Style.GridLines.Left = New C1.C1Preview.LineDef("1pt", Drawing.Color.Black)
                strBodyFormats(idx) = strBodyFormats(idx).Replace("LL", "")
            End If

            ' BB is tested before B so that a double marker gives a 1 pt line and is not also read
            ' as a single one; TT and T below work the same way.
            If strBodyFormats(idx) Like "*BB*" Then
                rtable.Cols(idx).Style.GridLines.Bottom = New C1.C1Preview.LineDef("1pt", Drawing.Color.Black)
                strBodyFormats(idx) = strBodyFormats(idx).Replace("BB", "")
            ElseIf strBodyFormats(idx) Like "*B*" Then
                rtable.Cols(idx).Style.GridLines.Bottom = New C1.C1Preview.LineDef("0.5pt", Drawing.Color.Black)
                strBodyFormats(idx) = strBodyFormats(idx).Replace("B", "")
            End If

            If strBodyFormats(idx) Like "*TT*" Then
                rtable.Cols(idx).Style.GridLines.Top = New C1.C1Preview.LineDef("1pt", Drawing.Color.Black)
                strBodyFormats(idx) = strBodyFormats(idx).Replace("TT", "")
            ElseIf strBodyFormats(idx) Like "*T*" Then
                rtable.Cols(idx).Style.GridLines.Top = New C1.C1Preview.LineDef("0.5pt", Drawing.Color.Black)
                strBodyFormats(idx) = strBodyFormats(idx).Replace("T", "")
            End If

            ' If several alignment markers appear, the last one checked wins: ^ over <, and < over
            ' >.
            If strBodyFormats(idx) Like "*>*" Then
                rtable.Cols(idx).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                strBodyFormats(idx) = strBodyFormats(idx).Replace(">", "")
            End If

            If strBodyFormats(idx) Like "*<*" Then
                rtable.Cols(idx).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                strBodyFormats(idx) = strBodyFormats(idx).Replace("<", "")
            End If

            If strBodyFormats(idx) Like "*^*" Then
                rtable.Cols(idx).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Center
                strBodyFormats(idx) = strBodyFormats(idx).Replace("^", "")
            End If

            If strBodyFormats(idx) Like "*~*" Then
                strBodyFormats(idx) = strBodyFormats(idx).Replace("~", "")
            End If

            If strBodyFormats(idx) Like "*+*" Then
                rtable.Cols(idx).Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                strBodyFormats(idx) = strBodyFormats(idx).Replace("+", "")
            End If

            ' Checked after "+", so an entry carrying both ends up bottom-aligned.
            If strBodyFormats(idx) Like "*_*" Then
                rtable.Cols(idx).Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Bottom
                strBodyFormats(idx) = strBodyFormats(idx).Replace("_", "")
            End If

            ' Only a purely numeric remainder sets a width. Val ignores locale, and each addition
            ' to the Integer total rounds, so 251.99999999999997 adds 252.
            If IsNumeric(strBodyFormats(idx)) Then
                rtable.Cols(idx).Width = New C1.C1Preview.Unit(Val(strBodyFormats(idx)), C1.C1Preview.UnitTypeEnum.Twip)
                w = w + Val(strBodyFormats(idx))
            End If

        Next

        ' The table width is the sum of the column widths; sp(0) gives 15120 twips. With no
        ' stretching and Grow sizing, columns keep their twip widths.
        rtable.Width = New C1.C1Preview.Unit(w, C1.C1Preview.UnitTypeEnum.Twip)
        rtable.StretchColumns = C1.C1Preview.StretchTableEnum.None
        rtable.ColumnSizingMode = C1.C1Preview.TableSizingModeEnum.Grow

        Return rtable
    End Function

    ''' <summary>
    ''' Returns a string of intSpc spaces; a count of zero or less returns "". The return type is
    ''' Object, so callers wrap it in CStr or concatenate it.
    ''' </summary>
    Private Function MkSpc(ByRef intSpc As Short)
        On Error GoTo ERR_MkSpc

        Dim ii As Short
        MkSpc = ""
        For ii = 0 To intSpc - 1
            MkSpc = MkSpc & " "
            System.Windows.Forms.Application.DoEvents()
        Next ii
EXIT_MkSpc:
        Exit Function
ERR_MkSpc:
        ' On any error, a message box shows the error number and description, and the function
        ' returns the spaces built so far.
        MsgBox("予期せぬエラーです。" & Chr(13) & Chr(10) & "エラーコード：" & Str(Err.Number) & Chr(13) & Chr(10) & Err.Description, MsgBoxStyle.Exclamation, "エラー")
        Resume EXIT_MkSpc

    End Function

End Module
