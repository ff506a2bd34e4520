Imports C1.Win.C1TrueDBGrid

''' <summary>5 表形式 断面積入力 (frmSection): save, entry sheets, station-name and input rules.</summary>
Public Class SectionTests

    ''' <summary>Steps 1-4 done for stage 0: stations No.0-No.2, soil 2, work type 2 (one column for soil 2).</summary>
    Friend Shared Sub SeedSteps1To4(Optional ByVal henshin As Boolean = False)
        ' sngHyojyunTankyo=20 is the standard distance that WrongValuesAreRefused exceeds;
        ' intSokuKeisiki=0 goes with No. station names, while the km test sets 1 with 001K names.
        Exec("UPDATE dat_Init SET sngHyojyunTankyo=20, intSokuKeisiki=0")
        ' Three stations at lngJyunban 1–3, with distances 0, 20 and 20, so No.1 lies 20 m and
        ' No.2 40 m from No.0.
        Exec("INSERT INTO dat_Sokuten VALUES (0,1,'No.0','0',0,''),(0,2,'No.1','20',0,''),(0,3,'No.2','20',0,'')")
        Exec("INSERT INTO dat_Doshitu VALUES (0,1,1,2,'砂質土','砂質土','1.25','0.90',0,0,0,0)")
        Exec("INSERT INTO dat_Kosyu VALUES (0,1,2,'S0002','工種2','工種','2','土質名','m3','1','1','0','0','0','0','0','0',102,0,'','')")
        ' In the database, -1 is True; WrongValuesAreRefused passes True and then meets the
        ' curve-radius check on column 3.
        Exec("INSERT INTO dat_KeisanJyoken (bytSekkeijyotai, blnHenshin) VALUES (0," & If(henshin, "-1", "0") & ")")
        ' The menu states are replaced rather than updated, so no row that NewFile left can
        ' survive.
        Exec("DELETE FROM dat_MenuState")
        ' The last column is intProcess: 3 for steps 1–4 and 2 for steps 5–10, so a save must
        ' raise steps 5 and 6 to 3.
        Exec("INSERT INTO dat_MenuState VALUES (0,1,1,3),(0,2,1,3),(0,3,1,3),(0,4,1,3),(0,5,1,2),(0,6,1,2),(0,7,0,2),(0,8,0,2),(0,9,0,2),(0,10,0,2)")
    End Sub

    ''' <summary>Opens frmSection from the main menu's button 5 and stops the licence timer it starts.</summary>
    Friend Shared Function OpenSection() As EW.frmSection
        ' PerformClick raises no Click on a disabled button, so the button is enabled first.
        Forms.frmMainmenu.btnHyoDanmen.Enabled = True
        Forms.frmMainmenu.btnHyoDanmen.PerformClick()
        Forms.frmMother.Timer1.Enabled = False
        ' Pumps pending messages so frmSection finishes opening before the caller reads its grid.
        Application.DoEvents()
        Return Forms.frmSection
    End Function

    <Fact>
    Public Sub AreasTypedInTableAreSavedAndPrinted()
        OnUiThread(Sub()
                       NewFile(0)
                       SeedSteps1To4()
                       ' An offset and a fill row of station No.1 (2), which the inserted station moves to 3.
                       Exec("INSERT INTO dat_Henshin VALUES (0,2,2,2,'20.0',0,'')")
                       Exec("INSERT INTO dat_MoridoRyo (bytSekkeijyotai, lngJyunban, strMorido, strTotal) VALUES (0,2,'5.0','5.0')")
                       Dim f = OpenSection()
                       ' In TDBGrid0, column 1 holds the station name, column 2 the distance and
                       ' column 4 the area for work type 2 and soil 2.
                       Assert.Equal("No.1", f.TDBGrid0.Item(1, 1).ToString())
                       f.chkフィールド移動.Checked = True
                       ' On save, 12.34 is stored as "12.3" and 7 as "7.0", one decimal place.
                       TypeCell(f.TDBGrid0, 1, 4, "12.34")
                       TypeCell(f.TDBGrid0, 2, 4, "7")
                       f.chkフィールド移動.Checked = False
                       ' With row 1 selected, the new station goes in at row 1, moving No.1 and
                       ' No.2 (and their areas) down one row.
                       f.TDBGrid0.Row = 1
                       f.btn測点挿入.PerformClick()
                       ' "+10" on the new row names it No.0 plus 10 m, which splits No.1's 20 m
                       ' into 10 and 10.
                       TypeCell(f.TDBGrid0, 1, 1, "+10")
                       Assert.Equal("0.00|10.00|10.00|20.00", String.Join("|", Enumerable.Range(0, 4).Select(Function(r) f.TDBGrid0.Item(r, 2))))
                       ' Yes answers the question asked on 終了.
                       Using a As New MessageAnswers(DialogResult.Yes)
                           f.btn終了.PerformClick()
                       End Using
                       Dim dm = Query("SELECT lngJyunban, intKosyuID, intDoshituID, strDanmenseki FROM dat_Danmenseki WHERE bytSekkeijyotai=0 ORDER BY lngJyunban")
                       ' The areas typed at grid rows 1 and 2 now belong to lngJyunban 3 and 4,
                       ' because the inserted station took lngJyunban 2.
                       Assert.Equal({"3|2|2|12.3", "4|2|2|7.0"}, dm.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)))
                       Assert.Equal({"No.0", "No.0  +10.00", "No.1", "No.2"}, Query("SELECT strSokutenmei FROM dat_Sokuten WHERE bytSekkeijyotai=0 ORDER BY lngJyunban").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()))
                       Assert.Equal(3L, Scalar("SELECT lngJyunban FROM dat_Henshin"))
                       Assert.Equal(3L, Scalar("SELECT lngJyunban FROM dat_MoridoRyo"))
                       ' Back in the menu, steps 5 and 6 are 済.
                       Assert.Equal(2L, Scalar("SELECT COUNT(*) FROM dat_MenuState WHERE intMenuID IN (5,6) AND intProcess=3"))
                       ' The filled entry sheet shows the stations and the areas.
                       Dim texts = EW.sdmRptNyuryoku.PrintDataNyuryoku(True).GetBodyTexts()
                       Assert.Contains("No.1", texts)
                       Assert.Contains("12.3", texts)
                   End Sub)
    End Sub

    <Fact>
    Public Sub FirstStationIsClickedUnderTheAreaCaptions()
        OnUiThread(Sub()
                       NewFile(0)
                       SeedSteps1To4()
                       Dim f = OpenSection()
                       ' The first child of TDBGrid0 is the DataGridView that receives the clicks.
                       Dim v = DirectCast(f.TDBGrid0.Controls(0), DataGridView)
                       ' A click at the top of No.0's area cell reaches that cell, and the caption strip's
                       ' column (its first shown row is 3) stands over that area column.
                       Assert.Same(v, ControlAt(f, CellTop(f.TDBGrid0, 0, 4)))
                       Dim r = v.RectangleToScreen(v.GetCellDisplayRectangle(4, 0, False))
                       ' Caption row 3 in TDBGrid1 must stand horizontally within the left and
                       ' right edges of the area cell.
                       Assert.InRange(CellTop(f.TDBGrid1, 3, 0).X, r.Left, r.Right)
                   End Sub)
    End Sub

    <Fact>
    Public Sub StationNamesAreNormalizedOrRefused()
        OnUiThread(Sub()
                       NewFile(0)
                       SeedSteps1To4()
                       Dim f = OpenSection()
                       Using a As New MessageAnswers()
                           ' "no.1+5" becomes No.1 plus 5 m; the distances around it follow.
                           TypeCell(f.TDBGrid0, 1, 1, "no.1+5")
                           Assert.Equal("No.1  + 5.00", f.TDBGrid0.Item(1, 1))
                           Assert.Equal("25.00|15.00", f.TDBGrid0.Item(1, 2) & "|" & f.TDBGrid0.Item(2, 2))
                           ' A "No." name longer than six characters without an offset is refused.
                           TypeCell(f.TDBGrid0, 2, 1, "No.12345")
                           Assert.Equal({"入力データに誤りがあります。"}, a.Texts)
                           Assert.Equal("No.2", f.TDBGrid0.Item(2, 1))
                       End Using
                   End Sub)
    End Sub

    <Fact>
    Public Sub WrongValuesAreRefused()
        OnUiThread(Sub()
                       NewFile(0)
                       SeedSteps1To4(henshin:=True)
                       Dim f = OpenSection()
                       ' The five answers match the five messages in order; only the
                       ' standard-distance warning asks a question, and it gets Yes.
                       Using a As New MessageAnswers(DialogResult.OK, DialogResult.OK, DialogResult.OK, DialogResult.Yes, DialogResult.OK)
                           f.chkフィールド移動.Checked = True
                           TypeCell(f.TDBGrid0, 1, 4, "abc")
                           TypeCell(f.TDBGrid0, 1, 4, "1000000")
                           f.chkフィールド移動.Checked = False
                           ' Column 3 takes the curve radius, and 101 is refused as out of range.
                           TypeCell(f.TDBGrid0, 1, 3, "101")
                           ' 100 exceeds the standard distance of 20; after the Yes answer it is
                           ' still refused as too large.
                           TypeCell(f.TDBGrid0, 1, 2, "100")
                           Assert.Equal({"入力データに誤りがあります。", "入力データが大き過ぎます。", "曲線半径が、範囲外です。", "標準単距離の設定数値を超えています。よろしいですか？", "入力データが大き過ぎます。"}, a.Texts)
                       End Using
                       ' DataArray is indexed by column first; both refused cells stay empty, and
                       ' the distance keeps 20.00.
                       Assert.Equal("||20.00", f.DataArray(4, 1) & "|" & f.DataArray(3, 1) & "|" & f.DataArray(2, 1))
                   End Sub)
    End Sub

    <Fact>
    Public Sub DeletingTheFirstKmStationKeepsTheKmOfTheOthers()
        OnUiThread(Sub()
                       ' The file is made with NewFile(1) and opened through btnHyoDanmen_kasen;
                       ' its stations use km names with intSokuKeisiki=1.
                       NewFile(1)
                       Exec("UPDATE dat_Init SET sngHyojyunTankyo=20, intSokuKeisiki=1")
                       Exec("INSERT INTO dat_Sokuten VALUES (0,1,'001K 010.00','0',0,''),(0,2,'001K 025.00','15',0,''),(0,3,'001K 040.00','15',0,'')")
                       Exec("INSERT INTO dat_Doshitu VALUES (0,1,1,2,'砂質土','砂質土','1.25','0.90',0,0,0,0)")
                       Exec("INSERT INTO dat_Kosyu VALUES (0,1,2,'S0002','工種2','工種','2','土質名','m3','1','1','0','0','0','0','0','0',102,0,'','')")
                       Forms.frmMainmenu.btnHyoDanmen_kasen.Enabled = True
                       Forms.frmMainmenu.btnHyoDanmen_kasen.PerformClick()
                       Forms.frmMother.Timer1.Enabled = False
                       Dim f = Forms.frmSection
                       ' Rows after the first show only the metres, with the km part blanked, yet
                       ' the stored names must keep "001K".
                       Assert.Equal("     025.00", f.TDBGrid0.Item(1, 1).ToString())
                       f.TDBGrid0.Row = 0
                       Using a As New MessageAnswers(DialogResult.Yes, DialogResult.Yes)
                           ' The handler is set before the delete because frmSection3 opens during
                           ' it; its btnJikko carries out the delete.
                           WhenShown(Of frmSection3)(Sub(d) d.btnJikko.PerformClick())
                           f.btn測点削除.PerformClick()
                           f.btn終了.PerformClick()
                       End Using
                       ' After the first station is deleted, the other stations are renumbered
                       ' from 1 and keep their full km names.
                       Assert.Equal({"1|001K 025.00", "2|001K 040.00"}, CalcConditionTests.Rows("SELECT lngJyunban, strSokutenmei FROM dat_Sokuten WHERE bytSekkeijyotai=0 ORDER BY lngJyunban"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub EndWithoutStationSavesNothing()
        OnUiThread(Sub()
                       NewFile(0)
                       SeedSteps1To4()
                       Exec("DELETE FROM dat_Sokuten")
                       Dim f = OpenSection()
                       Using a As New MessageAnswers()
                           f.btn終了.PerformClick()
                           ' With no station in the grid, 終了 refuses to save.
                           Assert.Equal({"保存終了のためには、測点データを１つ以上入力する必要があります。"}, a.Texts)
                       End Using
                       ' The form stays open after the refusal.
                       Assert.True(f.Visible)
                       Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM dat_Sokuten"))
                       ' Steps 5 and 6 remain at intProcess 2.
                       Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM dat_MenuState WHERE intMenuID IN (5,6) AND intProcess<>2"))
                   End Sub)
    End Sub

End Class
