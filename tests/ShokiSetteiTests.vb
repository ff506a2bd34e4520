''' <summary>1 初期設定: frmSYOKISETTEI with its route and municipality lists and the station generation.</summary>
Public Class ShokiSetteiTests

    ''' <summary>
    ''' Drives road-mode initial settings from start to save. It picks the route and the
    ''' municipality in their modal dialogs, types the year and the start and end stations, and
    ''' confirms with Yes. It then checks dat_Init, the generated stations, the enabled step-2
    ''' button, the status bar, and the selection times in SysConf320.ewj.
    ''' </summary>
    <Fact>
    Public Sub RoadFirstSaveWritesInitAndStations()
        OnUiThread(Sub()
                       ' Creates a new road-mode file (mode 0), then opens frmSYOKISETTEI from the
                       ' main menu's step-1 button.
                       NewFile(0)
                       Forms.frmMainmenu.btnShokiSettei.PerformClick()
                       Dim f = Forms.frmSYOKISETTEI
                       ' The WhenShown timer is set up before the click, because PerformClick does
                       ' not return until the modal frmSelRosen closes; Row = 1 selects the grid
                       ' row asserted below as 国道102号.
                       Using WhenShown(Of EW.frmSelRosen)(Sub(d)
                                                             d.C1TrueDBGrid1.Row = 1
                                                             d.btn選択.PerformClick()
                                                         End Sub)
                           f.btn路線名.PerformClick()
                       End Using
                       ' Same pattern for frmSelJititai, accepted on its current row, which gives
                       ' さんぷる市 below.
                       Using WhenShown(Of EW.frmSelJititai)(Sub(d) d.btn選択.PerformClick())
                           f.btn自治体.PerformClick()
                       End Using
                       ' Start 0 and end 10 give 11 stations, No.0 through No.10, with both ends
                       ' included.
                       f.txt年度.Text = "6"
                       f.txt始点.Text = "0"
                       f.txt終点.Text = "10"
                       ' Only one box is expected, the save confirmation; any other message would
                       ' show up as a second entry in Texts.
                       Using a As New MessageAnswers(DialogResult.Yes)
                           f.btn終了.PerformClick()
                           Assert.Equal({"初期設定 を（更新）保存し終了します。よろしいですか？"}, a.Texts)
                       End Using
                       Dim init = Query("SELECT * FROM dat_Init").Rows(0)
                       Assert.Equal("国道102号", init("strRosen"))
                       Assert.Equal("さんぷる市", init("strGenba"))
                       ' Values are compared as strings because the columns come back with
                       ' different types; bytRoadSyubetu and sngHyojyunTankyo are not typed by
                       ' this test.
                       Assert.Equal({"1", "令和", "6", "0", "10", "20"}, {init("bytRoadSyubetu"), init("txtGengoKohji"), init("intNendoKohji"), init("lngSokutenBeg"), init("lngSokutenEnd"), init("sngHyojyunTankyo")}.Select(Function(v) v.ToString()).ToArray())
                       ' The first station's distance is 0.00 because nothing comes before it;
                       ' each later station, up to No.10, carries 20.00.
                       Dim st = Query("SELECT strSokutenmei, strTankyo FROM dat_Sokuten WHERE bytSekkeijyotai=0 ORDER BY lngJyunban")
                       Assert.Equal(11, st.Rows.Count)
                       Assert.Equal("No.0", st.Rows(0)(0))
                       Assert.Equal("0.00", st.Rows(0)(1))
                       Assert.Equal("No.10", st.Rows(10)(0))
                       Assert.Equal("20.00", st.Rows(10)(1))
                       Assert.True(Forms.frmMainmenu.btnDoshitsuSentaku.Enabled)
                       Assert.Equal("令和6", Forms.frmMother.StatusStrip1.Items("NENDO").Text)
                       Assert.Equal("一般国道 国道102号", Forms.frmMother.StatusStrip1.Items("ROSEN").Text)
                       ' The route and city selection timestamps go to SysConf320.ewj, not
                       ' Tmp.ewj, so the db argument is named.
                       Assert.False(IsDBNull(Scalar("SELECT dtmSelected FROM mst_Rosen WHERE intRosenNo=102", "SysConf320.ewj")))
                       Assert.False(IsDBNull(Scalar("SELECT dtmSelected FROM mst_City WHERE intCityID=1 AND bytCityKubun=1", "SysConf320.ewj")))
                   End Sub)
    End Sub

    ''' <summary>River km stations from below zero, and an end within the first interval of an off-grid start.</summary>
    <Theory>
    <InlineData("-1", "010", "0", "010", "100", "-01K 010.00/000.00|-01K 000.00/010.00|-00K 900.00/100.00|-00K 800.00/100.00|-00K 700.00/100.00|-00K 600.00/100.00|-00K 500.00/100.00|-00K 400.00/100.00|-00K 300.00/100.00|-00K 200.00/100.00|-00K 100.00/100.00|000K 000.00/100.00|000K 010.00/010.00")>
    <InlineData("2", "360", "2", "370", "25", "002K 360.00/000.00|002K 370.00/010.00")>
    Public Sub RiverKmForm(ByVal startKm As String, ByVal start As String, ByVal endKm As String, ByVal [end] As String, ByVal tankyo As String, ByVal stations As String)
        ' Each case is km and metre for the start and end, plus a standard interval; stations
        ' holds the expected name/distance pairs. In case 2, the start 2K360 with interval 25 puts
        ' the next grid point at 2K375, past the end 2K370, so only the start and the end
        ' (distance 10) are produced.
        OnUiThread(Sub()
                       ' Creates a new river-mode file (mode 1), which opens from the river step-1
                       ' button; the route name is typed, not picked from a dialog.
                       NewFile(1)
                       Forms.frmMainmenu.btnShokiSettei_kasen.PerformClick()
                       Dim f = Forms.frmSYOKISETTEI
                       f.cbo種別.SelectedIndex = 0
                       f.txt路線名.Text = "さんぷる川"
                       f.txt年度.Text = "6"
                       f.cbo形式.SelectedIndex = 0
                       ' The km part goes into txt始点/txt終点 and the metre part into
                       ' txt河川_始点/txt河川_終点.
                       f.txt始点.Text = startKm
                       f.txt河川_始点.Text = start
                       f.txt終点.Text = endKm
                       f.txt河川_終点.Text = [end]
                       f.txt標準単距離.Text = tankyo
                       Using New MessageAnswers(DialogResult.Yes)
                           f.btn終了.PerformClick()
                       End Using
                       ' SQLite's || joins each station's name and distance as name/distance,
                       ' matching the pipe-split strings of the case.
                       Dim st = Query("SELECT strSokutenmei || '/' || strTankyo FROM dat_Sokuten WHERE bytSekkeijyotai=0 ORDER BY lngJyunban")
                       Dim got = st.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToArray()
                       Assert.Equal(stations.Split("|"c), got)
                       Assert.True(Forms.frmMainmenu.btnDoshitsuSentaku_kasen.Enabled)
                   End Sub)
    End Sub

    ''' <summary>Each check shows the form's own message and saves nothing.</summary>
    <Fact>
    Public Sub ChecksRejectWrongYearRouteAndDate()
        OnUiThread(Sub()
                       NewFile(0)
                       Forms.frmMainmenu.btnShokiSettei.PerformClick()
                       Dim f = Forms.frmSYOKISETTEI
                       f.cbo種別.SelectedIndex = 0
                       f.txt路線名.Text = "国道1号"
                       f.txt始点.Text = "0"
                       f.txt終点.Text = "3"
                       ' Each case pairs year, route and date with the message expected; each case
                       ' breaks one field, and the last one uses 30 February.
                       For Each c In {({"0", "国道1号", ""}, "年度が正しくありません。"),
                                      ({"6", "", ""}, "路線名が正しくありません。"),
                                      ({"6", "国道1号", "06年02月30日"}, "作成日付が正しくありません。")}
                           f.txt年度.Text = c.Item1(0)
                           f.txt路線名.Text = c.Item1(1)
                           f.txt日付.Text = c.Item1(2)
                           ' Yes answers the save confirmation and OK dismisses the error box that
                           ' follows, so the error is the last text seen.
                           Using a As New MessageAnswers(DialogResult.Yes, DialogResult.OK)
                               f.btn終了.PerformClick()
                               Assert.Equal(c.Item2, a.Texts.Last())
                           End Using
                           ' After a rejection the form stays open, strRosen stays empty and no
                           ' stations are written; SQLite's COUNT comes back as Long, hence 0L.
                           Assert.True(f.Visible)
                           Assert.Equal("", Scalar("SELECT strRosen FROM dat_Init").ToString())
                           Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM dat_Sokuten"))
                       Next
                   End Sub)
    End Sub

End Class
