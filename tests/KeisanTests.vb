''' <summary>K 前計算の実行 (road) and 5 計算の実行 (river): frmCalcScope1 → ClsKeisan.Main_Maekeisan.</summary>
Public Class KeisanTests

    ''' <summary>Volume, statement or Henshin value of one row, read as a double (SQLite's SINGLE columns come back rounded otherwise).</summary>
    Private Shared Function Num(ByVal sql As String) As Double
        ' Num wraps the selected column in CAST(... AS REAL) by plain text replacement, so "SELECT
        ' sglDoryo FROM t WHERE ..." becomes "SELECT CAST(sglDoryo AS REAL) FROM t WHERE ...". The
        ' query must contain exactly one "SELECT " and one " FROM" for the parentheses to match.
        Return CDbl(Scalar(sql.Replace("SELECT ", "SELECT CAST(").Replace(" FROM", " AS REAL) FROM")))
    End Function

    Private Shared Function Cyosyo(ByVal bunrui As String, ByVal jyunban As Integer, ByVal doshitu As Integer) As Double
        ' The three keys are formatted straight into the SQL, with only the class code quoted as
        ' text. Callers pass soil 0 for class rows that carry no soil, such as 38, 37, 24 and 20.
        Return Num(String.Format("SELECT sglDoryo FROM dat_DosekiCyosyo WHERE strCyoshoBunrui='{0}' AND lngJyunban={1} AND bytDoshituID={2}", bunrui, jyunban, doshitu))
    End Function

    ''' <summary>Opens K from the main menu, picks the range (Nothing = 全区間) and presses 計算開始.</summary>
    Private Shared Function RunK(ByVal startIndex As Integer?, ByVal endIndex As Integer, ParamArray answers() As DialogResult) As MessageAnswers
        ' The menu button opens frmCalcScope1, which is then reached through Forms.frmCalcScope1
        ' so its controls can be set before the start button is pressed.
        Forms.frmMainmenu.btnMaeKeisan.PerformClick()
        Dim f As EW.frmCalcScope1 = Forms.frmCalcScope1
        ' A Nothing start selects the whole route (Option1_0) and endIndex is ignored. Otherwise
        ' the section option is checked and both combo boxes get list positions, not order
        ' numbers.
        If startIndex.HasValue Then
            f.Option1_1.Checked = True
            f.CSComboBox1_0.SelectedIndex = startIndex.Value
            f.CSComboBox1_1.SelectedIndex = endIndex
        Else
            f.Option1_0.Checked = True
        End If
        ' The answers are registered before the click, so the boxes raised during the calculation
        ' take the replies in queue order. After Dispose the recorded Texts stay readable, and
        ' callers assert on them.
        Dim a As New MessageAnswers(answers)
        f.Button1.PerformClick()
        a.Dispose()
        Return a
    End Function

    <Fact>
    Public Sub WholeRouteGivesAverageEndAreaVolumesAndOpensPrinting()
        OnUiThread(Sub()
                       ' NewFile(0) starts a road file; the river test further down uses
                       ' NewFile(1).
                       NewFile(0)
                       SeedSteps1to5()
                       Calculate()
                       ' (A1 + A2) / 2 × 20 m: cut 10 → 12 m² at No.0 → No.1, fill 5 → 10 m² at No.4 → No.5
                       Assert.Equal(220.0, Num("SELECT sngRisseki FROM dat_Risseki WHERE lngJyunban=2 AND intKosyuID=2 AND bytDoshituID=2"), 2)
                       ' The fill rows are stored under work type 20, while the cut rows checked
                       ' above are under work type 2.
                       Assert.Equal(150.0, Num("SELECT sngRisseki FROM dat_Risseki WHERE lngJyunban=6 AND intKosyuID=20 AND bytDoshituID=2"), 2)
                       ' the mass curve: running statement total (class 38), one row per station plus the push points
                       Assert.Equal(Cyosyo("38", 10, 0), Num("SELECT sngRuikaDoryo FROM dat_JyudanRyuyo WHERE lngJyunban=10"), 2)
                       Assert.Equal(180.0, Num("SELECT sngRuikakyori FROM dat_JyudanRyuyo WHERE lngJyunban=10"), 2)
                       ' After a whole-route run, the print range stored for design state 0 ends
                       ' at the last station name.
                       Assert.Equal("No.9", Scalar("SELECT strEndSokutenmei FROM dat_MPrn WHERE bytSekkeijyotai=0"))
                       ' step 9 done: printing and the quantity summary view only
                       Assert.Equal(3L, Scalar("SELECT intProcess FROM dat_MenuState WHERE intMenuID=9"))
                       Dim m As EW.frmMainmenu = Forms.frmMainmenu
                       Assert.True(m.mnuPrint.DropDownItems("ChohyoPrint").Enabled)
                       Assert.True(m.mnuView.DropDownItems("SuryoKeisan").Enabled)
                       ' 本工事 stays disabled after K and is enabled only by the after-calculation
                       ' of step 10.
                       Assert.False(m.mnuView.DropDownItems("Honkoji").Enabled)
                       Assert.True(m.btnJyudanRyuyo.Enabled)
                   End Sub)
    End Sub

    <Fact>
    Public Sub CutIsConvertedBySoilAndFillDrawsOnIt()
        OnUiThread(Sub()
                       NewFile(0)
                       SeedSteps1to5()
                       Calculate()
                       ' No.4 → No.5: cut 砂質土 (6 + 0) / 2 × 20 = 60 × C 0.90, fill 150 from the same soil
                       Assert.Equal(60.0, Cyosyo("1", 6, 2), 2)
                       Assert.Equal(54.0, Cyosyo("4", 6, 2), 2)
                       Assert.Equal(150.0, Cyosyo("5", 6, 2), 2)
                       Assert.Equal(-96.0, Cyosyo("6", 6, 2), 2)
                       Assert.Equal(96.0, Cyosyo("20", 6, 0), 2)
                       ' 軟岩Ⅰ 20 × C 1.15 = 23 is reused for the shortage, which leaves −73 on the curve
                       Assert.Equal(23.0, Cyosyo("4", 6, 7), 2)
                       Assert.Equal(23.0, Cyosyo("28", 6, 7), 2)
                       Assert.Equal(-73.0, Cyosyo("37", 6, 0), 2)
                       ' The curve value at order 6 is the class 38 total at order 5 plus the −73
                       ' left at order 6, so the curve is a running sum of these per-row balances.
                       Assert.Equal(Cyosyo("38", 5, 0) - 73, Num("SELECT sngRuikaDoryo FROM dat_JyudanRyuyo WHERE lngJyunban=6"), 2)
                   End Sub)
    End Sub

    <Fact>
    Public Sub FillFromStep8FallsThroughZeroOnTheMassCurve()
        OnUiThread(Sub()
                       NewFile(0)
                       SeedCutAndFillVolumes()
                       Calculate()
                       ' cut × C 0.90 rises to 549 at No.4, the 700 m³ of fill (31, soil 0) bring it down to −151
                       Dim curve = Query("SELECT CAST(sglDoryo AS REAL) FROM dat_DosekiCyosyo WHERE strCyoshoBunrui='38' ORDER BY lngJyunban").Rows.Cast(Of DataRow)().Select(Function(r) Math.Round(CDbl(r(0)), 1))
                       ' The curve rises by 135, 162, 162 and 90 to reach 549. It then falls by
                       ' 150, 250, 200 and 100, which is the 700 m³ of fill, ending at −151.
                       Assert.Equal({135.0, 297.0, 459.0, 549.0, 399.0, 149.0, -51.0, -151.0}, curve)
                       ' Class 24 at order 7 equals the 250 drop from 399 to 149 on the curve.
                       Assert.Equal(250.0, Cyosyo("24", 7, 0), 2)
                   End Sub)
    End Sub

    <Fact>
    Public Sub SectionIsCalculatedAloneAndShownAgain()
        OnUiThread(Sub()
                       NewFile(0)
                       SeedSteps1to5()
                       Calculate()
                       ' No.2 … No.5 (list positions 2 and 5): 3 × 20 m
                       RunK(2, 5, DialogResult.Yes)
                       ' List positions 2 and 5 are stored as order numbers 3 and 6, and 1 in
                       ' bytKeisankukan marks a section run.
                       Assert.Equal({1L, 3L, 6L}, Query("SELECT bytKeisankukan, lngStartJyunban, lngEndJyunban FROM dat_KeisanJyoken").Rows(0).ItemArray.Select(Function(o) CLng(o)))
                       ' the rows of the section only, its first station without a preceding one
                       Assert.Equal(3L, Scalar("SELECT MIN(lngJyunban) FROM dat_Risseki"))
                       Assert.Equal(6L, Scalar("SELECT MAX(lngJyunban) FROM dat_Risseki"))
                       ' The first station of the section gets 0 because no preceding station is
                       ' paired with it. The next row gives the same 220 as the whole-route run.
                       Assert.Equal(0.0, Num("SELECT sngRisseki FROM dat_Risseki WHERE lngJyunban=3 AND intKosyuID=2 AND bytDoshituID=2"), 2)
                       Assert.Equal(220.0, Num("SELECT sngRisseki FROM dat_Risseki WHERE lngJyunban=4 AND intKosyuID=2 AND bytDoshituID=2"), 2)
                       ' The cumulative distance restarts at 0 at the section start. The stations
                       ' just outside the section (orders 2 and 7) get no curve rows.
                       Assert.Equal(0.0, Num("SELECT sngRuikakyori FROM dat_JyudanRyuyo WHERE lngJyunban=3"), 2)
                       Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM dat_JyudanRyuyo WHERE lngJyunban IN (2, 7)"))
                       ' reopened, the form shows the stored section
                       Forms.frmMainmenu.btnMaeKeisan.PerformClick()
                       Dim f As EW.frmCalcScope1 = Forms.frmCalcScope1
                       Assert.True(f.Option1_1.Checked)
                       Assert.Equal("No.2", f.CSComboBox1_0.Text)
                       Assert.Equal("No.5", f.CSComboBox1_1.Text)
                       ' The shown length is the 3 × 20 m of the stored section.
                       Assert.Equal("60.00", f.lbl_Entyo_1.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ReversedSectionIsRefused()
        OnUiThread(Sub()
                       NewFile(0)
                       SeedSteps1to5()
                       ' With start after end, only the error box appears, and it is answered with
                       ' OK.
                       Dim a As MessageAnswers = RunK(5, 2, DialogResult.OK)
                       Assert.Equal({"計算区間の指定 が正しくありません。"}, a.Texts)
                       ' Nothing is calculated, and bytKeisankukan keeps 0 instead of becoming a
                       ' section.
                       Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM dat_Risseki"))
                       Assert.Equal(0L, Scalar("SELECT bytKeisankukan FROM dat_KeisanJyoken"))
                       Assert.True(Forms.frmCalcScope1.Visible)
                   End Sub)
    End Sub

    <Fact>
    Public Sub OffsetsLengthenTheDistanceOnCurves()
        OnUiThread(Sub()
                       NewFile(0)
                       SeedSteps1to5()
                       ' -1 is True in VB and switches on the offset correction.
                       Exec("UPDATE dat_KeisanJyoken SET blnHenshin=-1")
                       Exec("UPDATE dat_Sokuten SET intHankei=100")
                       ' Offsets of 1 and 3 at orders 1 and 2 for work type 2 and soil 2 give the
                       ' average of 2 that is used in the formula below.
                       Exec("INSERT INTO dat_Henshin (bytSekkeijyotai, lngJyunban, intKosyuID, intDoshituID, strHenshin) VALUES (0, 1, 2, 2, '1'), (0, 2, 2, 2, '3')")
                       Calculate()
                       ' ((1 + 3) / 2 + R 100) / 100 × 20 = 20.4 m, × (10 + 12) / 2
                       Assert.Equal(20.4, Num("SELECT sngHTankyo FROM dat_Henshin WHERE lngJyunban=2"), 2)
                       ' 20.4 m × (10 + 12) / 2 = 224.4.
                       Assert.Equal(224.4, Num("SELECT sngRisseki FROM dat_Risseki WHERE lngJyunban=2 AND intKosyuID=2 AND bytDoshituID=2"), 2)
                       ' pairs without offsets keep the station distance
                       Assert.Equal(40.0, Num("SELECT sngRisseki FROM dat_Risseki WHERE lngJyunban=3 AND intKosyuID=2 AND bytDoshituID=7"), 2)
                   End Sub)
    End Sub

    <Fact>
    Public Sub OffsetWithoutRadiusStopsTheCalculation()
        OnUiThread(Sub()
                       NewFile(0)
                       SeedSteps1to5()
                       Exec("UPDATE dat_KeisanJyoken SET blnHenshin=-1")
                       ' An offset is entered here but no curve radius, which the calculation
                       ' refuses.
                       Exec("INSERT INTO dat_Henshin (bytSekkeijyotai, lngJyunban, intKosyuID, intDoshituID, strHenshin) VALUES (0, 2, 2, 2, '1.5')")
                       ' Yes answers the start confirmation and OK the radius error, so Texts(1)
                       ' is the error text. It names the station of order 2, No.1.
                       Dim a As MessageAnswers = RunK(Nothing, 0, DialogResult.Yes, DialogResult.OK)
                       Assert.Contains("曲線半径が入力されていません", a.Texts(1))
                       Assert.StartsWith("測点名：[No.1]", a.Texts(1))
                       Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM dat_Risseki"))
                       ' Step 9 stays at 2, so the menu state is not advanced by a failed run.
                       Assert.Equal(2L, Scalar("SELECT intProcess FROM dat_MenuState WHERE intMenuID=9"))
                       ' the form stays for another try, the progress window is gone
                       Assert.True(Forms.frmCalcScope1.Visible)
                       ' frmKeisan is the progress window; after the error it must be closed or
                       ' hidden.
                       Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(f) TypeOf f Is EW.frmKeisan AndAlso f.Visible)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ErrorInTheCalculationKeepsTheForm()
        OnUiThread(Sub()
                       NewFile(0)
                       SeedSteps1to5()
                       ' a database failure: the volume table is gone
                       Exec("DROP TABLE dat_Risseki")
                       ' The failure surfaces as the second box, again after the Yes to the
                       ' confirmation.
                       Dim a As MessageAnswers = RunK(Nothing, 0, DialogResult.Yes, DialogResult.OK)
                       Assert.StartsWith("予期せぬエラーです。", a.Texts(1))
                       Assert.True(Forms.frmCalcScope1.Visible)
                   End Sub)
    End Sub

    ''' <summary>
    ''' The case runs with offsets off (0) and on (-1), and the same volumes are expected in both.
    ''' </summary>
    <Theory>
    <InlineData(0)>
    <InlineData(-1)>
    Public Sub EmptyAreaAndDistanceCountAsZero(ByVal henshin As Integer)
        OnUiThread(Sub()
                       NewFile(0)
                       SeedSteps1to5()
                       Exec("UPDATE dat_Danmenseki SET strDanmenseki=NULL WHERE lngJyunban=2 AND intKosyuID=2 AND intDoshituID=2")
                       Exec("UPDATE dat_Sokuten SET strTankyo=NULL WHERE lngJyunban=4")
                       ' The radius is set at orders 3 and 4 so that, with offsets on, the offset
                       ' at order 4 does not stop the run with the radius error.
                       Exec("UPDATE dat_Sokuten SET intHankei=100 WHERE lngJyunban IN (3, 4)")
                       Exec("UPDATE dat_KeisanJyoken SET blnHenshin=" & henshin)
                       ' The offset sits at order 4, whose distance is NULL. With offsets on, the
                       ' lengthened distance there must still come out as 0, keeping the 0
                       ' asserted below.
                       Exec("INSERT INTO dat_Henshin (bytSekkeijyotai, lngJyunban, intKosyuID, intDoshituID, strHenshin) VALUES (0, 4, 2, 2, '1')")
                       Calculate()
                       ' No.1's area counts as 0 on both sides, No.3's distance as 0
                       Assert.Equal(100.0, Num("SELECT sngRisseki FROM dat_Risseki WHERE lngJyunban=2 AND intKosyuID=2 AND bytDoshituID=2"), 2)
                       Assert.Equal(140.0, Num("SELECT sngRisseki FROM dat_Risseki WHERE lngJyunban=3 AND intKosyuID=2 AND bytDoshituID=2"), 2)
                       Assert.Equal(0.0, Num("SELECT sngRisseki FROM dat_Risseki WHERE lngJyunban=4 AND intKosyuID=2 AND bytDoshituID=2"), 2)
                   End Sub)
    End Sub

    <Fact>
    Public Sub RiverCalculationGivesVolumesAndOpensPrinting()
        OnUiThread(Sub()
                       NewFile(1)
                       ' Stations 0k, 50k and 100k are created; the first has a distance of 0.00
                       ' and the others 50.00.
                       For i As Integer = 1 To 3
                           Exec(String.Format("INSERT INTO dat_Sokuten (bytSekkeijyotai, lngJyunban, strSokutenmei, strTankyo) VALUES (0, {0}, '{1}k', '{2}')", i, (i - 1) * 50, If(i = 1, "0.00", "50.00")))
                       Next
                       ' Each river seed is followed by MenuStep with the next step number, 21 to
                       ' 24, before the calculation of step 25.
                       MenuStep(21)
                       Exec("INSERT INTO dat_Doshitu (bytSekkeijyotai, bytDkbn, bytDoshituJyun, bytDoshituID, strDoshituName, strDoshituNameS, strHenkaL, strHenkaC) VALUES (0, 1, 1, 2, '砂質土', '砂質土', '1.25', '0.90')")
                       MenuStep(22)
                       Exec("INSERT INTO dat_Kosyu (bytSekkeijyotai, intKosyuJyun, intKosyuID, strKosyuName, strTanni, strSeido, strS1, strCyoshoBunrui) VALUES (0, 1, 2, '掘削工', 'm3', '1', '1', '1')")
                       MenuStep(23)
                       Exec("INSERT INTO dat_Danmenseki (bytSekkeijyotai, lngJyunban, intKosyuID, intDoshituID, strDanmenseki) VALUES (0, 1, 2, 2, '4.00'), (0, 2, 2, 2, '6.00')")
                       MenuStep(24)
                       ' The river button opens the same frmCalcScope1, titled 計算の実行 here.
                       Forms.frmMainmenu.btnKeisan_kasen.PerformClick()
                       Assert.Equal("計算の実行", Forms.frmCalcScope1.Text)
                       Forms.frmCalcScope1.Option1_0.Checked = True
                       Using New MessageAnswers(DialogResult.Yes)
                           Forms.frmCalcScope1.Button1.PerformClick()
                       End Using
                       ' (4 + 6) / 2 × 50
                       Assert.Equal(250.0, Num("SELECT sngRisseki FROM dat_Risseki WHERE lngJyunban=2"), 2)
                       Assert.Equal(3L, Scalar("SELECT intProcess FROM dat_MenuState WHERE intMenuID=25"))
                       ' A river run writes volumes but no statement rows, so no mass-curve data
                       ' follows.
                       Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM dat_DosekiCyosyo"))
                       Assert.True(Forms.frmMainmenu.mnuPrintKASEN.DropDownItems("ChohyoPrint_Kasen").Enabled)
                       Assert.True(Forms.frmMainmenu.mnuViewKASEN.DropDownItems("SuryoKeisanKasen").Enabled)
                   End Sub)
    End Sub

End Class
