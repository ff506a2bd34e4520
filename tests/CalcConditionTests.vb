''' <summary>3 計算及び積算条件の設定: frmCalcCondition with its priority dialog frmCalcCondition2.</summary>
Public Class CalcConditionTests

    ''' <summary>Steps 1 and 2 done, with soils 砂 (1), 粘性土 (3) and 軟岩Ⅰ (7) chosen, all reused and unranked.</summary>
    Private Shared Sub SeedSoils()
        ' Each run starts from a fixed menu state: steps 1 and 2 at process 3 and step 3 at
        ' process 2, the value the cancelled run expects to keep and the saved run expects to
        ' become 3. The three soils carry blnMoridoJyoken1 -1, which reads back as True, and 流用
        ' order 1 to 3 in bytRyuyoJyun2.
        Exec("DELETE FROM dat_MenuState; INSERT INTO dat_MenuState VALUES (0,1,1,3),(0,2,1,3),(0,3,1,2);" &
             "INSERT INTO dat_Doshitu (bytSekkeijyotai,bytDkbn,bytDoshituJyun,bytDoshituID,strDoshituName,strDoshituNameS,strHenkaL,strHenkaC,blnMoridoJyoken1,bytRyuyoJyun2) VALUES " &
             "(0,1,1,1,'砂','砂','1.20','0.95',-1,1),(0,1,2,3,'粘性土','粘性土','1.30','0.90',-1,2),(0,2,1,7,'軟岩Ⅰ','軟岩Ⅰ','1.30','1.15',-1,3)")
    End Sub

    ''' <summary>Rows of a query, each as "a|b|c".</summary>
    Friend Shared Function Rows(ByVal sql As String) As String()
        ' Fields go through String.Join, so a Boolean column reads as True or False and a Short as
        ' its digits, which is why the assertions compare text such as 1|False|True.
        Return Query(sql).Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r.ItemArray)).ToArray()
    End Function

    ''' <summary>Opens step 3 from the road menu.</summary>
    Private Shared Function OpenStep3() As frmCalcCondition
        ' Button.PerformClick raises no Click while the button is disabled, so step 3's button is
        ' enabled here whatever the stored menu state says.
        Forms.frmMainmenu.btnKeisanJyoken.Enabled = True
        Forms.frmMainmenu.btnKeisanJyoken.PerformClick()
        ' The form opened by the click is taken from Forms, and this is the instance whose
        ' controls the tests then drive.
        Return Forms.frmCalcCondition
    End Function

    <Fact>
    Public Sub SaveWritesConditionsRanksAndMarksStep3()
        OnUiThread(Sub()
                       NewFile(0)
                       SeedSoils()
                       ' Answers are used in order: OK for the rank prompt raised when the form is
                       ' shown, Yes for the save question of 終了; the count check below shows that
                       ' no other message came.
                       Using a As New MessageAnswers(DialogResult.OK, DialogResult.Yes)
                           ' Shown asks for the ranks and opens the dialog listing 軟岩Ⅰ, 粘性土, 砂: rank 粘性土, 軟岩Ⅰ, 砂.
                           WhenShown(Of frmCalcCondition2)(Sub(d)
                                                              ' The dialog lists 軟岩Ⅰ, 粘性土, 砂, so index 1 is 粘性土.
                                                              ' Only this first pick is set by the test, and the
                                                              ' next two presses of 設定 rank the soils the dialog
                                                              ' moves to, which gives the stored order 3, 7, 1.
                                                              d.Lst選択土質名.SelectedIndex = 1
                                                              d.btn設定.PerformClick()
                                                              d.btn設定.PerformClick()
                                                              d.btn設定.PerformClick()
                                                              ' With every soil ranked, 終了 applies the order
                                                              ' without a message. An incomplete order is refused,
                                                              ' as the next test shows.
                                                              d.btn終了.PerformClick()
                                                          End Sub)
                           Dim f As frmCalcCondition = OpenStep3()
                           f.opt_流用しない_2.PerformClick()       ' rows follow the ranks: row 2 is 砂
                           f.opt土積調査計算_しない.Checked = True
                           f.opt発生量入力_する.Checked = True
                           f.opt偏心距離_考慮する.Checked = True
                           f.txt縦断流用.Text = "80"
                           f.txt横断流用.Text = "30"
                           f.txt第一捨土指定場所.Text = "A'地区"
                           f.btn終了.PerformClick()
                           Assert.Equal(2, a.Texts.Count)
                       End Using
                       ' Each switch maps to one column: 土積調査計算 しない stores blnDosekiKeisan False,
                       ' 発生量入力 する stores blnKiridoMorido True and 偏心距離 考慮する stores blnHenshin
                       ' True. The 縦断 and 横断 distances go to intBDmax and intBDave.
                       Assert.Equal({"1|False|True|True|80|30|A'地区"}, Rows("SELECT bytYuusen, blnDosekiKeisan, blnKiridoMorido, blnHenshin, intBDmax, intBDave, strZandoBasyo1 FROM dat_KeisanJyoken WHERE bytSekkeijyotai=0"))
                       ' dat_RyuyoJyun keeps the full ranking from the dialog, 砂 included, even
                       ' though 砂 is then excluded from reuse.
                       Assert.Equal({"3|1", "7|2", "1|3"}, Rows("SELECT bytDoshituID, bytRyuyoJyun FROM dat_RyuyoJyun WHERE bytRyuyoJyun>0 ORDER BY bytRyuyoJyun"))
                       ' Choosing 流用しない on row 2, which holds 砂 because the rows follow the ranks,
                       ' clears only 砂's flag.
                       Assert.Equal({"1|False", "3|True", "7|True"}, Rows("SELECT bytDoshituID, blnMoridoJyoken1 FROM dat_Doshitu ORDER BY bytDoshituID"))
                       ' bytRyuyoJyun1 numbers only the soils still flagged, in rank order: 粘性土 1,
                       ' 軟岩Ⅰ 2, with no gap left by 砂.
                       Assert.Equal({"3|1", "7|2"}, Rows("SELECT bytDoshituID, bytRyuyoJyun1 FROM dat_Doshitu WHERE blnMoridoJyoken1 ORDER BY bytDoshituID"))
                       ' Saving moves step 3 from process 2 to 3. The main menu then enables
                       ' btnKoshuSentaku, while btnJyudanRyuyo stays disabled.
                       Assert.Equal(3S, Scalar("SELECT intProcess FROM dat_MenuState WHERE intMenuID=3"))
                       Assert.True(Forms.frmMainmenu.btnKoshuSentaku.Enabled)
                       Assert.False(Forms.frmMainmenu.btnJyudanRyuyo.Enabled)
                   End Sub)
    End Sub

    <Fact>
    Public Sub PriorityDialogRefusesAnIncompleteOrder()
        OnUiThread(Sub()
                       NewFile(0)
                       SeedSoils()
                       ' Four messages come in this order: the rank prompt on showing, 終了 before
                       ' any ranking, 終了 after one of the three soils is ranked, and the cancel
                       ' question, which Yes confirms.
                       Using a As New MessageAnswers(DialogResult.OK, DialogResult.OK, DialogResult.OK, DialogResult.Yes)
                           WhenShown(Of frmCalcCondition2)(Sub(d)
                                                              d.btn終了.PerformClick()
                                                              d.btn設定.PerformClick()
                                                              d.btn終了.PerformClick()
                                                              d.btn戻す.PerformClick()
                                                              ' 戻す returns the soil just ranked to the list, so
                                                              ' all three names are listed again.
                                                              Assert.Equal(3, d.Lst選択土質名.Items.Count)
                                                              d.btnキャンセル.PerformClick()
                                                          End Sub)
                           OpenStep3()
                           Assert.Equal({"土質の流用優先順位を設定してください。", "優先順位の変更が行われていません。", "優先順位の変更の途中での適用はできません。", "優先順位の設定の変更をキャンセルします。よろしいですか？"}, a.Texts)
                       End Using
                       ' After the confirmed cancel, the working table dat_RyuyoJyun_Tmp holds no
                       ' rank above 0.
                       Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM dat_RyuyoJyun_Tmp WHERE bytRyuyoJyun>0"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub BulldozerDistancesAreRequired()
        OnUiThread(Sub()
                       NewFile(0)
                       SeedSoils()
                       ' Each chosen soil gets a rank (its own ID) before step 3 opens, so the
                       ' rank order is already complete.
                       Exec("UPDATE dat_RyuyoJyun SET bytRyuyoJyun = bytDoshituID WHERE bytDoshituID IN (1,3,7)")
                       ' Only messages 1, 3 and 4 are asserted. Messages 0 and 2 come before each
                       ' missing-distance notice and are answered Yes, and the final No declines
                       ' the cancel, so the form stays open.
                       Using a As New MessageAnswers(DialogResult.Yes, DialogResult.OK, DialogResult.Yes, DialogResult.OK, DialogResult.No)
                           ' Empty boxes get the form's own messages; キャンセル reads them too and asks.
                           Dim f As frmCalcCondition = OpenStep3()
                           f.txt縦断流用.Text = ""
                           f.btn終了.PerformClick()
                           f.txt縦断流用.Text = "80"
                           f.txt横断流用.Text = ""
                           f.btn終了.PerformClick()
                           f.btnキャンセル.PerformClick()
                           Assert.Equal({"ブルドーザの最大運搬距離(縦断流用) を入力してください。", "ブルドーザの平均運搬距離(横断流用) を入力してください。", "計算条件の設定の変更をキャンセルします。よろしいですか？"}, {a.Texts(1), a.Texts(3), a.Texts(4)})
                           Assert.True(f.Visible)
                       End Using
                       ' Neither refused 終了 nor the declined cancel writes a condition row or
                       ' moves step 3 off process 2.
                       Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM dat_KeisanJyoken"))
                       Assert.Equal(2S, Scalar("SELECT intProcess FROM dat_MenuState WHERE intMenuID=3"))
                   End Sub)
    End Sub

    ''' <summary>
    ''' Steps 7 and 8 exist only when their switches are on: after a finished pre-calculation
    ''' (steps 1 to 10 enabled and done), step 3 is run again with the given switches.
    ''' </summary>
    <Fact>
    Public Sub SwitchesDecideWhetherSteps7And8AreEnabled()
        OnUiThread(Sub()
                       NewFile(0)
                       SeedSoils()
                       Exec("UPDATE dat_RyuyoJyun SET bytRyuyoJyun = bytDoshituID WHERE bytDoshituID IN (1,3,7)")
                       For Each henshin As Boolean In {False, True}
                           ' The menu state is rewritten on every pass, so the second switch
                           ' setting starts from the same finished state rather than from what the
                           ' first pass saved.
                           Exec("DELETE FROM dat_MenuState; INSERT INTO dat_MenuState VALUES (0,1,1,3),(0,2,1,3),(0,3,1,3),(0,4,1,3),(0,5,1,3),(0,6,1,3),(0,7,1,3),(0,8,1,3),(0,9,1,3),(0,10,1,3)")
                           Using a As New MessageAnswers(DialogResult.Yes)
                               Dim f As frmCalcCondition = OpenStep3()
                               ' Both buttons of each pair are set explicitly, so the result does
                               ' not rest on radio auto-unchecking. 偏心距離 and 発生量入力 are always
                               ' opposite here.
                               f.opt偏心距離_考慮する.Checked = henshin
                               f.opt偏心距離_考慮しない.Checked = Not henshin
                               f.opt発生量入力_する.Checked = Not henshin
                               f.opt発生量入力_しない.Checked = henshin
                               f.txt縦断流用.Text = "80"
                               f.txt横断流用.Text = "30"
                               ' The single Yes answers the save question, and the distances are
                               ' filled so the save is not refused.
                               f.btn終了.PerformClick()
                           End Using
                           ' btnHenshin follows the 偏心距離 switch and btnKiridoMorido follows the
                           ' 発生量入力 switch; both values are checked.
                           Assert.Equal(henshin, Forms.frmMainmenu.btnHenshin.Enabled)
                           Assert.Equal(Not henshin, Forms.frmMainmenu.btnKiridoMorido.Enabled)
                       Next
                   End Sub)
    End Sub

End Class
