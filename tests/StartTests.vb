''' <summary>The start path's new file and the main menu it opens.</summary>
Public Class StartTests

    <Fact>
    Public Sub NewRoadFileOpensMenuWithOnlyStep1()
        OnUiThread(Sub()
                       NewFile(0)
                       ' CreateNewFile copies the road template and adds the one dat_Init row.
                       Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM dat_Init WHERE bytSekkeisyo1=1"))
                       Assert.Equal("1904", Scalar("SELECT mValue FROM dat_SysInfo WHERE lID=1").ToString())
                       Assert.True(Forms.frmMainmenu.Visible)
                       Assert.True(Forms.frmMainmenu.btnShokiSettei.Enabled)
                       Assert.False(Forms.frmMainmenu.btnDoshitsuSentaku.Enabled)
                       Assert.Equal("(なし)", Forms.frmMother.StatusStrip1.Items("FileName").Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub NewRiverFileOpensRiverMenu()
        OnUiThread(Sub()
                       NewFile(1)
                       Assert.True(Forms.frmMainmenu.btnShokiSettei_kasen.Enabled)
                       Assert.False(Forms.frmMainmenu.btnDoshitsuSentaku_kasen.Enabled)
                       ' The river template has no reuse order table rows.
                       Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM dat_RyuyoJyun"))
                   End Sub)
    End Sub

End Class
