''' <summary>9 縦断流用設定及び後計算: frmJyudanRyuyou (links on the mass curve) → 終了 → ClsKeisan.Main_Atokeisan.</summary>
Public Class JyudanRyuyouTests

    ''' <summary>A road file after K, with frmJyudanRyuyou opened from the main menu.</summary>
    Private Shared Function OpenAfterK() As EW.frmJyudanRyuyou
        NewFile(0)
        SeedSteps1to5()
        Calculate()
        Forms.frmMainmenu.btnJyudanRyuyo.PerformClick()
        Return Forms.frmJyudanRyuyou
    End Function

    ''' <summary>Answers the boxes; the method dialog keeps its choice (自動) and frmAllSuryoChk is left with the given button.</summary>
    Private Shared Function Answers(ByVal allSuryoOk As Boolean, ByVal ParamArray replies() As DialogResult) As FilterAnswers
        Dim a As New FilterAnswers(replies)
        a.Dialogs = Sub(d)
                        If TypeOf d Is EW.frmJyudanRyuyouModify Then CType(d, EW.frmJyudanRyuyouModify).Button1.PerformClick()
                        Dim chk As EW.frmAllSuryoChk = TryCast(d, EW.frmAllSuryoChk)
                        If chk IsNot Nothing Then
                            a.Texts.Add(chk.Label1_1.Text & chk.lbl_OKNG_0.Text)
                            If allSuryoOk Then chk.CSCmdBtn_0.PerformClick() Else chk.CSCmdBtn_1.PerformClick()
                        End If
                    End Sub
        Return a
    End Function

    ''' <summary>Start no., end no., method, BDZ, distance, link length and name of the saved row.</summary>
    Private Shared Function Link(ByVal where As String) As String
        Return String.Join(" ", Query("SELECT intRyuyoNo1, intRyuyoNo2, bytRyuyoHou, strBDZ, ROUND(sngRuikakyori, 1), ROUND(sngKoutenKyori, 1), strSokutenmei FROM dat_JyudanRyuyo WHERE " & where).Rows(0).ItemArray)
    End Function

    <Fact>
    Public Sub EndRunsTheAfterCalculationAndOpensEveryView()
        OnUiThread(Sub()
                       Dim f As EW.frmJyudanRyuyou = OpenAfterK()
                       Using a As FilterAnswers = Answers(True, DialogResult.Yes, DialogResult.Yes)
                           f.btnEnd.PerformClick()
                           ' no links: the cut and fill totals differ, so the check table is shown
                           Assert.Equal(3, a.Texts.Count)
                           Assert.Equal("後計算を開始します。よろしいですか？", a.Texts(1))
                           Assert.StartsWith("盛土量チェック", a.Texts(2))
                           Assert.EndsWith("ＮＧ", a.Texts(2))
                       End Using
                       Assert.True(CLng(Scalar("SELECT COUNT(*) FROM dat_RyuyoKankeiItiran")) > 0)
                       Assert.True(CLng(Scalar("SELECT COUNT(*) FROM dat_Tenatu")) > 0)
                       ' 流用土 (41) of the statement: the surplus the curve carries forward
                       Assert.Equal(1013.0, CDbl(Scalar("SELECT CAST(SUM(sglDoryo) AS REAL) FROM dat_DosekiCyosyo WHERE strCyoshoBunrui='41'")), 1)
                       Assert.Equal(3L, Scalar("SELECT intProcess FROM dat_MenuState WHERE intMenuID=10"))
                       Dim m As EW.frmMainmenu = Forms.frmMainmenu
                       For Each item As String In {"SuryoKeisan", "KiridoMorido", "Shikinarashi", "JyudanRyuyo", "ZentaiSuryo", "Honkoji"}
                           Assert.True(m.mnuView.DropDownItems(item).Enabled, item)
                       Next
                   End Sub)
    End Sub

    <Fact>
    Public Sub RightLinkEndsWhereTheCurveComesBackAndIsSaved()
        OnUiThread(Sub()
                       Dim f As EW.frmJyudanRyuyou = OpenAfterK()
                       Using Answers(True, DialogResult.Yes, DialogResult.No)
                           ' No.1 (234 m³ at 20 m): the curve is back at 234 between No.7 (420) and No.8 (220)
                           f.PointClick(1)
                           f.btnRR.PerformClick()
                           ' 終了 without the after-calculation
                           f.btnEnd.PerformClick()
                       End Using
                       ' 140 + 20 × (420 − 234) / (420 − 220) = 158.6 m, a new point; 138.6 m > BD 100 m, so 自動 gives DT
                       Assert.Equal("1 0 2 D 20 138.6 No.1", Link("lngJyunban=2"))
                       Assert.StartsWith("0 1  D 158.6  仮想点", Link("intRyuyoNo2=1"))
                       Assert.Equal(2L, Scalar("SELECT intProcess FROM dat_MenuState WHERE intMenuID=10"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub LinkOverTheFillFromStep8IsWrittenByTheAfterCalculation()
        OnUiThread(Sub()
                       NewFile(0)
                       SeedCutAndFillVolumes()
                       Calculate()
                       Forms.frmMainmenu.btnJyudanRyuyo.PerformClick()
                       Dim f As EW.frmJyudanRyuyou = Forms.frmJyudanRyuyou
                       Using a As FilterAnswers = Answers(True, DialogResult.Yes, DialogResult.Yes)
                           f.PointClick(0)
                           f.btnRR.PerformClick()
                           f.btnEnd.PerformClick()
                           ' cut and fill agree now (549 + the 151 short = 700), so no check table comes up
                           Assert.Equal(2, a.Texts.Count)
                       End Using
                       ' No.0 → where the curve is back at 0 (134.9 m): DT, all the cut (砂質土 396, 粘性土 153); 151 m³ short
                       Assert.Equal({"2 1 72.7 396 153 0", "4 0 0 151 0 0"}, Query("SELECT bytRyuyoKubun, bytRyuyoBango, ROUND(sngUnpanKyori, 1), sngDoryo11, sngDoryo12, sngDoryo13 FROM dat_RyuyoKankeiItiran ORDER BY bytRyuyoKubun").Rows.Cast(Of DataRow)().Select(Function(r) String.Join(" ", r.ItemArray)))
                   End Sub)
    End Sub

    <Fact>
    Public Sub LinkWithinBulldozerRangeIsBdAndAPointLinksOnce()
        OnUiThread(Sub()
                       Dim f As EW.frmJyudanRyuyou = OpenAfterK()
                       Using a As FilterAnswers = Answers(True, DialogResult.OK)
                           ' the balance points K set 100 m apart at the same volume (36.05 m and 136.05 m)
                           f.PointClick(2)
                           f.btnRR.PerformClick()
                           Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM dat_JyudanRyuyo_Tmp WHERE intRyuyoNo1=1 AND bytRyuyoHou=1 AND strBDZ='B'"))
                           Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM dat_JyudanRyuyo_Tmp WHERE intRyuyoNo2=1 AND bytSokutenKubun=1"))
                           f.PointClick(2)
                           f.btnRR.PerformClick()
                           Assert.Equal({"既に流用が設定されています。"}, a.Texts)
                           Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM dat_JyudanRyuyo_Tmp WHERE intRyuyoNo1>0"))
                       End Using
                   End Sub)
    End Sub

    <Fact>
    Public Sub CancellingALinkTakesItsNewEndPointAway()
        OnUiThread(Sub()
                       Dim f As EW.frmJyudanRyuyou = OpenAfterK()
                       Using Answers(True)
                           f.PointClick(1)
                           f.btnRR.PerformClick()
                           Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM dat_JyudanRyuyo_Tmp WHERE bytSokutenKubun=2"))
                           f.PointClick(1)
                           f.btnRCancel.PerformClick()
                       End Using
                       Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM dat_JyudanRyuyo_Tmp WHERE bytSokutenKubun=2 OR intRyuyoNo1>0 OR intRyuyoNo2>0"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub ReturningFromTheCheckTableLeavesStep10Undone()
        OnUiThread(Sub()
                       Dim f As EW.frmJyudanRyuyou = OpenAfterK()
                       Using Answers(False, DialogResult.Yes, DialogResult.Yes)
                           f.btnEnd.PerformClick()
                       End Using
                       Assert.Equal(2L, Scalar("SELECT intProcess FROM dat_MenuState WHERE intMenuID=10"))
                       Assert.False(Forms.frmMainmenu.mnuView.DropDownItems("Honkoji").Enabled)
                       Assert.True(Forms.frmMainmenu.btnJyudanRyuyo.Enabled)
                   End Sub)
    End Sub

    <Fact>
    Public Sub RangeDialogNarrowsTheShownStations()
        OnUiThread(Sub()
                       Dim f As EW.frmJyudanRyuyou = OpenAfterK()
                       Using a As FilterAnswers = Answers(True)
                           a.Dialogs = Sub(d)
                                           Dim j As EW.frmJyuset = CType(d, EW.frmJyuset)
                                           ' chosen the wrong way round: No.5 … No.2
                                           j.CSComboBox0.SelectedIndex = 5
                                           j.CSComboBox1.SelectedIndex = 2
                                           j.Button1.PerformClick()
                                       End Sub
                           f.btnHani.PerformClick()
                       End Using
                       ' No.2, No.3, No.4, No.5
                       Assert.Equal(4, f.PicMain.Controls.Count)
                   End Sub)
    End Sub

    ''' <summary>
    ''' Answers the message boxes shown on this thread while it lives through a MessageAnswers of its
    ''' own (the next reply of the queue; their texts in Texts) and hands every other modal form once
    ''' to Dialogs (e.g. to click its OK button) from a message filter.
    ''' </summary>
    Private Class FilterAnswers
        Implements IMessageFilter, IDisposable

        Private ReadOnly boxes As MessageAnswers
        Private ReadOnly seen As New HashSet(Of Form)
        Friend Dialogs As Action(Of Form)

        Friend Sub New(ByVal ParamArray answers() As DialogResult)
            boxes = New MessageAnswers(answers)
            Application.AddMessageFilter(Me)
        End Sub

        Friend ReadOnly Property Texts As List(Of String)
            Get
                Return boxes.Texts
            End Get
        End Property

        Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                If f.Visible AndAlso f.Modal AndAlso f.DialogResult = DialogResult.None AndAlso f.GetType().Name <> "MessageBoxForm" AndAlso Dialogs IsNot Nothing AndAlso seen.Add(f) Then Dialogs(f)
            Next
            Return False
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Application.RemoveMessageFilter(Me)
            boxes.Dispose()
        End Sub

    End Class

End Class
