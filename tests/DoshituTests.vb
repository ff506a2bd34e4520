Imports C1.Win.C1TrueDBGrid

''' <summary>2 土質名選択: frmDOSHITUSENTAKU with its master list (2) and row move (3).</summary>
Public Class DoshituTests

    ''' <summary>A new road file with 初期設定 done and one work type (9: soils 7-10 only), menu reloaded, then button 2.</summary>
    Private Shared Function OpenForm() As EW.frmDOSHITUSENTAKU
        NewFile(0)
        ' Marks step 1 of stage 0 with process 1 so that button 2 is enabled after the reload;
        ' PerformClick does nothing on a disabled button.
        Exec("UPDATE dat_MenuState SET intProcess = 1 WHERE intSekkeisyoMode = 0 AND intMenuID = 1")
        ' Work type 9 gets 'x' in every soil column, so a test can tell whether saving rewrote
        ' these columns or left them alone.
        Exec("INSERT INTO dat_Kosyu (bytSekkeijyotai, intKosyuJyun, intKosyuID, strS1, strS2, strS3, strS4) VALUES (0, 1, 9, 'x', 'x', 'x', 'x')")
        ' The reload flag, together with Close and Show, makes the main menu read the edited state
        ' again before button 2 is pressed.
        EW.sdmCommon2.EWMainMenuReload = True
        Forms.frmMainmenu.Close()
        Forms.frmMainmenu.Show()
        Forms.frmMainmenu.btnDoshitsuSentaku.PerformClick()
        Return Forms.frmDOSHITUSENTAKU
    End Function

    Private Shared Sub Raise(ByVal c As Control, ByVal name As String)
        ' OnClick and OnDoubleClick are protected members of Control, so they are found by
        ' reflection and invoked with empty event arguments, raising Click or DoubleClick as a
        ' user would.
        GetType(Control).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub SaveWritesChosenSoilsInOrder()
        OnUiThread(Sub()
                       Dim f = OpenForm()
                       ' frmDOSHITUSENTAKU2 is the master list beside the selection form. 選択 or a
                       ' double-click there copies the highlighted soil into the next empty row of
                       ' the form's grid.
                       Dim l = Forms.frmDOSHITUSENTAKU2
                       ' 普通土: 粘性土 (3) from the list, then 砂 (1) typed in.
                       l.TDBGrid_普通土2.Row = 2
                       l.btn選択.PerformClick()
                       ' TypeCell writes into row 1, column 1, the soil number, and goes through
                       ' the same checks as a typed entry; 1 is 砂.
                       TypeCell(f.TDBGrid_普通土, 1, 1, "1")
                       ' 岩: 軟岩Ⅱ (8) by double-click in the list.
                       Raise(f.TDBGrid_岩, "OnClick")
                       l.TDBGrid_岩2.Row = 1
                       Raise(l.TDBGrid_岩2, "OnDoubleClick")
                       ' Move 普通土 row 2 to row 1.
                       Raise(f.TDBGrid_普通土, "OnClick")
                       f.chk行移動.Checked = True
                       ' The row-move dialog opens when chk行移動 is checked. Single fails the test
                       ' if it did not open or opened twice.
                       Dim m = Application.OpenForms.OfType(Of EW.frmDOSHITUSENTAKU3)().Single()
                       ' Move numbers count rows from 1: moving 2 to 1 puts 砂, grid row 1, above
                       ' 粘性土, so 砂 is grid row 0 afterwards.
                       m.txt移動元.Text = "2"
                       m.txt移動先.Text = "1"
                       Using New MessageAnswers(DialogResult.Yes)
                           m.btn実行.PerformClick()
                       End Using
                       m.btn閉じる.PerformClick()
                       ' Change-rate L of 砂 (now row 0).
                       f.chk変化率.Checked = True
                       ' Column 4 is the change-rate L, which can be edited only while chk変化率 is
                       ' checked.
                       TypeCell(f.TDBGrid_普通土, 0, 4, "1.50")
                       f.chk変化率.Checked = False
                       Using a As New MessageAnswers(DialogResult.Yes)
                           f.btn終了.PerformClick()
                           Assert.Equal({"土質名データを（更新）保存し終了します。よろしいですか？"}, a.Texts)
                       End Using
                       Dim d = Query("SELECT bytDkbn || '/' || bytDoshituJyun || '/' || bytDoshituID || '/' || strDoshituName || '/' || strHenkaL FROM dat_Doshitu WHERE bytSekkeijyotai=0 ORDER BY bytDkbn, bytDoshituJyun")
                       ' bytDkbn 1 holds the 普通土 rows and 2 the 岩 rows, each numbered from 1 in
                       ' shown order; 粘性土 keeps L 1.30 and 軟岩Ⅱ has 1.50.
                       Assert.Equal({"1/1/1/砂/1.50", "1/2/3/粘性土/1.30", "2/1/8/軟岩Ⅱ/1.50"}, d.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToArray())
                       ' Work type 9 has columns only for soils 7-10: soil columns follow the chosen order 1, 3, 8.
                       Dim k = Query("SELECT strS1, strS2, strS3, strS4 FROM dat_Kosyu WHERE bytSekkeijyotai=0").Rows.Cast(Of DataRow)().Single()
                       ' The soils are numbered 1, 3, 8 in chosen order, and strS1 to strS3 follow
                       ' them. Only soil 8 lies within 7 to 10, so strS3 is 1 and the other
                       ' columns, strS4 included, become 0 in place of 'x'.
                       Assert.Equal({"0", "0", "1", "0"}, k.ItemArray.Select(Function(v) CStr(v)).ToArray())
                       ' Saving drops the working copy dat_Doshitu_Tmp and enables step 3's
                       ' button.
                       Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM sqlite_master WHERE name='dat_Doshitu_Tmp'"))
                       Assert.True(Forms.frmMainmenu.btnKeisanJyoken.Enabled)
                   End Sub)
    End Sub

    ''' <summary>An unknown number and a soil chosen twice (from the list or typed, 普通土 and 岩) are refused with the form's messages.</summary>
    <Fact>
    Public Sub UnknownAndDuplicateSoilsAreRefused()
        OnUiThread(Sub()
                       Dim f = OpenForm()
                       Dim l = Forms.frmDOSHITUSENTAKU2
                       Using a As New MessageAnswers()
                           ' 50 is not a soil number, which gives the first message. The next
                           ' three come from soil 1 taken from the list twice, soil 1 typed into
                           ' row 1, and 8 typed into both rock rows.
                           TypeCell(f.TDBGrid_普通土, 0, 1, "50")
                           l.TDBGrid_普通土2.Row = 0
                           l.btn選択.PerformClick()
                           l.btn選択.PerformClick()
                           TypeCell(f.TDBGrid_普通土, 1, 1, "1")
                           Raise(f.TDBGrid_岩, "OnClick")
                           TypeCell(f.TDBGrid_岩, 0, 1, "8")
                           TypeCell(f.TDBGrid_岩, 1, 1, "8")
                           Assert.Equal({"この土質番号に誤りがあります。", "この土質は、既に選択しています。", "この土質は、既に選択しています。", "この土質は、既に選択しています。"}, a.Texts)
                       End Using
                       Using New MessageAnswers(DialogResult.Yes)
                           f.btn終了.PerformClick()
                       End Using
                       ' Only the accepted entries are saved: soil 1 in 普通土 and soil 8 in 岩.
                       Dim d = Query("SELECT bytDoshituID FROM dat_Doshitu ORDER BY bytDkbn, bytDoshituJyun")
                       Assert.Equal({1L, 8L}, d.Rows.Cast(Of DataRow)().Select(Function(r) CLng(r(0))).ToArray())
                   End Sub)
    End Sub

    ''' <summary>行削除 closes the gap, 行挿入 opens one that must be filled before 終了 saves; the shown order is stored.</summary>
    <Fact>
    Public Sub DeleteAndInsertRowsKeepShownOrder()
        OnUiThread(Sub()
                       Dim f = OpenForm()
                       Dim l = Forms.frmDOSHITUSENTAKU2
                       ' List rows 0, 1 and 2 fill grid rows 0 to 2; the saved order shows that
                       ' rows 0 and 2 are soils 1 and 3.
                       For Each r In {0, 1, 2}
                           l.TDBGrid_普通土2.Row = r
                           l.btn選択.PerformClick()
                       Next
                       f.TDBGrid_普通土.Row = 1
                       ' The two Yes answers confirm the deletion. The row below moves up, leaving
                       ' soils 1 and 3.
                       Using New MessageAnswers(DialogResult.Yes, DialogResult.Yes)
                           f.btn行削除.PerformClick()
                       End Using
                       f.TDBGrid_普通土.Row = 1
                       ' 行挿入 at row 1 opens an empty row between them, so 終了 is refused and
                       ' dat_Doshitu stays empty.
                       f.btn行挿入.PerformClick()
                       Using a As New MessageAnswers(DialogResult.Yes)
                           f.btn終了.PerformClick()
                           Assert.Equal("データが正しく入力されていません。確認してください。", a.Texts.Last())
                       End Using
                       Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM dat_Doshitu"))
                       ' Filling the gap with 4 gives the shown order 1, 4, 3, which is stored as
                       ' bytDoshituJyun 1 to 3.
                       TypeCell(f.TDBGrid_普通土, 1, 1, "4")
                       Using New MessageAnswers(DialogResult.Yes)
                           f.btn終了.PerformClick()
                       End Using
                       Dim d = Query("SELECT bytDoshituID FROM dat_Doshitu ORDER BY bytDoshituJyun")
                       Assert.Equal({1L, 4L, 3L}, d.Rows.Cast(Of DataRow)().Select(Function(r) CLng(r(0))).ToArray())
                   End Sub)
    End Sub

    <Fact>
    Public Sub EndWithoutSoilSavesNothing()
        OnUiThread(Sub()
                       Dim f = OpenForm()
                       Using a As New MessageAnswers(DialogResult.Yes)
                           f.btn終了.PerformClick()
                           ' With no soil chosen, the save is refused. The form stays open,
                           ' nothing is written, work type 9 keeps its 'x' markers and step 2's
                           ' intProcess reads 2.
                           Assert.Equal("保存終了のためには、土質データを１つ以上選択する必要があります。", a.Texts.Last())
                       End Using
                       Assert.True(f.Visible)
                       Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM dat_Doshitu"))
                       Assert.Equal("x", Scalar("SELECT strS1 FROM dat_Kosyu"))
                       Assert.Equal(2L, Scalar("SELECT intProcess FROM dat_MenuState WHERE intMenuID = 2"))
                   End Sub)
    End Sub

End Class
