''' <summary>8 切土・盛土発生量入力 (frmKiridoMorido) and the main menu's check for work types 30/31.</summary>
Public Class KiridoMoridoTests

    ''' <summary>Steps 1-7 done with 切土・盛土発生量 on; work types 30 (切土) and 31 (盛土) chosen unless told.</summary>
    Private Shared Sub SeedSteps1To7(ByVal with3031 As Boolean)
        ' Builds on the step 1 to 4 seed from SectionTests; every later statement here assumes
        ' that seed's rows in dat_KeisanJyoken, dat_MenuState and dat_Sokuten already exist.
        SectionTests.SeedSteps1To4()
        ' -1 is the Boolean True these tables store, and it turns on the 切土・盛土発生量 switch that step
        ' 8 depends on.
        Exec("UPDATE dat_KeisanJyoken SET blnKiridoMorido=-1")
        ' Adds work types 30 and 31 as the second and third chosen rows;
        ' MenuRefusesWithoutWorkTypes30And31 passes False to leave them out.
        If with3031 Then Exec("INSERT INTO dat_Kosyu VALUES (0,2,30,'S0030','切土工','切土','','土質名','m3','1','1','0','0','0','0','0','0',10,-1,'','1'),(0,3,31,'S0031','盛土工','盛土','','盛土','m3','1','2','0','0','0','0','0','0',20,-1,'','19')")
        ' intProcess 3 is the value a saved step gets (step 8 itself is asserted to reach 3), so
        ' menus 5 and 6 count as done.
        Exec("UPDATE dat_MenuState SET intProcess=3 WHERE intMenuID IN (5,6)")
        Exec("UPDATE dat_MenuState SET intEnable=1 WHERE intMenuID=8")
    End Sub

    ''' <summary>Opens step 8 from the road menu.</summary>
    Private Shared Function OpenStep8() As EW.frmKiridoMorido
        ' Forced on because a disabled button ignores PerformClick.
        Forms.frmMainmenu.btnKiridoMorido.Enabled = True
        Forms.frmMainmenu.btnKiridoMorido.PerformClick()
        ' The click shows the default instance, so that instance is the form under test.
        Return Forms.frmKiridoMorido
    End Function

    <Fact>
    Public Sub CutAndFillVolumesAreSaved()
        OnUiThread(Sub()
                       NewFile(0)
                       SeedSteps1To7(True)
                       Dim f = OpenStep8()
                       ' Lets the form finish loading its grids before cells are typed into.
                       Application.DoEvents()
                       ' Row 1, column 2 of the cut grid becomes strKosyumei of station 2; the
                       ' volume typed next is saved as 100.0 for work type 30.
                       TypeCell(f.TDBGrid_切土, 1, 2, "掘削")
                       TypeCell(f.TDBGrid_切土, 1, 3, "100")
                       f.btn盛土.PerformClick()
                       ' The fill row gets 30 in column 4 and 5 in column 3, and the saved total
                       ' is 30 − 5 = 25.0, both in dat_MoridoRyo and as work type 31's area.
                       TypeCell(f.TDBGrid_盛土, 1, 4, "30")
                       TypeCell(f.TDBGrid_盛土, 1, 3, "5")
                       ' Answers Yes to the save question that 終了 asks.
                       Using a As New MessageAnswers(DialogResult.Yes)
                           f.btn終了.PerformClick()
                       End Using
                       ' Ordered by intKosyuID so that the row for 30 comes before the row for 31.
                       Dim dm = Query("SELECT lngJyunban, intKosyuID, intDoshituID, strDanmenseki FROM dat_Danmenseki ORDER BY intKosyuID")
                       Assert.Equal("2|30|2|100.0", String.Join("|", dm.Rows(0).ItemArray))
                       Assert.Equal("2|31|0|25.0", String.Join("|", dm.Rows(1).ItemArray))
                       Assert.Equal("2|5.0|30.0|25.0", String.Join("|", Query("SELECT lngJyunban, strMorido, strRotai1, strTotal FROM dat_MoridoRyo").Rows(0).ItemArray))
                       Assert.Equal("掘削", Scalar("SELECT strKosyumei FROM dat_Sokuten WHERE lngJyunban=2"))
                       ' The save marks step 8 with 3, the same value seeded for menus 5 and 6.
                       Assert.Equal(3L, Scalar("SELECT intProcess FROM dat_MenuState WHERE intMenuID=8"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub FillLabelsStandOverTheirColumns()
        OnUiThread(Sub()
                       NewFile(0)
                       SeedSteps1To7(True)
                       Dim f = OpenStep8()
                       f.btn盛土.PerformClick()
                       Dim v = DirectCast(f.TDBGrid_盛土.Controls(0), DataGridView)
                       ' Each width label lbl盛土_0 to _7 stands over grid column 4 to 11, and a click at
                       ' the top of the first station's cell under it reaches the grid.
                       For i As Integer = 0 To 7
                           Dim l = DirectCast(f.Controls("lbl盛土_" & i), Label)
                           ' Rectangle of the first station's cell, in screen coordinates so that
                           ' it can be compared with the label's position.
                           Dim r = v.RectangleToScreen(v.GetCellDisplayRectangle(4 + i, 0, False))
                           ' The label's top centre must fall inside its column, so each label is
                           ' centred over the matching cell.
                           Assert.InRange(l.PointToScreen(New Drawing.Point(l.Width \ 2, 0)).X, r.Left, r.Right)
                           ' A hit test at the cell's top must land on the grid, which shows the
                           ' label does not cover the cell.
                           Assert.Same(v, ControlAt(f, CellTop(f.TDBGrid_盛土, 0, 4 + i)))
                       Next
                   End Sub)
    End Sub

    <Fact>
    Public Sub MenuRefusesWithoutWorkTypes30And31()
        OnUiThread(Sub()
                       NewFile(0)
                       SeedSteps1To7(False)
                       ' Enabled by hand so that the click reaches the form's own check for work
                       ' types 30 and 31.
                       Forms.frmMainmenu.btnKiridoMorido.Enabled = True
                       Using a As New MessageAnswers()
                           Forms.frmMainmenu.btnKiridoMorido.PerformClick()
                           ' Exactly one message is shown, and it sends the user back to 工種名選択.
                           Assert.Equal({"「工種名選択」画面で、 切土発生量・盛土発生量 の選択を行ってください。"}, a.Texts)
                       End Using
                       Assert.True(Forms.frmMainmenu.Visible)
                       ' The refusal leaves the menu showing and never opens step 8.
                       Assert.False(Application.OpenForms.OfType(Of EW.frmKiridoMorido)().Any())
                   End Sub)
    End Sub

End Class
