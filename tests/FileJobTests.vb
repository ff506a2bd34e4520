''' <summary>
''' The File-menu jobs run behind the licence check through their own code, and the check
''' itself.
''' </summary>
Public Class FileJobTests

    <Fact>
    Public Sub SaveAsWritesTmpWithoutWorkTablesAndWithUserNumber()
        OnUiThread(Sub()
                       NewFile(0)
                       Dim dir As String = UseDataFolder()
                       ' strBufIdC is the user number that Save As writes into the new file as
                       ' dat_SysInfo ID 3.
                       EW.sdmCommon.strBufIdC = "EW-0001"
                       ' This work table's name ends in _Tmp, and the saved file must hold no such
                       ' table.
                       Exec("CREATE TABLE dat_Kosyu_Tmp (x)")
                       Using WhenShown(Of Form)(Sub(f)
                                                    ' In the save dialog, the file-name box is the plain
                                                    ' ComboBox with DropDown style; the exact type check
                                                    ' skips derived combo boxes. The name is given
                                                    ' without an extension, and the file is saved as
                                                    ' 道路A.ewa.
                                                    f.Controls.OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = Path.Combine(dir, "道路A")
                                                    CType(f.AcceptButton, Button).PerformClick()
                                                End Sub, AddressOf IsCommonDialog)
                           ' nameWrite returns 0 after a completed save.
                           Assert.Equal(0S, EW.sdmCommon2.nameWrite(True))
                       End Using
                       Dim saved As String = Path.Combine(dir, "道路A.ewa")
                       ' The saved file equals Tmp.ewj byte for byte, so the table removal and the
                       ' user number are applied to Tmp.ewj itself before it is copied.
                       Assert.Equal(File.ReadAllBytes(Path.Combine(GPath, "Tmp.ewj")), File.ReadAllBytes(saved))
                       ' In SQLite LIKE, an underscore matches any character and ASCII case is
                       ' ignored. The escape makes the underscore literal, so both _Tmp and _tmp
                       ' names are counted.
                       Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM sqlite_master WHERE name LIKE '%\_tmp' ESCAPE '\'", saved))
                       Assert.Equal("EW-0001", Scalar("SELECT mValue FROM dat_SysInfo WHERE lID=3", saved))
                       ' After saving, the new file counts as open: openFlag is 1, openFile holds
                       ' the name without its folder, and the chosen folder is kept as data-folder
                       ' option 1.
                       Assert.Equal(1S, EW.sdmCommon.openFlag)
                       Assert.Equal("道路A.ewa", EW.sdmCommon.openFile)
                       Assert.Equal(dir, Scalar("SELECT memString FROM TOption WHERE lID=1", "System.ewj"))
                       Assert.True(Forms.frmMainmenu.Visible)
                   End Sub)
    End Sub

    <Fact>
    Public Sub OverWriteCopiesTmpOverTheOpenFile()
        OnUiThread(Sub()
                       NewFile(0)
                       Dim file As String = SaveTmpAs(UseDataFolder(), "上書き.ewa")
                       ' The open-file state is set directly, as if 上書き.ewa had been opened.
                       EW.sdmCommon.openFlag = 1
                       EW.sdmCommon.openFile = "上書き.ewa"
                       EW.sdmCommon.gstrFullPath = file
                       ' These changes are made to Tmp.ewj after the copy. Overwriting must carry
                       ' the route name into the file and leave out the _tmp table.
                       Exec("UPDATE dat_Init SET strRosen='国道101号'")
                       Exec("CREATE TABLE dat_Henshin_tmp (x)")
                       Using a As New MessageAnswers(DialogResult.Yes)
                           EW.sdmCommon2.overWrite()
                           Assert.Equal("ファイルが上書き保存されました。", a.Texts.Last())
                       End Using
                       ' After overwriting, the file equals Tmp.ewj byte for byte.
                       Assert.Equal(System.IO.File.ReadAllBytes(Path.Combine(GPath, "Tmp.ewj")), System.IO.File.ReadAllBytes(file))
                       Assert.Equal("国道101号", Scalar("SELECT strRosen FROM dat_Init", file))
                       Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM sqlite_master WHERE name='dat_Henshin_tmp'", file))
                   End Sub)
    End Sub

    <Fact>
    Public Sub OpenFileListsStagesAndOpensOne()
        OnUiThread(Sub()
                       NewFile(0)
                       ' The list's stage columns follow bytSekkeisyo1 and bytSekkeisyo2: here 2
                       ' shows as 済 and 1 as 未, while the unset stages show blank.
                       Exec("UPDATE dat_Init SET strRosen='国道101号', strKoku='第1工区', bytSekkeisyo1=2, bytSekkeisyo2=1")
                       Exec("INSERT INTO dat_Danmenseki VALUES (1, 1, 30, 1, '12.5', '')")
                       Dim dir As String = UseDataFolder()
                       ' The two copies get different write times. The newer one, 開く.ewa, is
                       ' expected as the first list row.
                       System.IO.File.SetLastWriteTime(SaveTmpAs(dir, "開く.ewa"), New Date(2026, 2, 1))
                       System.IO.File.SetLastWriteTime(SaveTmpAs(dir, "古い.ewa"), New Date(2025, 12, 1))
                       ' The row is removed from Tmp.ewj after the copies, so the 12.5 read back
                       ' later can only come from the opened file.
                       Exec("DELETE FROM dat_Danmenseki")
                       Dim row As String = Nothing
                       RunOpenFile(Sub(o)
                                       row = FirstListRow(o)
                                       ' btn_S_Hen1 opens stage 変1, which sets planMode 1. The Yes
                                       ' answer is ready for any question the open asks.
                                       o.btn_S_Hen1.PerformClick()
                                   End Sub, DialogResult.Yes)
                       ' The columns are file, year, road kind, route, section, then the four
                       ' stages; year and kind are blank because this file never set them.
                       Assert.Equal("開く.ewa|||国道101号|第1工区|済|未||", row)
                       Assert.Equal("12.5", Scalar("SELECT strDanmenseki FROM dat_Danmenseki WHERE bytSekkeijyotai=1"))
                       Assert.Equal(1S, EW.sdmCommon.planMode)
                       Assert.Equal(1S, EW.sdmCommon.openFlag)
                       Assert.Equal("開く.ewa", EW.sdmCommon.openFile)
                       Assert.True(Forms.frmMainmenu.Visible)
                   End Sub)
    End Sub

    ''' <summary>The shipped road sample is a file after 1 初期設定: listed and opened with its settings.</summary>
    <Fact>
    Public Sub SampleOpensWithItsInitialSettings()
        OnUiThread(Sub()
                       NewFile(0)
                       ' AppDir holds the shipped sample, and a copy goes into this test's data
                       ' folder so the list finds it.
                       File.Copy(Path.Combine(AppDir, "さんぷる.ewa"), Path.Combine(UseDataFolder(), "さんぷる.ewa"))
                       Dim row As String = Nothing
                       RunOpenFile(Sub(o)
                                       row = FirstListRow(o)
                                       o.btn_S_Tosho.PerformClick()
                                   End Sub, DialogResult.Yes)
                       ' The sample's year reads 令和6, and only its first stage shows 未.
                       Assert.Equal("さんぷる.ewa|令和6|一般国道|国道101号|第1工区|未|||", row)
                       Assert.Equal("令和:6:一般国道:国道101号:さんぷる市:第1工区:0:10", Rows("SELECT txtGengoKohji, intNendoKohji, strRoadSyubetu, strRosen, strGenba, strKoku, lngSokutenBeg, lngSokutenEnd FROM dat_Init"))
                       Assert.Equal(11L, Scalar("SELECT COUNT(*) FROM dat_Sokuten"))
                       ' Opening the sample shows 初期設定 as 済 on the main menu and enables the
                       ' soil-selection step.
                       Assert.Equal("済", Forms.frmMainmenu.lbl_I_ShokiSettei.Text)
                       Assert.True(Forms.frmMainmenu.btnDoshitsuSentaku.Enabled)
                   End Sub)
    End Sub

    <Fact>
    Public Sub DataFolderChangeIsSavedAndListsTheNewFolder()
        OnUiThread(Sub()
                       NewFile(0)
                       SaveTmpAs(UseDataFolder(), "前.ewa")
                       ' A second folder beside data holds its own file, so the list shows which
                       ' folder is read.
                       Dim other As String = Path.Combine(GPath, "other")
                       Directory.CreateDirectory(other)
                       SaveTmpAs(other, "後.ewa")
                       Dim listed As String = Nothing
                       RunOpenFile(Sub(o)
                                       ' The user walks the folder tree from My Computer down to the new folder.
                                       Using WhenShown(Of Form)(Sub(f)
                                                                    Dim tree As TreeView = f.Controls.OfType(Of TreeView)().Single()
                                                                    ' The walk starts at My Computer under the first
                                                                    ' root node and goes down one level on each pass.
                                                                    Dim node As TreeNode = tree.Nodes(0).Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "My Computer")
                                                                    Do Until TypeOf node.Tag Is String AndAlso CStr(node.Tag) = other
                                                                        node.Expand()
                                                                        ' A child is followed when its Tag path, with a
                                                                        ' trailing slash, begins the target path with a
                                                                        ' trailing slash. The slashes stop /x/oth from
                                                                        ' matching /x/other, and a root Tag of / trims to
                                                                        ' empty and becomes /, which begins any absolute
                                                                        ' path.
                                                                        node = node.Nodes.Cast(Of TreeNode)().First(Function(n) TypeOf n.Tag Is String AndAlso (other & "/").StartsWith(CStr(n.Tag).TrimEnd("/"c) & "/"))
                                                                    Loop
                                                                    ' Selecting the target node and pressing the
                                                                    ' dialog's accept button chooses the folder.
                                                                    tree.SelectedNode = node
                                                                    CType(f.AcceptButton, Button).PerformClick()
                                                                End Sub, AddressOf IsCommonDialog)
                                           o.btnFolder.PerformClick()
                                       End Using
                                       ' Text1 shows the new folder with a trailing backslash, and
                                       ' the first list row is 後.ewa, not 前.ewa from the old
                                       ' folder.
                                       listed = o.Text1.Text & "|" & o.grdFileIchiran(0, 1).ToString()
                                       o.btnCancel.PerformClick()
                                   End Sub)
                       ' The new folder is stored as data-folder option 1 in System.ewj.
                       Assert.Equal(other, Scalar("SELECT memString FROM TOption WHERE lID=1", "System.ewj"))
                       Assert.Equal(other & "\|後.ewa", listed)
                   End Sub)
    End Sub

    <Fact>
    Public Sub CreateNextStageCopiesThePreviousStage()
        OnUiThread(Sub()
                       NewFile(0)
                       ' 当初 (stage 0) is given an era and a date, which creating 変１ must copy to
                       ' txtGengo1 and txtDate1.
                       Exec("UPDATE dat_Init SET bytSekkeisyo1=2, txtGengo0='令和', txtDate0='03/04/01'")
                       Exec("INSERT INTO dat_Danmenseki VALUES (0, 1, 30, 1, '12.5', '')")
                       Exec("INSERT INTO dat_MoridoRyo (bytSekkeijyotai, lngJyunban, strMorido, strTotal) VALUES (0, 1, '100', '100')")
                       SaveTmpAs(UseDataFolder(), "変更.ewa")
                       ' Opening 変1 of a file that holds only 当初 data creates 変1 from stage 0.
                       RunOpenFile(Sub(o) o.btn_S_Hen1.PerformClick(), DialogResult.Yes)
                       ' 変１ starts as a copy of 当初, with 当初's figures as its previous values.
                       Assert.Equal("0:12.5:;1:12.5:12.5", Rows("SELECT bytSekkeijyotai, strDanmenseki, strMaeData FROM dat_Danmenseki ORDER BY 1"))
                       Assert.Equal("0:100:;1:100:100", Rows("SELECT bytSekkeijyotai, strMorido, strMaeMorido FROM dat_MoridoRyo ORDER BY 1"))
                       Assert.Equal("令和:03/04/01", Rows("SELECT txtGengo1, txtDate1 FROM dat_Init"))
                       Assert.Equal(1S, EW.sdmCommon.planMode)
                   End Sub)
    End Sub

    <Fact>
    Public Sub DeleteLastStageClearsItInTheFile()
        OnUiThread(Sub()
                       NewFile(0)
                       ' Stage 変1 is recorded as present, with its own section row and menu-state
                       ' row, so it is the last stage, the one the delete removes.
                       Exec("UPDATE dat_Init SET bytSekkeisyo1=2, bytSekkeisyo2=1")
                       Exec("INSERT INTO dat_Danmenseki VALUES (0, 1, 30, 1, '12.5', ''), (1, 1, 30, 1, '13', '12.5')")
                       Exec("INSERT INTO dat_MenuState VALUES (1, 1, 1, 3)")
                       Dim file As String = SaveTmpAs(UseDataFolder(), "削除.ewa")
                       Dim stage As String = Nothing
                       RunOpenFile(Sub(o)
                                       ' btnSekkeiDelete removes the last stage of the listed
                                       ' file. Column 7, the 変1 stage column, then reads blank.
                                       o.btnSekkeiDelete.PerformClick()
                                       stage = o.grdFileIchiran(0, 7).ToString()
                                       o.btnCancel.PerformClick()
                                   End Sub, DialogResult.Yes)
                       Assert.Equal("", stage)
                       ' These checks read the file on disk, not Tmp.ewj: only stage 0 rows
                       ' remain, bytSekkeisyo2 is 0 and stage 1's menu state is gone.
                       Assert.Equal("0", Rows("SELECT bytSekkeijyotai FROM dat_Danmenseki", file))
                       Assert.Equal("2:0", Rows("SELECT bytSekkeisyo1, bytSekkeisyo2 FROM dat_Init", file))
                       Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM dat_MenuState WHERE intSekkeisyoMode=1", file))
                   End Sub)
    End Sub

    <Fact>
    Public Sub Conversion1804To1904MergesWorkTypes()
        OnUiThread(Sub()
                       NewFile(0)
                       ' dat_SysInfo ID 1 holds the file format version. With 1804, opening
                       ' converts the file and ends with 1904.
                       Exec("UPDATE dat_SysInfo SET mValue='1804' WHERE lID=1")
                       Exec("UPDATE dat_Init SET bytSekkeisyo1=2, dtmKoujiNendo='2021-04-01 00:00:00', strKoku=''")
                       ' Work type 248's name must appear in the conversion confirmation. Work
                       ' types 248 and 249 each have a section area at the same row position.
                       Exec("INSERT INTO dat_Kosyu (bytSekkeijyotai, intKosyuJyun, intKosyuID, strKosyuName) VALUES (0, 1, 248, '旧工種')")
                       Exec("INSERT INTO dat_Danmenseki VALUES (0, 1, 248, 1, '1.5', ''), (0, 1, 249, 1, '2.25', '')")
                       SaveTmpAs(UseDataFolder(), "旧.ewa")
                       Dim shown As String = Nothing
                       ' frmOpenFileConf shows the affected work types in TextBox1, and btnYes
                       ' lets the conversion go ahead.
                       Using WhenShown(Of EW.frmOpenFileConf)(Sub(f)
                                                                  shown = f.Controls("TextBox1").Text
                                                                  f.btnYes.PerformClick()
                                                              End Sub)
                           RunOpenFile(Sub(o) o.btn_S_Tosho.PerformClick(), DialogResult.Yes, DialogResult.Yes)
                       End Using
                       Assert.Contains("旧工種", shown)
                       ' The areas of 248 and 249 are added into one 249 row, 1.5 plus 2.25 giving
                       ' 3.75, and the work-type row is renumbered from 248 to 249.
                       Assert.Equal("249:3.75", Rows("SELECT intKosyuID, strDanmenseki FROM dat_Danmenseki"))
                       Assert.Equal("249", Rows("SELECT intKosyuID FROM dat_Kosyu"))
                       ' The timestamp in dtmKoujiNendo is turned into era 令和 and year 3 in
                       ' txtGengoKohji and intNendoKohji.
                       Assert.Equal("令和:3", Rows("SELECT txtGengoKohji, intNendoKohji FROM dat_Init"))
                       Assert.Equal("1904", Rows("SELECT mValue FROM dat_SysInfo WHERE lID=1"))
                       Assert.Equal(1S, EW.sdmCommon.openFlag)
                   End Sub)
    End Sub

    <Fact>
    Public Sub AboutShowsVersionAndUserNumber()
        OnUiThread(Sub()
                       NewFile(0)
                       ' With the user number ?, the licence label is expected to be blank while
                       ' the version label shows 1904.
                       EW.sdmCommon.strBufIdC = "?"
                       ' The catch-all answer closes it as a click would.
                       Forms.frmSplash.ShowDialog()
                       Dim shown As String = Forms.frmSplash.lblVersion.Text & "|" & Forms.frmSplash.lblLicense1.Text
                       Assert.Equal("1904|", shown)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ExitAsksToSaveTheOpenFile()
        OnUiThread(Sub()
                       NewFile(0)
                       ' The file on disk is an earlier copy, and 第2工区 is changed only in Tmp.ewj,
                       ' so finding it in the file afterwards shows that the exit saved.
                       Dim file As String = SaveTmpAs(UseDataFolder(), "終了.ewa")
                       EW.sdmCommon.openFlag = 1
                       EW.sdmCommon.openFile = "終了.ewa"
                       EW.sdmCommon.gstrFullPath = file
                       Exec("UPDATE dat_Init SET strKoku='第2工区'")
                       ' No at the first question: nothing happens.
                       Using a As New MessageAnswers(DialogResult.No)
                           ' No to the first question makes unloadMother return 0 and leaves the
                           ' main menu open.
                           Assert.Equal(0S, Forms.frmMainmenu.unloadMother())
                       End Using
                       Assert.True(Forms.frmMainmenu.Visible)
                       ' Yes, then Yes to saving: the file is saved; the test stops the way to End
                       ' at Application.Exit (frmMother's own close is cancelled, its FormClosed calls End).
                       AddHandler Forms.frmMother.FormClosing, Sub(s, e)
                                                                  ' A close from Application.Exit throws here instead
                                                                  ' of letting frmMother close, so the test leaves
                                                                  ' unloadMother through this exception; any other
                                                                  ' close of frmMother is cancelled.
                                                                  If e.CloseReason = CloseReason.ApplicationExitCall Then Throw New StopBeforeEnd()
                                                                  e.Cancel = True
                                                              End Sub
                       Using a As New MessageAnswers(DialogResult.Yes, DialogResult.Yes)
                           Dim stopped As Boolean = False
                           Try
                               ' The two Yes answers confirm ending and saving, and the save
                               ' question names the open file.
                               Forms.frmMainmenu.unloadMother()
                           Catch ex As StopBeforeEnd
                               stopped = True
                           End Try
                           Assert.True(stopped)
                           Assert.Contains("現在入力中のファイル 終了.ewa を保存しますか？", a.Texts)
                       End Using
                       Assert.Equal("第2工区", Scalar("SELECT strKoku FROM dat_Init", file))
                   End Sub)
    End Sub

    <Fact>
    Public Sub LicenceCheckShowsMessageAndEndsTheProgram()
        OnUiThread(Sub()
                       ' Without frmMother (Application.Exit would close it and its FormClosed calls End);
                       ' a plain open form shows that the program is told to close.
                       EW.sdmCommon.GPath = AppDir
                       ' isAbort is cleared first, so the later assertion shows that EW_User set
                       ' it.
                       EW.sdmCommon2.isAbort = False
                       Dim reason As CloseReason = CloseReason.None
                       Dim other As New Form()
                       ' This plain form's close reason shows how the program was told to close.
                       AddHandler other.FormClosing, Sub(s, e) reason = e.CloseReason
                       other.Show()
                       Using a As New MessageAnswers()
                           ' A refused licence shows exactly one message, sets isAbort and closes
                           ' open forms with ApplicationExitCall.
                           EW.sdmCommon2.EW_User()
                           Assert.Equal("ライセンスが確認できません。" & vbCrLf & "（プログラムは続行できません）", a.Texts.Single())
                       End Using
                       Assert.True(EW.sdmCommon2.isAbort)
                       Assert.Equal(CloseReason.ApplicationExitCall, reason)
                       ' isAbort is shared: with it set, frmMother would end the test run at the next Application.Exit.
                       EW.sdmCommon2.isAbort = False
                   End Sub)
    End Sub

    ''' <summary>
    ''' Thrown from frmMother's FormClosing only to leave unloadMother before the program reaches
    ''' End.
    ''' </summary>
    Private Class StopBeforeEnd
        Inherits Exception
    End Class

    ' The data folder (TOption 1) of this test.
    Private Shared Function UseDataFolder() As String
        ' Each test gets a data folder under GPath, written as data-folder option 1 in System.ewj,
        ' the option the Save As and folder-change tests assert.
        Dim dir As String = Path.Combine(GPath, "data")
        Directory.CreateDirectory(dir)
        Exec("UPDATE TOption SET memString='" & dir & "' WHERE lID=1", "System.ewj")
        Return dir
    End Function

    Private Shared Function SaveTmpAs(ByVal dir As String, ByVal name As String) As String
        Dim file As String = Path.Combine(dir, name)
        ' Copies the working Tmp.ewj as it stands at that moment, overwriting any file of the same
        ' name.
        System.IO.File.Copy(Path.Combine(GPath, "Tmp.ewj"), file, True)
        Return file
    End Function

    ' The rows of a query, fields joined by ":" and rows by ";".
    Private Shared Function Rows(ByVal sql As String, Optional ByVal db As String = "Tmp.ewj") As String
        ' The database defaults to Tmp.ewj; passing a saved file or System.ewj reads that file
        ' instead.
        Return String.Join(";", Query(sql, db).Rows.Cast(Of DataRow).Select(Function(r) String.Join(":", r.ItemArray)))
    End Function

    ' Opens frmOpenFile as the File menu does and runs act on it once it is shown.
    Private Shared Sub RunOpenFile(ByVal act As Action(Of EW.frmOpenFile), ByVal ParamArray answers() As DialogResult)
        ' The given answers cover message boxes raised while the dialog is open, and act runs once
        ' frmOpenFile is shown. The form is disposed after its modal run ends.
        Using a As New MessageAnswers(answers)
            Using WhenShown(act)
                Forms.frmOpenFile.ShowDialog(Forms.frmMother)
                Forms.frmOpenFile.Dispose()
            End Using
        End Using
    End Sub

    ' The first file row of frmOpenFile's list: file, year, kind, route, section and the four stages.
    Private Shared Function FirstListRow(ByVal o As EW.frmOpenFile) As String
        ' Cells 1 to 9 of row 0 are joined with |, and column 0 is skipped; an empty cell text
        ' gives an empty field, as in 開く.ewa|||国道101号.
        Return String.Join("|", Enumerable.Range(1, 9).Select(Function(c) o.grdFileIchiran(0, c).ToString()))
    End Function

    ' The file and folder dialogs (Mono's CommonDialog.DialogForm, not a public type).
    Private Shared Function IsCommonDialog(ByVal f As Form) As Boolean
        Return f.GetType().Name = "DialogForm"
    End Function

End Class
