''' <summary>
''' A small, consistent road file (planMode 0) as steps 1–5 leave it, for tests of the later jobs:
''' 10 stations No.0–No.9 (20 m apart), soils 2 砂質土 and 7 軟岩Ⅰ (both reused), cut work types 2
''' (調書分類 1, per soil) and 3 (調書分類 2, per soil), fill work type 20 (調書分類 5 盛土, per soil), their
''' areas, 土積計算 on, and the step states the forms' 終了 write. Call SeedSteps1to5 after NewFile(0).
''' </summary>
Friend Module RoadFileSeed

    ''' <summary>Areas (m²) at No.0 … No.9 per (work type, soil); 0 = cell left empty.</summary>
    Friend ReadOnly Areas As New Dictionary(Of String, Double()) From {
        {"2,2", {10, 12, 14, 8, 6, 0, 0, 0, 0, 0}},
        {"2,7", {0, 0, 4, 6, 2, 0, 0, 0, 0, 0}},
        {"3,2", {2, 2, 0, 0, 0, 0, 0, 0, 0, 0}},
        {"20,2", {0, 0, 0, 0, 5, 10, 15, 12, 8, 4}}}

    ''' <summary>Stations No.0 … No.(count - 1), 20 m apart, as 初期設定 writes them.</summary>
    Private Sub SeedStations(ByVal count As Integer)
        For i As Integer = 1 To count
            Exec(String.Format("INSERT INTO dat_Sokuten (bytSekkeijyotai, lngJyunban, strSokutenmei, strTankyo, intHankei, strKosyumei) VALUES (0, {0}, 'No.{1}', '{2}', 0, '')",
                               i, i - 1, If(i = 1, "0.00", "20.00")))
        Next
    End Sub

    Friend Sub SeedSteps1to5()
        ' 1 初期設定
        Exec("UPDATE dat_Init SET intDataMode=0, bytRoadSyubetu=1, strRoadSyubetu='一般国道', intRosenNo=101, strRosen='国道101号', " &
             "strGenba='試験地区', strKoku='第1工区', lngSokutenBeg=0, lngSokutenEnd=9, sngHyojyunTankyo=20, intSekkeiSyubetu=0, " &
             "txtGengoKohji='令和', intNendoKohji=6, txtGengo0='令和', txtDate0='6年4月1日'")
        SeedStations(10)
        MenuStep(1)
        ' 2 土質名選択 (from mst_Doshitu), 3 計算条件: both soils reused, 土積計算 on
        Exec("INSERT INTO dat_Doshitu VALUES (0, 1, 1, 2, '砂質土', '砂質土', '1.25', '0.90', -1, 1, 2, 0), " &
             "(0, 2, 2, 7, '軟岩Ⅰ', '軟岩Ⅰ', '1.30', '1.15', -1, 2, 7, 0)")
        MenuStep(2)
        Exec("UPDATE dat_RyuyoJyun SET bytRyuyoJyun = CASE bytDoshituID WHEN 2 THEN 1 WHEN 7 THEN 2 ELSE 0 END")
        Exec("INSERT INTO dat_KeisanJyoken (bytSekkeijyotai, bytYuusen, blnDosekiKeisan, blnShikigaiMorido, blnKiridoMorido, blnHenshin, intBDmax, intBDave, " &
             "strZandoBasyo1, strZandoKyori1, strZandoMemo1, strZandoBasyo2, strZandoKyori2, strZandoMemo2, blnFusokudo, strFusokudoKyori, strFusokudoMemo) " &
             "VALUES (0, 0, -1, 0, 0, 0, 100, 20, '残土場A', '5.0', '', '', '', '', 0, '', '')")
        MenuStep(3)
        ' 4 工種名選択: strS1/strS2 = 1, a column per soil
        Exec("INSERT INTO dat_Kosyu (bytSekkeijyotai, intKosyuJyun, intKosyuID, strSCode, strKosyuName, strKosyuShort1, strKosyuShort2, strKosyuShort3, strTanni, strSeido, strS1, strS2, intSeqNo, blnHenshinFlg, strSekisanBunrui, strCyoshoBunrui) VALUES " &
             "(0, 1, 2, 'S0002', '掘削工', '掘削', '', '土質名', 'm3', '1', '1', '1', 102, 0, '', '1'), " &
             "(0, 2, 3, 'S0003', '床掘工', '床掘', '', '土質名', 'm3', '1', '1', '1', 103, 0, '', '2'), " &
             "(0, 3, 20, 'S0020', '盛土工', '盛土', '', '盛土', 'm3', '1', '1', '1', 301, 0, '', '5')")
        MenuStep(4)
        ' 5 表形式断面積入力 (only filled cells are stored; it completes steps 5 and 6)
        For Each kv In Areas
            Dim ids() As String = kv.Key.Split(","c)
            For i As Integer = 0 To 9
                If kv.Value(i) <> 0 Then Exec(String.Format("INSERT INTO dat_Danmenseki VALUES (0, {0}, {1}, {2}, '{3:0.00}', '')", i + 1, ids(0), ids(1), kv.Value(i)))
            Next
        Next
        MenuStep(5, 6)
    End Sub

    ''' <summary>
    ''' Steps 1–8 of a road file with 発生量入力: 9 stations No.0–No.8 (20 m apart), soils 2 砂質土 and 3 粘性土
    ''' (C 0.90), work types 30, 31 and 2 with the master's codes as step 4 copies them, and step 8's volumes as
    ''' frmKiridoMorido stores them: cut under 30 per soil at No.1–No.4, fill (路体) under 31 with soil 0 at No.5–No.8.
    ''' </summary>
    Friend Sub SeedCutAndFillVolumes()
        Exec("UPDATE dat_Init SET intDataMode=0, bytRoadSyubetu=1, strRoadSyubetu='一般国道', intRosenNo=101, strRosen='国道101号', " &
             "strGenba='試験地区', strKoku='第1工区', lngSokutenBeg=0, lngSokutenEnd=8, sngHyojyunTankyo=20, intSekkeiSyubetu=0")
        SeedStations(9)
        MenuStep(1)
        Exec("INSERT INTO dat_Doshitu VALUES (0, 1, 1, 2, '砂質土', '砂質土', '1.25', '0.90', -1, 1, 2, 0), (0, 1, 2, 3, '粘性土', '粘性土', '1.30', '0.90', -1, 2, 4, 0)")
        MenuStep(2)
        Exec("INSERT INTO dat_KeisanJyoken (bytSekkeijyotai, bytYuusen, blnDosekiKeisan, blnShikigaiMorido, blnKiridoMorido, blnHenshin, intBDmax, intBDave, " &
             "strZandoBasyo1, strZandoKyori1, strZandoMemo1, strZandoBasyo2, strZandoKyori2, strZandoMemo2, blnFusokudo, strFusokudoKyori, strFusokudoMemo) " &
             "VALUES (0, 0, -1, 0, -1, 0, 100, 20, '残土場A', '5.0', '', '', '', '', -1, '10.0', '')")
        MenuStep(3)
        Exec("ATTACH DATABASE '" & Path.Combine(GPath, "SysConf320.ewj") & "' AS m; " &
             "INSERT INTO dat_Kosyu (bytSekkeijyotai, intKosyuJyun, intKosyuID, strSCode, strKosyuName, strKosyuShort1, strKosyuShort2, strKosyuShort3, strTanni, strSeido, strS1, strS2, intSeqNo, blnHenshinFlg, strSekisanBunrui, strCyoshoBunrui) " &
             "SELECT 0, intSeqNo, intKosyuID, strSCode, strKosyuName, strKosyuShort1, strKosyuShort2, strKosyuShort3, strTanni, strSeido, strS2, strS3, intSeqNo, blnHenshinFlg, strSekisanBunrui, strCyoshoBunrui FROM m.mst_Kosyu WHERE intKosyuID IN (30, 31, 2)")
        MenuStep(4)
        MenuStep(5, 6)
        Dim sand() As Integer = {100, 120, 140, 80}, clay() As Integer = {50, 60, 40, 20}, fill() As Integer = {150, 250, 200, 100}
        For i As Integer = 0 To 3
            Exec(String.Format("INSERT INTO dat_Danmenseki VALUES (0, {0}, 30, 2, '{1}.0', ''), (0, {0}, 30, 3, '{2}.0', ''), (0, {3}, 31, 0, '{4}.0', '')", i + 2, sand(i), clay(i), i + 6, fill(i)))
        Next
        MenuStep(8)
    End Sub

    ''' <summary>Runs K 前計算 over the whole route as the user does: menu button K, 全区間, 計算開始, Yes.</summary>
    Friend Sub Calculate()
        Forms.frmMainmenu.btnMaeKeisan.PerformClick()
        Dim f As EW.frmCalcScope1 = Forms.frmCalcScope1
        f.Option1_0.Checked = True
        Using New MessageAnswers(DialogResult.Yes)
            f.Button1.PerformClick()
        End Using
    End Sub

    ''' <summary>A job's 終了 (setProcState … 1), then the main menu shown again, which moves the states on.</summary>
    Friend Sub MenuStep(ByVal ParamArray ids() As Short)
        For Each id As Short In ids
            EW.sdmCommon.setProcState(EW.sdmCommon.planMode, id, 1)
        Next
        EW.sdmCommon2.EWMainMenuReload = True
        Forms.frmMainmenu.Close()
        Forms.frmMainmenu.Show()
    End Sub

End Module
