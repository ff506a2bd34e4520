''' <summary>4 工種名選択: frmKOSYUSENTAKU with its master list frmKOSYUSENTAKU2.</summary>
Public Class KosyuTests

    ''' <summary>
    ''' Steps 1 to 3 done with soils 砂 (1), 粘性土 (3) and 軟岩Ⅰ (7); opens step 4 from the road menu.
    ''' The master list is ordered by intSeqNo: 切土工 (30), 盛土工 (31), 工種2 (2) …
    ''' </summary>
    Private Shared Function OpenStep4() As frmKOSYUSENTAKU
        NewFile(0)
        ' Replaces the menu state so that menus 1 to 3 are done (3) and menu 4 is open (2);
        ' ExitWithNoWorkTypeIsRefused expects this 2 to remain.
        Exec("DELETE FROM dat_MenuState; INSERT INTO dat_MenuState VALUES (0,1,1,3),(0,2,1,3),(0,3,1,3),(0,4,1,2);" &
             "INSERT INTO dat_Doshitu (bytSekkeijyotai,bytDkbn,bytDoshituJyun,bytDoshituID,strDoshituName,strDoshituNameS,strHenkaL,strHenkaC,blnMoridoJyoken1) VALUES " &
             "(0,1,1,1,'砂','砂','1.20','0.95',-1),(0,1,2,3,'粘性土','粘性土','1.30','0.90',-1),(0,2,1,7,'軟岩Ⅰ','軟岩Ⅰ','1.30','1.15',-1)")
        Forms.frmMainmenu.btnKoshuSentaku.Enabled = True
        ' Enabled first, because PerformClick does nothing on a disabled button.
        Forms.frmMainmenu.btnKoshuSentaku.PerformClick()
        Return Forms.frmKOSYUSENTAKU
    End Function

    ''' <summary>Picks a row of the master list with its 選択 button.</summary>
    Private Shared Sub Pick(ByVal row As Integer)
        ' Setting Row selects a master row, and 選択 appends that work type to the chosen grid.
        Forms.frmKOSYUSENTAKU2.TDBGrid.Row = row
        Forms.frmKOSYUSENTAKU2.btn選択.PerformClick()
    End Sub

    ''' <summary>Types text into a cell of the grid as a user does (row = RowCount is the add-new row).</summary>
    Private Shared Sub TypeInto(ByVal g As C1.Win.C1TrueDBGrid.C1TrueDBGrid, ByVal row As Integer, ByVal text As String)
        ' Processes pending messages so the grid is laid out before its inner view is used.
        Application.DoEvents()
        ' The C1 grid hosts a DataGridView, and editing through it runs the same validation a
        ' user's typing does.
        Dim v As DataGridView = g.Controls.OfType(Of DataGridView)().First()
        v.CurrentCell = v(tdbgCellColKoshuAddCheckbox.Koshu, row)
        v.BeginEdit(True)
        v.EditingControl.Text = text
        ' Committing the edit runs the form's checks for an unknown or repeated number.
        v.EndEdit()
    End Sub

    <Fact>
    Public Sub SaveWritesChosenWorkTypesInOrderAndMarksStep4()
        OnUiThread(Sub()
                       Dim f As frmKOSYUSENTAKU = OpenStep4()
                       ' Given the master order 30, 31, 2, Pick(2) chooses 工種2 and Pick(0) chooses
                       ' 30; typing 31 into row 2 (the add-new row) adds 盛土工 third.
                       Pick(2)
                       Pick(0)
                       TypeInto(f.TDBGrid工種名選択, 2, "31")
                       Using a As New MessageAnswers(DialogResult.Yes)
                           f.btn終了.PerformClick()
                           ' The Yes answer goes to this single confirmation.
                           Assert.Equal({"工種名データを（更新）保存し終了します。よろしいですか？"}, a.Texts)
                       End Using
                       Dim rows = Query("SELECT intKosyuJyun, intKosyuID, strKosyuName, strTanni, strS1, strS2, strS3, strS4 FROM dat_Kosyu WHERE bytSekkeijyotai=0 ORDER BY intKosyuJyun").Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r.ItemArray))
                       ' intKosyuJyun numbers the rows 1 to 3 in the order they were chosen, not
                       ' by work type number.
                       Assert.Equal({"1|2|工種2|m3|1|1|1|0", "2|30|切土工|m3|1|1|1|0", "3|31|盛土工|m3|2|2|2|0"}, rows)
                       Assert.Equal(3S, Scalar("SELECT intProcess FROM dat_MenuState WHERE intMenuID=4"))
                       ' Saving step 4 enables the menu button of the next step.
                       Assert.True(Forms.frmMainmenu.btnHyoDanmen.Enabled)
                   End Sub)
    End Sub

    <Fact>
    Public Sub UnknownNumberIsRefusedAndCleared()
        OnUiThread(Sub()
                       Dim g = OpenStep4().TDBGrid工種名選択
                       Using a As New MessageAnswers()
                           ' 999 is not in the master, so it is refused when the cell is
                           ' committed.
                           TypeInto(g, 0, "999")
                           Assert.Equal({"この工種番号はありません。"}, a.Texts)
                       End Using
                       Assert.Equal("", g.Item(0, "工種番号").ToString())
                       ' Both the number and the name that would have been looked up are cleared.
                       Assert.Equal("", g.Item(0, "工種名").ToString())
                   End Sub)
    End Sub

    <Fact>
    Public Sub PickIntoARowLeftByARefusedNumberSavesItsOrder()
        OnUiThread(Sub()
                       Dim f As frmKOSYUSENTAKU = OpenStep4()
                       ' The answers are used in turn: OK for the refusal, then Yes for the save
                       ' question.
                       Using a As New MessageAnswers(DialogResult.OK, DialogResult.Yes)
                           TypeInto(f.TDBGrid工種名選択, 0, "9999")
                           ' The refused number leaves row 0 empty; the pick fills that row, and
                           ' the save stores it as order 1.
                           Pick(0)
                           f.btn終了.PerformClick()
                           Assert.Equal("この工種番号はありません。", a.Texts(0))
                       End Using
                       Assert.Equal({"1|30"}, CalcConditionTests.Rows("SELECT intKosyuJyun, intKosyuID FROM dat_Kosyu WHERE bytSekkeijyotai=0"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub WorkTypeChosenTwiceIsRefused()
        OnUiThread(Sub()
                       Dim g = OpenStep4().TDBGrid工種名選択
                       Pick(0)
                       Using a As New MessageAnswers()
                           ' Picking 30 again and typing 30 into the add-new row each raise the
                           ' same refusal.
                           Pick(0)
                           TypeInto(g, 1, "30")
                           Assert.Equal({"この工種は、既に選択しています。", "この工種は、既に選択しています。"}, a.Texts)
                       End Using
                       ' Neither duplicate is added, so only the first pick remains.
                       Assert.Equal(1, g.RowCount)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ExitWithNoWorkTypeIsRefused()
        OnUiThread(Sub()
                       Dim f As frmKOSYUSENTAKU = OpenStep4()
                       Using a As New MessageAnswers(DialogResult.Yes)
                           f.btn終了.PerformClick()
                           ' Last() is used because a save question may come before the refusal.
                           Assert.Equal("保存終了のためには、工種データを１つ以上選択する必要があります。", a.Texts.Last())
                       End Using
                       Assert.True(f.Visible)
                       ' The refused exit leaves step 4 unsaved at 2.
                       Assert.Equal(2S, Scalar("SELECT intProcess FROM dat_MenuState WHERE intMenuID=4"))
                   End Sub)
    End Sub

End Class
