''' <summary>6 測点毎 断面積入力 (frmSokutenD) and 7 表形式 偏心距離入力 (frmHenshin).</summary>
Public Class SokutenHenshinTests

    ''' <summary>Steps 1-5 done with 偏心 on: station 1 has radius 300 and an area 5.0 (前回 4.0).</summary>
    Private Shared Sub SeedSteps1To5()
        ' Builds on SectionTests' steps 1-4 seed with 偏心 on. The inserted row is read back later
        ' as station 1, kind 2, soil 2, area 5.0, previous 4.0; its leading 0 is a column those
        ' reads don't select.
        SectionTests.SeedSteps1To4(henshin:=True)
        Exec("UPDATE dat_Sokuten SET intHankei=300 WHERE lngJyunban=1")
        Exec("INSERT INTO dat_Danmenseki VALUES (0,1,2,2,'5.0','4.0')")
        ' Marks menus 5 and 6 with process 3 and enables menu 7, so steps 6 and 7 open as they
        ' would once step 5 is done.
        Exec("UPDATE dat_MenuState SET intProcess=3 WHERE intMenuID IN (5,6)")
        Exec("UPDATE dat_MenuState SET intEnable=1 WHERE intMenuID=7")
    End Sub

    ''' <summary>Moves the station scroll bar as the user does (Scroll is raised only by the user).</summary>
    Private Shared Sub ScrollTo(ByVal bar As ScrollBar, ByVal value As Integer)
        ' Setting Value alone raises no Scroll; invoking the protected OnScroll through reflection
        ' runs the form's handler, which changes the station shown.
        bar.Value = value
        GetType(ScrollBar).GetMethod("OnScroll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(bar, {New ScrollEventArgs(ScrollEventType.SmallIncrement, value)})
    End Sub

    ''' <summary>
    ''' Changes station 1's area to 6.5 and types 3 for station 2, then switches to offsets on
    ''' station 1 and types 20. After the save, 3 is stored as 3.0, station 2 gets a new row with an
    ''' empty previous value, and the table form shows 6.5.
    ''' </summary>
    <Fact>
    Public Sub AreasAndOffsetsPerStationAreSaved()
        OnUiThread(Sub()
                       NewFile(0)
                       SeedSteps1To5()
                       ' The button is enabled by hand, and DoEvents lets the form finish loading
                       ' before its grid is read.
                       Forms.frmMainmenu.btnSokuDanmen.Enabled = True
                       Forms.frmMainmenu.btnSokuDanmen.PerformClick()
                       Application.DoEvents()
                       Dim f = Forms.frmSokutenD
                       ' Column 4 of row 0 holds the current station's area.
                       Assert.Equal("5.0", f.TDBGrid1.Item(0, 4).ToString())
                       TypeCell(f.TDBGrid1, 0, 4, "6.5")
                       ScrollTo(f.Scr測点移動, 1)
                       TypeCell(f.TDBGrid1, 0, 4, "3")
                       ScrollTo(f.Scr測点移動, 0)
                       f.btn偏心距離.PerformClick()
                       TypeCell(f.TDBGrid1, 0, 4, "20")
                       Using a As New MessageAnswers(DialogResult.Yes)
                           f.btn終了.PerformClick()
                       End Using
                       Dim dm = Query("SELECT lngJyunban, intKosyuID, intDoshituID, strDanmenseki, strMaeData FROM dat_Danmenseki ORDER BY lngJyunban")
                       Assert.Equal({"1|2|2|6.5|4.0", "2|2|2|3.0|"}, dm.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)))
                       Assert.Equal("1|2|2|20.0|", String.Join("|", Query("SELECT lngJyunban, intKosyuID, intDoshituID, strHenshin, strMaeData FROM dat_Henshin").Rows(0).ItemArray))
                       Assert.Equal(3L, Scalar("SELECT intProcess FROM dat_MenuState WHERE intMenuID=6"))
                       ' The table form shows the area changed here.
                       Dim s = SectionTests.OpenSection()
                       Assert.Equal("6.5", s.TDBGrid0.Item(0, 4).ToString())
                   End Sub)
    End Sub

    ''' <summary>
    ''' An offset of -15 typed into the table form is stored as -15.0, and menu 7 is marked with
    ''' process 3.
    ''' </summary>
    <Fact>
    Public Sub OffsetsInTableAreSaved()
        OnUiThread(Sub()
                       NewFile(0)
                       SeedSteps1To5()
                       Forms.frmMainmenu.btnHenshin.Enabled = True
                       Forms.frmMainmenu.btnHenshin.PerformClick()
                       Application.DoEvents()
                       Dim f = Forms.frmHenshin
                       TypeCell(f.TDBGrid0, 0, 4, "-15")
                       Using a As New MessageAnswers(DialogResult.Yes)
                           f.btn終了.PerformClick()
                       End Using
                       Assert.Equal("1|2|2|-15.0", String.Join("|", Query("SELECT lngJyunban, intKosyuID, intDoshituID, strHenshin FROM dat_Henshin").Rows(0).ItemArray))
                       Assert.Equal(3L, Scalar("SELECT intProcess FROM dat_MenuState WHERE intMenuID=7"))
                   End Sub)
    End Sub

End Class
