Imports C1.C1Preview

''' <summary>
''' 帳票印刷 (frmLetsPrintSel, frmPrinterSetup, frmMascurbPrn), 画面表示 (frmPrint) and the
''' report builders they call, on the seeded road file after K 前計算 and the after-calculation.
''' </summary>
Public Class ReportTests

    ''' <summary>
    ''' The seeded road file (RoadFileSeed) with offsets on work type 2 and cut/fill volumes (work
    ''' types 30/31) as steps 7 and 8 save them; then K over the whole route and, unless told, the
    ''' after-calculation (frmJyudanRyuyou's 終了 → ClsKeisan.Main_Atokeisan, the total check
    ''' answered OK), and the main menu shown again.
    ''' </summary>
    Friend Shared Sub SeedCalculated(Optional ByVal afterCalc As Boolean = True)
        NewFile(0)
        SeedSteps1to5()
        ' the first rock soil is row 1 of frmDOSHITUSENTAKU's rock grid (bytDoshituJyun = row + 1)
        Exec("UPDATE dat_Doshitu SET bytDoshituJyun=1 WHERE bytDoshituID=7")
        Exec("UPDATE dat_KeisanJyoken SET blnHenshin=-1, blnKiridoMorido=-1")
        Exec("UPDATE dat_Kosyu SET blnHenshinFlg=-1 WHERE intKosyuID=2")
        Exec("UPDATE dat_Sokuten SET intHankei=100 WHERE lngJyunban IN (3, 4, 5)")
        Exec("INSERT INTO dat_Henshin (bytSekkeijyotai, lngJyunban, intKosyuID, intDoshituID, strHenshin) VALUES (0, 3, 2, 2, '4.5'), (0, 4, 2, 2, '3.0')")
        Exec("INSERT INTO dat_Kosyu VALUES (0,4,30,'S0030','切土工','切土','','土質名','m3','1','1','0','0','0','0','0','0',10,0,'','1'),(0,5,31,'S0031','盛土工','盛土','','盛土','m3','1','2','0','0','0','0','0','0',20,0,'','19')")
        Exec("INSERT INTO dat_Danmenseki VALUES (0, 2, 30, 2, '100.0', ''), (0, 2, 31, 0, '25.0', '')")
        Exec("INSERT INTO dat_MoridoRyo (bytSekkeijyotai, lngJyunban, strMorido, strRotai1, strTotal) VALUES (0, 2, '5.0', '30.0', '25.0')")
        Exec("UPDATE dat_Sokuten SET strKosyumei='掘削' WHERE lngJyunban=2")
        ' frmCalcScope1 sets its MdiParent in Load; on Mono that leaves a dead window that takes
        ' every later DoEvents: give the default instance its parent first
        Forms.frmCalcScope1.MdiParent = Forms.frmMother
        ' K as 計算開始 runs it after its question (SaveCalcscope, then Main_Maekeisan), then キャンセル
        ' closes the form: the question is left out, as the catch-all answer may come first
        Forms.frmMainmenu.btnMaeKeisan.PerformClick()
        Dim k As EW.frmCalcScope1 = Forms.frmCalcScope1
        k.Option1_0.Checked = True
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        GetType(EW.frmCalcScope1).GetMethod("SaveCalcscope", flags).Invoke(k, Nothing)
        Dim field = Function(name As String) GetType(EW.frmCalcScope1).GetField(name, flags).GetValue(k)
        Assert.True(CType(field("cmKeisan1"), EW.ClsKeisan).Main_Maekeisan(CInt(field("lngStartJyunban")), CInt(field("lngEndJyunban"))))
        k.Button2.PerformClick()
        If afterCalc Then
            Using chk As New System.Windows.Forms.Timer With {.Interval = 100}
                AddHandler chk.Tick, Sub()
                                         For Each f In Application.OpenForms.OfType(Of EW.frmAllSuryoChk)().ToList()
                                             f.CSCmdBtn_0.PerformClick()
                                         Next
                                     End Sub
                chk.Start()
                Call New EW.ClsKeisan().Main_Atokeisan()
            End Using
        End If
        EW.sdmCommon2.EWMainMenuReload = True
        Forms.frmMainmenu.Close()
        Forms.frmMainmenu.Show()
    End Sub

    ''' <summary>Whether texts holds parts as consecutive items (a value next to its labels).</summary>
    Private Shared Function HasRun(ByVal texts As List(Of String), ByVal parts() As String) As Boolean
        Dim t As List(Of String) = texts.Select(Function(s) If(s, "").Trim()).ToList()
        For i As Integer = 0 To t.Count - parts.Length
            If Enumerable.Range(0, parts.Length).All(Function(j) t(i + j) = parts(j)) Then Return True
        Next
        Return False
    End Function

    ''' <summary>Builds a report as parseDoPrint (frmLetsPrintSel) calls its builder.</summary>
    Private Shared Function Build(ByVal name As String) As C1PrintDocument
        Select Case name
            Case "表紙" : Return EW.sdmRptHyoshi.PrintHeaderPage(0)
            Case "表紙（本工事費内訳書）" : Return EW.sdmRptHyoshi.PrintHeaderPage(1)
            Case "表紙（土積計算調書）" : Return EW.sdmRptHyoshi.PrintHeaderPage(2)
            Case "計算及び積算条件" : Return EW.sdmRptJoken.PrintJoken()
            Case "数量計算総括書" : Return EW.ModPrt.PrintSuryo()
            Case "切土発生量集計表" : Return EW.ModPrt.PrintKirido()
            Case "盛土発生量集計表" : Return EW.ModPrt.PrintMorido()
            Case "土量計算書" : Return EW.ModPrt.PrintDoryo()
            Case "偏心距離計算書" : Return EW.ModPrt.PrintHenshin()
            Case "土積計算調書" : Return EW.ModPrt.PrintCyosyo()
            Case "切土・盛土土工総括表" : Return EW.ModPrt.PrintKiridoSokatu1904(False, 0)
            Case "切土土工内訳書" : Return EW.ModPrt.PrintUtiwake(0)
            Case "盛土土工内訳書" : Return EW.ModPrt.PrintUtiwake(1)
            Case "敷均し転圧総括表" : Return EW.sdmRptShikinarashi.PrintShikinarashi1904()
            Case "縦断流用関係一覧表" : Return EW.sdmRptJudanryuyo.PrintJudanryuyo()
            Case "土積図" : Return EW.ModPrt.PrintMascurb()
            Case "本工事費内訳書" : Return EW.ModPrt.PrintHonkojiuchiwake0410(True)
            Case "全体数量計算チェック表" : Return EW.ModPrt.PrintAllSuryoChk()
        End Select
        Return Nothing
    End Function

    ''' <summary>Clicks OK in the print dialog (Mono's PrintDialog form) whenever one is shown on this thread.</summary>
    Private Shared Function AnswerPrintDialogs() As System.Windows.Forms.Timer
        Dim t As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If f.Visible AndAlso f.GetType().Name = "DialogForm" AndAlso f.AcceptButton IsNot Nothing Then CType(f.AcceptButton, Button).PerformClick()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>PDF files cups-pdf writes after <paramref name="since"/> (waits until <paramref name="count"/> are there or 30 s pass).</summary>
    Private Shared Function NewPdfs(ByVal since As DateTime, ByVal count As Integer) As List(Of String)
        Dim dir As String = "/root/PDF"
        Dim found As New List(Of String)
        Dim until As DateTime = DateTime.Now.AddSeconds(30)
        Do
            If Directory.Exists(dir) Then found = Directory.GetFiles(dir, "*.pdf").Where(Function(f) File.GetLastWriteTime(f) >= since).ToList()
            If found.Count >= count OrElse DateTime.Now > until Then Return found
            Threading.Thread.Sleep(500)
        Loop
    End Function

    ''' <summary>Each report builder of parseDoPrint shows the file's own values, next to their labels.</summary>
    <Theory>
    <InlineData("表紙", "工  事  箇  所：【", "試験地区")>
    <InlineData("計算及び積算条件", "(3) 工事延長", "Ｌ= 180.00 ｍ")>
    <InlineData("数量計算総括書", "掘削", "軟岩Ⅰ", "240.0", "m3")>
    <InlineData("切土発生量集計表", "No.1", "掘削", "100.0", "100.0")>
    <InlineData("盛土発生量集計表", "No.1", "掘削", "5.0", "30.0", "25.0")>
    <InlineData("土量計算書", "No.9", "20.00", "4.00", "6.00", "120.0")>
    <InlineData("偏心距離計算書", "No.3", "20.00", "100", "3.00", "20.75")>
    <InlineData("土積計算調書", "No.5", "20.0", "60.0", "23.0", "54.0", "150.0")>
    <InlineData("切土・盛土土工総括表", "岩掘削制約有り", "〃", "〃", "SQ001", "－", "－", "－", "－", "240.0")>
    <InlineData("切土土工内訳書", "SQ001", "60.0", "土量計算書より")>
    <InlineData("盛土土工内訳書", "SQZ003", "-220.0", "-253.0 × １／1.15")>
    <InlineData("敷均し転圧総括表", "盛土全体合計", "554.7", "510.3", "1,065.0")>
    <InlineData("縦断流用関係一覧表", "残土処理", "1", "1,087.4", "834.4", "253.0")>
    <InlineData("土積図", "0.0", "1087.4", "No.0")>
    <InlineData("本工事費内訳書", "S0032", "残土処理", "1,147.1", "m3")>
    <InlineData("全体数量計算チェック表", "⑦残 土 量", "f=1", "927.1", "220.0")>
    Public Sub ReportShowsFileValues(ByVal report As String, ByVal ParamArray run() As String)
        OnUiThread(Sub()
                       SeedCalculated()
                       Using doc As C1PrintDocument = Build(report)
                           Dim texts As List(Of String) = doc.GetBodyTexts()
                           Assert.True(HasRun(texts, run), String.Join(" | ", texts))
                           If report = "土積図" Then ' the curve (drawn last) starts on the 0.0 line at No.0 and peaks on the 1087.4 line
                               Dim items As List(Of LaidOutText) = doc.Pages(0).Items, curve() As Drawing.PointF = items.Last(Function(t) t.Points IsNot Nothing).Points
                               Dim labelLine = Function(label As String) items.First(Function(t) If(t.Text, "").Trim() = label).Bounds.Y + 113.4F / 20
                               Assert.Equal(labelLine("0.0"), curve(0).Y, 0.1)
                               Assert.Equal(labelLine("1087.4"), curve.Min(Function(p) p.Y), 0.1)
                               Assert.Contains(items, Function(t) t.Points IsNot Nothing AndAlso t.Points.All(Function(p) Math.Abs(p.Y - labelLine("0.0")) < 0.1) AndAlso t.Points(1).X - t.Points(0).X > 600) ' the zero line spans the page
                           End If
                           If report = "計算及び積算条件" Then ' a specified range counts both its ends: stations 3 to 10 are 8
                               Exec("UPDATE dat_KeisanJyoken SET bytKeisankukan=1, lngStartJyunban=3, lngEndJyunban=10")
                               Using ranged As C1PrintDocument = Build(report)
                                   Assert.True(HasRun(ranged.GetBodyTexts(), {"(4) 全測点数", "( 8 )測点"}), String.Join(" | ", ranged.GetBodyTexts()))
                               End Using
                           End If
                       End Using
                   End Sub)
    End Sub

    ''' <summary>
    ''' River file, stations 001K 010.00 … 001K 100.00, three soils under one work type, 計算の実行: the
    ''' 土量計算書's 合計 stands with its figures on the page of the stations (the names fit their column).
    ''' </summary>
    <Fact>
    Public Sub RiverDoryoTotalStandsWithItsFigures()
        OnUiThread(Sub()
                       NewFile(1)
                       Exec("UPDATE dat_Init SET strRoadSyubetu='一級河川', strRosen='試験川', strKoku='第1工区'")
                       Dim names() As String = {"010.00", "020.00", "050.00", "080.00", "100.00"}, lengths() As String = {"0.00", "10.00", "30.00", "30.00", "20.00"}
                       For i As Integer = 1 To 5
                           Exec(String.Format("INSERT INTO dat_Sokuten (bytSekkeijyotai, lngJyunban, strSokutenmei, strTankyo) VALUES (0, {0}, '001K {1}', '{2}')", i, names(i - 1), lengths(i - 1)))
                       Next
                       MenuStep(21)
                       Exec("INSERT INTO dat_Doshitu (bytSekkeijyotai, bytDkbn, bytDoshituJyun, bytDoshituID, strDoshituName, strDoshituNameS, strHenkaL, strHenkaC) VALUES " &
                            "(0, 1, 1, 2, '砂質土', '砂質土', '1.25', '0.90'), (0, 1, 2, 3, '粘性土', '粘性土', '1.25', '0.90'), (0, 2, 3, 7, '軟岩Ⅰ', '軟岩Ⅰ', '1.30', '1.15')")
                       MenuStep(22)
                       Exec("INSERT INTO dat_Kosyu (bytSekkeijyotai, intKosyuJyun, intKosyuID, strKosyuName, strKosyuShort1, strKosyuShort3, strTanni, strSeido, strS1, strCyoshoBunrui) VALUES (0, 1, 2, '掘削工', '掘削', '土質名', 'm3', '1', '1', '1')")
                       MenuStep(23)
                       For i As Integer = 1 To 5
                           Exec(String.Format("INSERT INTO dat_Danmenseki (bytSekkeijyotai, lngJyunban, intKosyuID, intDoshituID, strDanmenseki) VALUES (0, {0}, 2, 2, '{1}'), (0, {0}, 2, 3, '{2}'), (0, {0}, 2, 7, '3')", i, 20 + i * 5, 2 + i))
                       Next
                       MenuStep(24)
                       Forms.frmMainmenu.btnKeisan_kasen.PerformClick()
                       Forms.frmCalcScope1.Option1_0.Checked = True
                       Using New MessageAnswers(DialogResult.Yes)
                           Forms.frmCalcScope1.Button1.PerformClick()
                       End Using
                       Using doc As C1PrintDocument = EW.ModPrt.PrintDoryo()
                           Dim page As List(Of String) = doc.GetPageTexts().Single(Function(p) p.Contains("合計"))
                           ' (27.5 × 10 + 32.5 × 30 + 37.5 × 30 + 42.5 × 20, the same for 粘性土 and 軟岩Ⅰ)
                           Assert.True(HasRun(page, {"合計", "3225.0", "465.0", "270.0"}), String.Join(" | ", page))
                           Assert.Contains("001K 010.00", page)
                       End Using
                   End Sub)
    End Sub

    ''' <summary>
    ''' 盛土発生量集計表 of a 変更 stage with 23 rows: row 23 and the 合計 stand alone on page 2, and rows
    ''' without a previous design are not marked as changed by the row before them.
    ''' </summary>
    <Fact>
    Public Sub FillReportBreaksPagesAndMarksOnlyChanges()
        OnUiThread(Sub()
                       NewFile(0)
                       SeedSteps1to5()
                       Exec("UPDATE dat_Sokuten SET bytSekkeijyotai=1")
                       Exec("INSERT INTO dat_MoridoRyo (bytSekkeijyotai, lngJyunban, strMorido, strTotal, strMaeMorido, strMaeTotal) VALUES (1, 1, '5.0', '5.0', '5.0', '5.0')")
                       For i As Integer = 2 To 23
                           Exec(String.Format("INSERT INTO dat_MoridoRyo (bytSekkeijyotai, lngJyunban, strTotal, strMaeTotal) VALUES (1, {0}, '1.0', '1.0')", Math.Min(i, 10)))
                       Next
                       EW.sdmCommon.planMode = 1
                       Using doc As C1PrintDocument = EW.ModPrt.PrintMorido()
                           Dim pages As List(Of List(Of String)) = doc.GetPageTexts()
                           Assert.Equal(2, pages.Count)
                           Assert.DoesNotContain("23", pages(0))
                           Assert.True(HasRun(pages(1), {"23", "No.9", "1.0"}), String.Join(" | ", pages(1)))
                           Assert.Contains("合計", pages(1))
                           Dim marked = doc.Pages.SelectMany(Function(p) p.Items).Where(Function(t) t.Text = "1.0" AndAlso (t.Font.Bold OrElse t.Color.ToArgb() <> Drawing.Color.Black.ToArgb()))
                           Assert.Empty(marked)
                       End Using
                   End Sub)
    End Sub

    ''' <summary>frmPrint picks the builder by PrintID: each string against the title its document shows.</summary>
    <Fact>
    Public Sub PreviewBuildsReportOfPrintID()
        OnUiThread(Sub()
                       SeedCalculated()
                       Dim table As New Dictionary(Of String, String) From {
                           {"数量計算総括書", "数量計算総括書"}, {"切土・盛土土工総括表", "切土土工総括表"}, {"敷均し転圧総括表", "敷均し転圧総括表"},
                           {"縦断流用関係一覧表", "縦断流用関係一覧表"}, {"全体数量計算チェック表", "全体数量計算チェック表"}, {"本工事費内訳書", "本工事費内訳書"},
                           {"マスカーブ印刷", "マスカーブ"}, {"登録土質名一覧", "登録土質名一覧"}, {"登録自治体名一覧", "登録自治体名一覧"},
                           {"登録工種名一覧", "登録工種名一覧"}, {"登録路線名一覧", "登録路線名一覧"}}
                       For Each kv In table
                           Forms.frmPrint.PrintID = kv.Key
                           Using doc As C1PrintDocument = Forms.frmPrint.MakeDocument()
                               Assert.True(doc.GetPageTexts()(0).Any(Function(t) If(t, "").Trim() = kv.Value), kv.Key)
                           End Using
                       Next
                   End Sub)
    End Sub

    ''' <summary>
    ''' After K only: View → 数量計算総括書 previews the file's quantities and returns to the menu;
    ''' the views of the after-calculation stay disabled.
    ''' </summary>
    <Fact>
    Public Sub ViewMenuPreviewsQuantitiesAfterK()
        OnUiThread(Sub()
                       SeedCalculated(afterCalc:=False)
                       Dim menu = Forms.frmMainmenu
                       Dim texts As List(Of String) = Nothing
                       Using WhenShown(Of EW.frmPrint)(Sub(f)
                                                           texts = CType(f.C1PrintPreviewControl1.Document, C1PrintDocument).GetBodyTexts()
                                                           f.btnClose.PerformClick()
                                                       End Sub)
                           menu.mnuView.DropDownItems("SuryoKeisan").PerformClick()
                       End Using
                       Assert.True(HasRun(texts, {"掘削", "軟岩Ⅰ", "240.0", "m3"}))
                       Assert.True(menu.Visible)
                       Assert.True(menu.mnuView.DropDownItems("SuryoKeisan").Enabled)
                       For Each item In {"KiridoMorido", "Shikinarashi", "JyudanRyuyo", "ZentaiSuryo", "Honkoji"}
                           Assert.False(menu.mnuView.DropDownItems(item).Enabled, item)
                       Next
                   End Sub)
    End Sub

    ''' <summary>
    ''' After K only, without offsets: the list enables the step-9 reports (and 切土・盛土発生量 with
    ''' its switch on) and disables 偏心距離 and the after-calculation's; かんたん作成 numbers the
    ''' enabled ones in default order, すべて解除 clears them.
    ''' </summary>
    <Fact>
    Public Sub PrintListFollowsStepsAndSwitches()
        OnUiThread(Sub()
                       SeedCalculated(afterCalc:=False)
                       Exec("UPDATE dat_KeisanJyoken SET blnHenshin=0")
                       Dim f = Forms.frmLetsPrintSel
                       f.Show()
                       Dim btn = Function(i As Integer) CType(f.Controls.Find("btn_A_Rpt" & i, True)(0), Button)
                       Dim lbl = Function(i As Integer) f.Controls.Find("lbl_A_" & i, True)(0).Text
                       Assert.Equal({True, True, True, True, True, False, False, False}, Enumerable.Range(1, 8).Select(Function(i) btn(i).Enabled).ToArray())
                       f.btnIkkatsu.PerformClick()
                       Assert.Equal({"1", "2", "3", "4", "5", "", ""}, Enumerable.Range(1, 7).Select(lbl).ToArray())
                       f.btnAllKaijho.PerformClick()
                       Assert.All(Enumerable.Range(1, 15).Select(lbl), Sub(t) Assert.Equal("", t))
                   End Sub)
    End Sub

    ''' <summary>実行 prints the selected reports in the chosen order to the chosen printer: one PDF each; the printer is kept as option 3.</summary>
    <Fact>
    Public Sub ExecutePrintsSelectedReportsToPdf()
        OnUiThread(Sub()
                       SeedCalculated()
                       Dim f = Forms.frmLetsPrintSel
                       f.Show()
                       Dim btn = Function(i As Integer) CType(f.Controls.Find("btn_A_Rpt" & i, True)(0), Button)
                       btn(8).PerformClick()
                       btn(3).PerformClick()
                       Assert.Equal({"2", "1"}, {f.Controls.Find("lbl_A_3", True)(0).Text, f.Controls.Find("lbl_A_8", True)(0).Text})
                       Dim since As DateTime = DateTime.Now.AddSeconds(-1)
                       Using AnswerPrintDialogs()
                           f.btnJikko.PerformClick()
                       End Using
                       Assert.Equal(2, NewPdfs(since, 2).Count)
                       Assert.Equal(EW.sdmCommon2.EWPrinterDevice, Scalar("SELECT memString FROM TOption WHERE lID=3", "System.ewj"))
                   End Sub)
    End Sub

    ''' <summary>プリンタ設定 → 変更: the printer chosen in the dialog is shown and saved as option 3.</summary>
    <Fact>
    Public Sub PrinterSetupSavesChosenPrinter()
        OnUiThread(Sub()
                       SeedCalculated(afterCalc:=False)
                       Exec("UPDATE TOption SET memString='' WHERE lID=3", "System.ewj")
                       Dim shown As String = Nothing
                       Using pd = AnswerPrintDialogs(), ps = WhenShown(Of EW.frmPrinterSetup)(Sub(p)
                                                                                        p.btnHenko.PerformClick()
                                                                                        shown = p.lblPrinterInfo1.Text
                                                                                    End Sub)
                           EW.sdmCommon2.PrinterSetting()
                       End Using
                       Assert.Equal("PDF", shown)
                       Assert.Equal("PDF", Scalar("SELECT memString FROM TOption WHERE lID=3", "System.ewj"))
                   End Sub)
    End Sub

    ''' <summary>マスカーブ印刷設定: the chosen range is saved to dat_MPrn and プレビュー shows the curve of that range.</summary>
    <Fact>
    Public Sub MassCurveSettingsSaveRangeAndPreview()
        OnUiThread(Sub()
                       SeedCalculated()
                       Dim f = Forms.frmMascurbPrn
                       f.Show()
                       f.CSComboBox1_0.SelectedIndex = 2
                       f.CSComboBox1_1.SelectedIndex = 7
                       Dim texts As List(Of String) = Nothing
                       Using WhenShown(Of EW.frmPrint)(Sub(p)
                                                           texts = CType(p.C1PrintPreviewControl1.Document, C1PrintDocument).GetBodyTexts()
                                                           p.btnClose.PerformClick()
                                                       End Sub)
                           f.btnPreview.PerformClick()
                       End Using
                       Assert.Equal("3|8", String.Join("|", Query("SELECT lngStartJyunban, lngEndJyunban FROM dat_MPrn").Rows(0).ItemArray))
                       Assert.Contains("No.2", texts)
                       Assert.Contains("No.7", texts)
                       Assert.DoesNotContain("No.8", texts)
                       ' at half the reference scale (3 pages), page 2 of the range holds its middle, and the scale and page are kept when the form opens again
                       f.txtYoko.Text = CStr(Val(f.txt_L_sansho.Text) \ 2)
                       f.txtPage.Text = "2"
                       Using WhenShown(Of EW.frmPrint)(Sub(p)
                                                           texts = CType(p.C1PrintPreviewControl1.Document, C1PrintDocument).GetBodyTexts()
                                                           p.btnClose.PerformClick()
                                                       End Sub)
                           f.btnPreview.PerformClick()
                       End Using
                       Assert.Equal("No.4|No.5|No.6", String.Join("|", texts.Where(Function(t) t.StartsWith("No."))))
                       Dim yoko As String = f.txtYoko.Text
                       f.Close()
                       Forms.frmMascurbPrn.Show()
                       GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Forms.frmMascurbPrn, {EventArgs.Empty}) ' no window manager here to activate it
                       Assert.Equal(yoko & "|2", Forms.frmMascurbPrn.txtYoko.Text & "|" & Forms.frmMascurbPrn.txtPage.Text)
                   End Sub)
    End Sub

End Class
