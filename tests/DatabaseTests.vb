''' <summary>
''' The program's own settings and step-state code on the database stand-in (System.ewj, Tmp.ewj).
''' </summary>
Public Class DatabaseTests

    <Fact>
    Public Sub OptionIsInsertedThenUpdatedAndAbsentOneIsReported()
        OnUiThread(Sub()
                       NewFile(0)
                       Dim v As String = ""
                       ' findOptionValue returns 1 when TOption has no row for the ID, and 0 when
                       ' it finds one and fills v.
                       Assert.Equal(1S, EW.sdmCommon.findOptionValue(9, v))
                       EW.sdmCommon.putOptionValue(9, "C:\Data")
                       ' The second put updates the row made by the first, so ID 9 ends with one
                       ' row holding the later value.
                       EW.sdmCommon.putOptionValue(9, "D:\Other")
                       Assert.Equal(0S, EW.sdmCommon.findOptionValue(9, v))
                       Assert.Equal("D:\Other", v)
                       Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM TOption WHERE lID=9", "System.ewj"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub WindowPositionIsSavedAndRestoredByFormName()
        OnUiThread(Sub()
                       NewFile(0)
                       Using f As New Form With {.Name = "frmProbe", .StartPosition = FormStartPosition.Manual}
                           f.SetBounds(40, 50, 300, 200)
                           ' WindowChenge stores the bounds under the form's Name. The second
                           ' call, after Left moves from 40 to 77, replaces the stored row rather
                           ' than adding one.
                           EW.sdmCommon.WindowChenge(f)
                           f.Left = 77
                           EW.sdmCommon.WindowChenge(f)
                       End Using
                       Using g As Form = New Form With {.Name = "frmProbe", .StartPosition = FormStartPosition.Manual}
                           ' WindowPOsi looks the row up by Name alone, so a new form called
                           ' frmProbe gets Left 77 and Width 300. The Manual start position keeps
                           ' the restored location from being overridden on show.
                           EW.sdmCommon.WindowPOsi(g)
                           Assert.Equal(77, g.Left)
                           Assert.Equal(300, g.Width)
                       End Using
                       Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM TWindow WHERE strID='frmProbe'", "System.ewj"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub StepStateIsKeptPerStageAndStep()
        OnUiThread(Sub()
                       NewFile(0)
                       Dim en, pr As Short
                       ' getMenuState returns -1 when dat_MenuState has no row for that stage and
                       ' step.
                       Assert.Equal(-1S, EW.sdmCommon.getMenuState(1, 3, en, pr))
                       EW.sdmCommon.setProcState(1, 3, 1)
                       EW.sdmCommon.setMenuBtnState(1, 3, 1)
                       ' The later setProcState overwrites the earlier one, while setMenuBtnState
                       ' sets the enabled value of the same stage and step separately.
                       EW.sdmCommon.setProcState(1, 3, 2)
                       Assert.Equal(0S, EW.sdmCommon.getMenuState(1, 3, en, pr))
                       Assert.Equal(1S, en)
                       Assert.Equal(2S, pr)
                       ' Stage 0's step 3 is another row.
                       Assert.Equal(-1S, EW.sdmCommon.getMenuState(0, 3, en, pr))
                   End Sub)
    End Sub

End Class
