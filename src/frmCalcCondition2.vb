' Lets the user build an ordered list by moving entries one at a time between Lst選択土質名 and
' Lst順位決定, each paired with an ID list that is kept index-aligned with it. The move buttons and
' double-clicks all go through loKeisan_ListMove, which transfers the selected name and its ID,
' then repairs the selection and the button states. btn終了 accepts only once every entry has been
' moved, then sets loResult and loCnt for the caller and re-enables the controls of
' frmCalcCondition; btnキャンセル re-enables them without setting loResult.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmCalcCondition2
	Inherits System.Windows.Forms.Form

    '土質流用優先順位設定フォーム

    Protected Friend loResult As Boolean	'OK:True, Calcel:False
    ''' <summary>
    ''' Set only on a completed close, to the count of Lst順位決定 minus one, so three ranked entries
    ''' give 2.
    ''' </summary>
    Protected Friend loCnt As Integer	'loCntには有効な土質数が返ってくる

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Shown only as a modal dialog (the caller clears MdiParent); Mono keeps a cleared MDI child's location handler, which then fails.
        frmMother.Show()
    End Sub

    Private Sub frmCalcCondition2_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        '生成したウィンドウを変更します
        WindowChenge(Me)
    End Sub
    ''' <summary>
    ''' A button starts disabled when its source list is empty, and the first item is selected so a
    ''' move has a target, preferring Lst選択土質名 when both lists have entries.
    ''' </summary>
    Private Sub frmCalcCondition2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        If Lst選択土質名.Items.Count = 0 Then
            btn設定.Enabled = False
        End If
        If Lst順位決定.Items.Count = 0 Then
            btn戻す.Enabled = False
        End If

        If Lst選択土質名.Items.Count = 0 Then
            If Lst順位決定.Items.Count = 0 Then
            Else
                Lst順位決定.SelectedIndex = 0
            End If
        Else
            Lst選択土質名.SelectedIndex = 0
        End If

        '生成したウィンドウを中心に表示します
        WindowPOsi(Me)
    End Sub
    ''' <summary>
    ''' Index 0 moves the selected entry from Lst選択土質名 to the end of Lst順位決定, and 1 moves it back;
    ''' because entries are appended, the order of the moves becomes the ranking.
    ''' </summary>
    Sub loKeisan_ListMove(ByRef Index As Short)
        Select Case Index
            '---[選択土質名(Lst選択土質名)]-------------------------------------------------
            Case 0
                If Lst選択土質名.SelectedIndex = -1 Then Exit Sub

                Lst順位決定.Items.Add(Lst選択土質名.SelectedItem)
                Lst順位決定_ID.Items.Add(Lst選択土質_ID.Items.Item(Lst選択土質名.SelectedIndex))

                ' The ID is removed before the name because both removals use
                ' Lst選択土質名.SelectedIndex, which no longer points at the moved entry once its name
                ' is gone.
                Lst選択土質_ID.Items.RemoveAt(Lst選択土質名.SelectedIndex)
                Lst選択土質名.Items.RemoveAt(Lst選択土質名.SelectedIndex)
                '--------------------------------------------------------------------------
                '---[Lst順位決定]--------------------------------------------------------------
            Case 1
                If Lst順位決定.SelectedIndex = -1 Then Exit Sub

                Lst選択土質名.Items.Add(Lst順位決定.SelectedItem)
                Lst選択土質_ID.Items.Add(Lst順位決定_ID.Items.Item(Lst順位決定.SelectedIndex))

                Lst順位決定_ID.Items.RemoveAt(Lst順位決定.SelectedIndex)
                Lst順位決定.Items.RemoveAt(Lst順位決定.SelectedIndex)
        End Select
        '--------------------------------------------------------------------------

        If Lst選択土質名.SelectedIndex = -1 Then
            If Lst選択土質名.Items.Count > 0 Then
                Lst選択土質名.SelectedIndex = 0
            End If
        End If
        If Lst順位決定.SelectedIndex = -1 Then
            If Lst順位決定.Items.Count > 0 Then
                Lst順位決定.SelectedIndex = 0
            End If
        End If

        ' A button is enabled exactly when its source list has entries; for example, moving the
        ' last of two entries into Lst順位決定 disables btn設定 and selects the first ranked entry.
        If Lst選択土質名.Items.Count = 0 Then
            btn設定.Enabled = False
            Lst順位決定.SelectedIndex = 0
        Else
            btn設定.Enabled = True
        End If
        If Lst順位決定.Items.Count = 0 Then
            btn戻す.Enabled = False
            Lst選択土質名.SelectedIndex = 0
        Else
            btn戻す.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Records whether any move was requested, so btnキャンセル asks for confirmation only after a
    ''' change.
    ''' </summary>
    Dim isUpdate As Boolean = False
    Private Sub btn設定_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn設定.Click
        isUpdate = True
        Dim Ind As Short = 0
        loKeisan_ListMove(Ind)
    End Sub
    Private Sub btn戻す_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn戻す.Click
        isUpdate = True
        Dim Ind As Short = 1
        loKeisan_ListMove(Ind)
    End Sub
    Private Sub btn終了_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn終了.Click
        '土質流用優先順位の設定の完了を表す
        frmCalcCondition.lotouchCheckFlag()

        ' Accepted only when Lst選択土質名 is empty, meaning every entry has been ranked; otherwise a
        ' message says whether nothing or only part of the list has been moved.
        If Lst選択土質名.Items.Count = 0 Then
            frmCalcCondition.grp全般.Enabled = True
            frmCalcCondition.grp盛土条件.Enabled = True
            frmCalcCondition.grp残土条件_1.Enabled = True
            frmCalcCondition.grp不足土条件.Enabled = True
            frmCalcCondition.btn優先順位.Enabled = True
            frmCalcCondition.btn終了.Enabled = True
            frmCalcCondition.btnキャンセル.Enabled = True
            frmCalcCondition.VScroll_Renamed.Enabled = True
            frmCalcCondition.Enabled = True

            loResult = True
            loCnt = Lst順位決定.Items.Count - 1
            Me.Close()
        Else
            If Lst順位決定.Items.Count = 0 Then
                MsgBox("優先順位の変更が行われていません。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Else
                If Lst選択土質名.Items.Count <> 0 And Lst順位決定.Items.Count <> 0 Then
                    MsgBox("優先順位の変更の途中での適用はできません。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                End If
            End If
        End If

    End Sub
    Private Sub btnキャンセル_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnキャンセル.Click

        ' With no move the dialog closes at once; declining the prompt keeps it open with both
        ' lists unchanged.
        If isUpdate Then
            If MsgBoxResult.Yes <> MsgBox("優先順位の設定の変更をキャンセルします。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) Then Exit Sub
        End If

        frmCalcCondition.grp全般.Enabled = True
        frmCalcCondition.grp盛土条件.Enabled = True
        frmCalcCondition.grp残土条件_1.Enabled = True
        frmCalcCondition.grp不足土条件.Enabled = True
        frmCalcCondition.btn優先順位.Enabled = True
        frmCalcCondition.btn終了.Enabled = True
        frmCalcCondition.btnキャンセル.Enabled = True
        frmCalcCondition.VScroll_Renamed.Enabled = True

        ' loResult is not touched here, so the caller sees False unless it was set earlier.
        frmCalcCondition.Enabled = True

        Me.Close()
    End Sub

    Private Sub Lst順位決定_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lst順位決定.DoubleClick
        isUpdate = True
        ' The count check skips the click on an empty list, and loKeisan_ListMove also ignores a
        ' list with no selection.
        If Lst順位決定.Items.Count > 0 Then btn戻す.PerformClick()
    End Sub

    Private Sub Lst選択土質名_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lst選択土質名.DoubleClick
        isUpdate = True
        If Lst選択土質名.Items.Count > 0 Then btn設定.PerformClick()
    End Sub
End Class
