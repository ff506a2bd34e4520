''' <summary>The masters of the 編集 menu, edited in SysConf320.ewj through their *_Tmp tables.</summary>
Public Class MasterTests

    ''' <summary>
    ''' The file that holds the masters; Exec, Scalar and Query calls given this name target it
    ''' instead of the road file.
    ''' </summary>
    Private Const Conf As String = "SysConf320.ewj"

    <Fact>
    Public Sub KosyuAddMoveDeleteSaves()
        OnUiThread(Sub()
                       NewFile(0)
                       Forms.frmMainmenu.KoshuEdit.PerformClick()
                       Dim f As EW.frmKosyuItiran = Forms.frmKosyuItiran
                       Dim g = f.TDBGrid
                       Dim n As Integer = g.RowCount
                       ' Opening the editor creates the work table dat_Kosyu_Tmp; both 終了 and
                       ' キャンセル are expected to drop it.
                       Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM sqlite_master WHERE name='dat_Kosyu_Tmp'", Conf))
                       ' 新規追加 on the add-new row numbers the new user type from 500 on.
                       g.Row = n
                       ' 新規追加 on the add-new row gives the first user type the number 500; the
                       ' next gets 501.
                       f.btn新規追加.PerformClick()
                       Assert.Equal(500, CInt(g(n, "工種番号")))
                       ' Fills the name, short name, unit and precision so that 終了 does not stop
                       ' on an empty field.
                       SetKosyu(g, n, "ユーザ工種A")
                       g.Row = n + 1
                       f.btn新規追加.PerformClick()
                       Assert.Equal(501, CInt(g(n + 1, "工種番号")))
                       SetKosyu(g, n + 1, "ユーザ工種B")
                       ' 行移動: 501 above 30 (the first row).
                       Using a As New MessageAnswers(DialogResult.Yes, DialogResult.Yes)
                           f.btn行移動.PerformClick()
                           Dim m As EW.frmKosyuItiran3 = Forms.frmKosyuItiran3
                           m.txt工種番号_移動元.Text = "501"
                           m.txt工種番号_移動先.Text = "30"
                           ' With index 0, 501 ends up directly above 30, at grid row 0, as
                           ' asserted below.
                           m.cbo移動.SelectedIndex = 0
                           m.btn実行.PerformClick()
                           m.btn閉じる.PerformClick()
                       End Using
                       Assert.Equal(501, CInt(g(0, "工種番号")))
                       ' 行削除 of 500 (now the last row).
                       g.Row = n + 1
                       Using a As New MessageAnswers(DialogResult.Yes)
                           f.btn行削除.PerformClick()
                       End Using
                       Using a As New MessageAnswers(DialogResult.Yes)
                           f.btn終了.PerformClick()
                       End Using
                       Assert.Equal("ユーザ工種B", Scalar("SELECT strKosyuName FROM mst_Kosyu WHERE intKosyuID=501", Conf))
                       ' The move is saved as intSeqNo 1 for 501, the top of the master.
                       Assert.Equal(1L, Scalar("SELECT intSeqNo FROM mst_Kosyu WHERE intKosyuID=501", Conf))
                       ' The deleted 500 never reaches mst_Kosyu.
                       Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM mst_Kosyu WHERE intKosyuID=500", Conf))
                       Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM sqlite_master WHERE name='dat_Kosyu_Tmp'", Conf))
                       Assert.True(Forms.frmMainmenu.Visible)
                   End Sub)
    End Sub

    <Fact>
    Public Sub KosyuChecksAndCancel()
        OnUiThread(Sub()
                       NewFile(0)
                       Forms.frmMainmenu.KoshuEdit.PerformClick()
                       Dim f As EW.frmKosyuItiran = Forms.frmKosyuItiran
                       Dim g = f.TDBGrid
                       Dim n As Integer = g.RowCount
                       Using a As New MessageAnswers(DialogResult.Yes, DialogResult.Yes)
                           ' A built-in type (below 500) is neither deleted nor inserted above.
                           g.Row = 0
                           ' Row 0 holds a built-in type, so 行削除 leaves the row count unchanged.
                           f.btn行削除.PerformClick()
                           Assert.Equal(n, g.RowCount)
                           ' Inserting above a built-in row is refused with the message that
                           ' requires a number of 500 or more.
                           f.btn新規追加.PerformClick()
                           Assert.Equal(n, g.RowCount)
                           Assert.Contains("行挿入は工種番号が５００番以上", a.Texts.Last())
                           ' A user type without its name stops 終了 with the form's message.
                           g.Row = n
                           ' The new row gets a number but no name.
                           f.btn新規追加.PerformClick()
                           ' 終了 stops on the missing name, and the form stays open.
                           f.btn終了.PerformClick()
                           Assert.Contains("必須入力", a.Texts.Last())
                           Assert.True(f.Visible)
                           ' キャンセル drops the work table and leaves the master as it was.
                           g.Rows.RemoveAt(n)
                           f.btnキャンセル.PerformClick()
                       End Using
                       ' Nothing numbered 500 or higher reaches the master after キャンセル.
                       Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM mst_Kosyu WHERE intKosyuID>=500", Conf))
                       Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM sqlite_master WHERE name='dat_Kosyu_Tmp'", Conf))
                       Assert.True(Forms.frmMainmenu.Visible)
                   End Sub)
    End Sub

    <Fact>
    Public Sub RosenPerKindAddModifyDeleteSaves()
        OnUiThread(Sub()
                       NewFile(0)
                       Forms.frmMainmenu.RosenEdit.PerformClick()
                       Dim f As EW.frmRosenItiran = Forms.frmRosenItiran
                       Dim g = f.TDBGrid
                       ' Checking 追加修正 puts the grid into edit mode before rows are changed.
                       f.chk追加修正.Checked = True
                       ' 一般国道 (kind 1): rename 101, delete 102, add 201 and 202.
                       Assert.Equal(2, g.RowCount)
                       g(0, "路線名") = "国道101号バイパス"
                       AddRow(g, 201, "国道201号")
                       AddRow(g, 202, "国道202号")
                       ' Row 1 is 102, the route being deleted.
                       g.Row = 1
                       Using a As New MessageAnswers(DialogResult.Yes)
                           f.btn行削除.PerformClick()
                       End Using
                       ' 市町村道 (kind 4): add 2, then back to kind 1, which still shows its edits.
                       Commit(f.cbo道路種別, 3)
                       AddRow(g, 2, "市道2号線")
                       Commit(f.cbo道路種別, 0)
                       ' Kind 1 still shows 101 (renamed), 201 and 202, so edits made under one
                       ' kind survive switching to another.
                       Assert.Equal(3, g.RowCount)
                       Using a As New MessageAnswers(DialogResult.Yes)
                           f.btn終了.PerformClick()
                       End Using
                       Dim t As DataTable = Query("SELECT bytRoadKubun, intRosenNo, strRosenMei FROM mst_Rosen ORDER BY bytRoadKubun, intRosenNo", Conf)
                       ' Kinds 2 and 3 keep their seeded routes; only kinds 1 and 4 change.
                       Assert.Equal({"1:101:国道101号バイパス", "1:201:国道201号", "1:202:国道202号", "2:1:主要地方道1号線", "3:10:県道10号線", "4:1:市道1号線", "4:2:市道2号線"},
                                    t.Rows.Cast(Of DataRow).Select(Function(r) String.Join(":", r.ItemArray)).ToArray())
                       ' The work table mst_Rosen_Tmp is dropped after saving.
                       Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM sqlite_master WHERE name='mst_Rosen_Tmp'", Conf))
                       Assert.True(Forms.frmMainmenu.Visible)
                   End Sub)
    End Sub

    ''' <summary>
    ''' 登録路線名一覧 when 一般国道 has no routes, 主要地方道 has 26 and 一般県道 53: the first heading is
    ''' 主要地方道, 一般県道's heading at slot 29 opens the middle column, and 市町村道's heading at slot 84
    ''' sends its route to the top of page 2.
    ''' </summary>
    <Fact>
    Public Sub RosenListHeadsEachTypeInItsColumn()
        OnUiThread(Sub()
                       NewFile(0)
                       ' Keeps only kind 4's routes, so kind 1 (一般国道) has no routes to list.
                       Exec("DELETE FROM mst_Rosen WHERE bytRoadKubun <> 4", Conf)
                       For i As Integer = 1 To 53
                           ' Kind 2 gets 26 routes (1 to 26), and kind 3 gets 53 routes (1 to 53).
                           If i <= 26 Then Exec(String.Format("INSERT INTO mst_Rosen VALUES (2, {0}, '主要地方道{0}号線', NULL)", i), Conf)
                           Exec(String.Format("INSERT INTO mst_Rosen VALUES (3, {0}, '県道{0}号線', NULL)", i), Conf)
                       Next
                       Forms.frmPrint.PrintID = "登録路線名一覧"
                       ' MakeDocument builds the document of PrintID without showing the preview.
                       Using doc As C1.C1Preview.C1PrintDocument = Forms.frmPrint.MakeDocument()
                           ' Blank and Nothing texts are turned into trimmed strings, so the
                           ' comparisons below match on the word alone.
                           Dim pages = doc.GetPageTexts().Select(Function(p) p.Select(Function(t) If(t, "").Trim()).ToList()).ToList()
                           Assert.Equal(2, pages.Count)
                           ' The first kind heading found is 主要地方道, because the empty 一般国道 gets
                           ' none.
                           Assert.Equal("主要地方道", pages(0).First(Function(t) {"一般国道", "主要地方道"}.Contains(t)))
                           Assert.Contains("県道53号線", pages(0))
                           Assert.DoesNotContain("市道1号線", pages(0))
                           ' Page 2 has the 市町村道 heading followed by route number 1 and its name.
                           Assert.Equal({"市町村道", "1", "市道1号線"}, pages(1).SkipWhile(Function(t) t <> "市町村道").Take(3))
                       End Using
                   End Sub)
    End Sub

    <Fact>
    Public Sub JititaiPerKindAddModifyDeleteSaves()
        OnUiThread(Sub()
                       NewFile(0)
                       Forms.frmMainmenu.JichitaiEdit.PerformClick()
                       Dim f As EW.frmJititaiItiran = Forms.frmJititaiItiran
                       Dim g = f.TDBGrid
                       ' Checking 追加修正 puts the grid into edit mode, as with the route editor.
                       f.chk追加修正.Checked = True
                       ' 市 (kind 1): rename 1, delete 2, add 3 with its address.
                       Assert.Equal(2, g.RowCount)
                       g(0, "自治体名") = "さんぷる市役所"
                       AddRow(g, 3, "ためし市")
                       ' Row 2 is the newly added city 3, so the address goes into that row.
                       g(2, "所在地") = "ためし市1-1"
                       g.Row = 1
                       Using a As New MessageAnswers(DialogResult.Yes)
                           f.btn行削除.PerformClick()
                       End Using
                       ' 村 (kind 3): add 2, then back to kind 1.
                       Commit(f.cbo自治体種別, 2)
                       AddRow(g, 2, "ためし村")
                       Commit(f.cbo自治体種別, 0)
                       ' Kind 1 shows 1 and 3, because 2 was deleted.
                       Assert.Equal(2, g.RowCount)
                       Using a As New MessageAnswers(DialogResult.Yes)
                           f.btn終了.PerformClick()
                       End Using
                       Dim t As DataTable = Query("SELECT bytCityKubun, intCityID, strCityName, strAddr FROM mst_City ORDER BY bytCityKubun, intCityID", Conf)
                       ' A NULL strAddr joins as an empty field, which is why most rows end in a
                       ' colon.
                       Assert.Equal({"1:1:さんぷる市役所:", "1:3:ためし市:ためし市1-1", "2:1:さんぷる町:", "3:1:さんぷる村:", "3:2:ためし村:"},
                                    t.Rows.Cast(Of DataRow).Select(Function(r) String.Join(":", r.ItemArray)).ToArray())
                       Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM sqlite_master WHERE name='mst_City_Tmp'", Conf))
                   End Sub)
    End Sub

    <Fact>
    Public Sub RosenAndJititaiRefuseRowWithoutName()
        OnUiThread(Sub()
                       NewFile(0)
                       Forms.frmMainmenu.RosenEdit.PerformClick()
                       Dim f As EW.frmRosenItiran = Forms.frmRosenItiran
                       f.chk追加修正.Checked = True
                       ' Route 300 is added with an empty name.
                       AddRow(f.TDBGrid, 300, "")
                       ' Row 2 is the added row, since kind 1 starts with two routes.
                       f.TDBGrid.Row = 2
                       Using a As New MessageAnswers()
                           f.btn終了.PerformClick()
                           ' Single() asserts that exactly one message was shown.
                           Assert.Equal("項目に入力がありません。確認してください。", a.Texts.Single())
                       End Using
                       Assert.True(f.Visible)
                       Using a As New MessageAnswers(DialogResult.Yes)
                           ' キャンセル asks a question, and Yes discards the work table, so 300 is
                           ' never saved.
                           f.btnキャンセル.PerformClick()
                       End Using
                       Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM mst_Rosen WHERE intRosenNo=300", Conf))
                       Forms.frmMainmenu.JichitaiEdit.PerformClick()
                       Dim j As EW.frmJititaiItiran = Forms.frmJititaiItiran
                       j.chk追加修正.Checked = True
                       AddRow(j.TDBGrid, 9, "")
                       j.TDBGrid.Row = 2
                       Using a As New MessageAnswers()
                           j.btn終了.PerformClick()
                           ' The city editor refuses the nameless row with its own wording.
                           Assert.Contains("自治体番号，自治体名は必須入力", a.Texts.Single())
                       End Using
                       Assert.True(j.Visible)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ListPrintsHoldTheMasters()
        OnUiThread(Sub()
                       NewFile(0)
                       ' Seeds one user type, one city and a renamed soil straight into the
                       ' masters, so each list print can be checked for its own value.
                       Exec("INSERT INTO mst_Kosyu (intKosyuID, strKosyuName, intSeqNo) VALUES (500, 'ユーザ工種A', 600)", Conf)
                       Exec("INSERT INTO mst_City (bytCityKubun, intCityID, strCityName) VALUES (2, 5, 'ためし町')", Conf)
                       Exec("UPDATE mst_Doshitu SET strDoshituName='ためし砂' WHERE bytDoshituID=1", Conf)
                       Forms.frmMainmenu.DoshitsuIchiran.PerformClick()
                       Dim d As EW.frmDoshituItiran = Forms.frmDoshituItiran
                       ' COUNT comes back as a Long, so it is converted before it is compared with
                       ' RowCount.
                       Assert.Equal(CInt(CLng(Scalar("SELECT COUNT(*) FROM mst_Doshitu WHERE bytDkbn=1", Conf))), d.TDBGrid1.RowCount)
                       Assert.Contains(PrintTexts(d.btn印刷), Function(s) s.Contains("ためし砂"))
                       Forms.frmMainmenu.KoshuEdit.PerformClick()
                       Assert.Contains(PrintTexts(Forms.frmKosyuItiran.btn印刷), Function(s) s.Contains("ユーザ工種A"))
                       Forms.frmMainmenu.JichitaiEdit.PerformClick()
                       Assert.Contains(PrintTexts(Forms.frmJititaiItiran.btn印刷), Function(s) s.Contains("ためし町"))
                   End Sub)
    End Sub

    ''' <summary>Routes added in 登録路線名追加・修正 are in its 印刷 (the list the editor saves).</summary>
    <Fact>
    Public Sub RosenEditShowsInItsPrint()
        OnUiThread(Sub()
                       NewFile(0)
                       Forms.frmMainmenu.RosenEdit.PerformClick()
                       Dim f As EW.frmRosenItiran = Forms.frmRosenItiran
                       f.chk追加修正.Checked = True
                       ' Index 2 is kind 3 (一般県道).
                       Commit(f.cbo道路種別, 2)
                       AddRow(f.TDBGrid, 22, "県道22号線")
                       Using New MessageAnswers(DialogResult.Yes)
                           f.btn終了.PerformClick()
                       End Using
                       ' The editor is opened again so that 印刷 runs on the saved master.
                       Forms.frmMainmenu.RosenEdit.PerformClick()
                       Assert.Contains(PrintTexts(Forms.frmRosenItiran.btn印刷), Function(s) s.Contains("県道22号線"))
                   End Sub)
    End Sub

    ''' <summary>The editor's 終了 keeps the stamp 初期設定 puts on a chosen route.</summary>
    <Fact>
    Public Sub RosenEditKeepsSelectedStamp()
        OnUiThread(Sub()
                       NewFile(0)
                       ' Puts a selection stamp on route 102 that the editor must keep.
                       Exec("UPDATE mst_Rosen SET dtmSelected='2024-04-01 10:00:00' WHERE intRosenNo=102", Conf)
                       Forms.frmMainmenu.RosenEdit.PerformClick()
                       Using New MessageAnswers(DialogResult.Yes)
                           Forms.frmRosenItiran.btn終了.PerformClick()
                       End Using
                       ' A 終了 with no edits must keep the stamp exactly.
                       Assert.Equal(New Date(2024, 4, 1, 10, 0, 0), CDate(Scalar("SELECT dtmSelected FROM mst_Rosen WHERE intRosenNo=102", Conf)))
                   End Sub)
    End Sub

    <Fact>
    Public Sub SoilListShowsTheFirstRock()
        OnUiThread(Sub()
                       NewFile(0)
                       Forms.frmMainmenu.DoshitsuIchiran.PerformClick()
                       Dim d As EW.frmDoshituItiran = Forms.frmDoshituItiran
                       ' A click on the rock list's first row (軟岩Ⅰ) reaches that list, not the soil list above.
                       Assert.Same(d.TDBGrid2.Controls(0), ControlAt(d, CellTop(d.TDBGrid2, 0, 1)))
                   End Sub)
    End Sub

    ' The body texts of the document frmPrint shows when the button opens it (it is closed again).
    Private Shared Function PrintTexts(ByVal button As Button) As List(Of String)
        Dim texts As New List(Of String)
        ' Timer ticks are raised by the UI thread's message loop, so the handler can reach
        ' frmPrint while the click is still being processed.
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   For Each p As EW.frmPrint In Application.OpenForms.OfType(Of EW.frmPrint).ToList()
                                       ' Only a visible instance is read; default instances can
                                       ' exist without being shown.
                                       If Not p.Visible Then Continue For
                                       ' Stopped before reading, so a later tick cannot read and
                                       ' close the same preview again.
                                       t.Stop()
                                       texts.AddRange(CType(p.C1PrintPreviewControl1.Document, C1.C1Preview.C1PrintDocument).GetBodyTexts())
                                       ' Closing the preview lets the button's click finish and
                                       ' PerformClick return.
                                       p.btnClose.PerformClick()
                                   Next
                               End Sub
            t.Start()
            button.PerformClick()
        End Using
        ' Empty when no preview became visible during the click.
        Return texts
    End Function

    Private Shared Sub AddRow(ByVal g As C1.Win.C1TrueDBGrid.C1TrueDBGrid, ByVal no As Integer, ByVal name As String)
        g.Rows.Add()
        ' Column 1 holds the number and column 2 the name in both the route grid and the city
        ' grid.
        g(g.RowCount - 1, 1) = no
        g(g.RowCount - 1, 2) = name
    End Sub

    ' Chooses a combo item as the user does (SelectionChangeCommitted follows).
    Private Shared Sub Commit(ByVal c As ComboBox, ByVal index As Integer)
        c.SelectedIndex = index
        ' Setting SelectedIndex in code does not raise SelectionChangeCommitted, so the protected
        ' method is invoked through reflection to run the form's handler.
        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    Private Shared Sub SetKosyu(ByVal g As C1.Win.C1TrueDBGrid.C1TrueDBGrid, ByVal r As Integer, ByVal name As String)
        ' Fills every field that 終了 requires, so a row with these values is accepted.
        g(r, "工種名称") = name
        g(r, "上段略称") = "ユーザ"
        g(r, "単位") = "m3"
        g(r, "精度") = "1"
    End Sub

End Class
