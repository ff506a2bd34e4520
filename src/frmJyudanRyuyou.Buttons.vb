' Lets the user step through the rows of rsJyudan one selectable point at a time, and handles the
' form's edit buttons, timers, arrow keys, resizing and closing. NextSokuten and PreviousSokuten
' are shared by the arrow keys, by the mouse-down handlers of btnMigi and btnHidari, and by the
' Timer1 and Timer2 ticks, so holding a button keeps stepping until mouse-up turns the timer off.
' When the next point lies outside the range bounded by intStartPoint and intEndPoint, the range
' is shifted by one distinct lngZhyouX step and redrawn through Load_point before PointClick
' selects the point. The flags isUpdate, blnSyuryoflg and FormCloseMode carry state between the
' edit buttons, the end and cancel buttons, and the FormClosing and FormClosed handlers.
Partial Public Class frmJyudanRyuyou
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------
    '   機能：次へボタン押下の処理
    '   引数：なし
    '   戻値：なし
    '------------------------------------------------------------------
    Private Sub NextSokuten()

        Try
            Dim J As Integer
            Dim MinZurasi As Integer
            Dim MaxZurasi As Integer

            ' The last row has no successor, so stepping forward stops here and intCurPoint is
            ' left unchanged.
            If intCurPoint = rsJyudan.Rows.Count - 1 Then
                Exit Sub
            End If

            ' Scans forward and stops at the first selectable row; if no row qualifies, nothing is
            ' selected or redrawn.
            For J = intCurPoint + 1 To rsJyudan.Rows.Count - 1

                ' A row is selectable when strBDZ is empty or DBNull, or when intRyuyoNo1 or
                ' intRyuyoNo2, turned into text, sorts after "0". These are string comparisons, so
                ' "5" and "12" pass while "" and "0" do not.
                With rsJyudan.Rows(J)
                    '仮想点でない場合
                    If ("" & .Item("strBDZ") = "" Or IsDBNull(.Item("strBDZ"))) Or "" & .Item("intRyuyoNo1") > "0" Or "" & .Item("intRyuyoNo2") > "0" Then

                        ' The chosen row lies past the last shown point, so the shown range is
                        ' moved right before the row is selected.
                        If J > intEndPoint Then
                            ' From the current last shown row, the forward scan finds the first
                            ' later row that is not named as a virtual point and has a different
                            ' lngZhyouX, and makes it the new right bound. For example, with
                            ' values 100, 100, 120 starting at an intEndPoint of 100, intMaxZhyouX
                            ' becomes 120. If no such row exists, intMaxZhyouX keeps its earlier
                            ' value.
                            With rsJyudan.Rows(intEndPoint)
                                MinZurasi = .Item("lngZhyouX")
                                For I As Integer = intEndPoint + 1 To rsJyudan.Rows.Count() - 1
                                    With rsJyudan.Rows(I)
                                        If Not (.Item("strSokutenMei") Like "*仮想点*") And .Item("lngZhyouX") <> MinZurasi Then
                                            intMaxZhyouX = .Item("lngZhyouX")
                                            Exit For
                                        End If
                                    End With
                                Next
                            End With
                            ' The same scan from intStartPoint moves the left bound forward by one
                            ' distinct lngZhyouX, so both ends of the range shift together.
                            With rsJyudan.Rows(intStartPoint)
                                MinZurasi = .Item("lngZhyouX")
                                For I As Integer = intStartPoint + 1 To rsJyudan.Rows.Count() - 1
                                    With rsJyudan.Rows(I)
                                        If Not (.Item("strSokutenMei") Like "*仮想点*") And .Item("lngZhyouX") <> MinZurasi Then
                                            intMinZhyouX = .Item("lngZhyouX")
                                            Exit For
                                        End If
                                    End With
                                Next
                            End With

                            ' Redraws with the new bounds and a third argument of 0. intEndPoint
                            ' is checked again afterwards because the redrawn range may still end
                            ' before J.
                            Load_point(intMinZhyouX, intMaxZhyouX, 0)

                            ' If the redrawn range still does not reach J, the selection falls
                            ' back to its last shown point, so the selected point lies inside the
                            ' shown range.
                            If intEndPoint < J Then
                                J = intEndPoint
                            End If
                        End If

                        ' PointClick receives the chosen row index, and Exit For makes sure only
                        ' the first selectable row is taken.
                        Call PointClick(J)
                        Exit For
                    End If

                End With
            Next

        Catch ex As Exception
            ' Any failure in the scan or the redraw is reported with the Err number and
            ' description instead of escaping the key, button or timer handler that called this
            ' routine.
            MsgBox("予期せぬエラーです。" & vbCrLf & "エラーコード：" & Str(Err.Number) & vbCrLf & Err.Description, MsgBoxStyle.Exclamation, "エラー")
        End Try
    End Sub


    '------------------------------------------------------------------
    '   機能：前へボタン押下の処理
    '   引数：なし
    '   戻値：なし
    '------------------------------------------------------------------
    Sub PreviousSokuten()

        Try
            Dim J As Integer
            Dim MinZurasi As Integer
            Dim MaxZurasi As Integer


            ' Row 0 has no predecessor, so stepping back stops here.
            If intCurPoint = 0 Then
                Exit Sub
            End If

            ' Mirrors NextSokuten in reverse, using the same rule for selectable rows and taking
            ' the first match below intCurPoint.
            For J = intCurPoint - 1 To 0 Step -1

                With rsJyudan.Rows(J)
                    '仮想点でない場合
                    If ("" & .Item("strBDZ") = "" Or IsDBNull(.Item("strBDZ"))) Or "" & .Item("intRyuyoNo1") > "0" Or "" & .Item("intRyuyoNo2") > "0" Then

                        '画面最初に表示している測点の前の測点をクリックした場合

                        If J < intStartPoint Then

                            ' The backward scan from intStartPoint picks the nearest earlier
                            ' non-virtual row with a different lngZhyouX as the new left bound.
                            ' For example, with a start row at 100 preceded by 100 and then 80,
                            ' the 100 is skipped and intMinZhyouX becomes 80.
                            With rsJyudan.Rows(intStartPoint)
                                MinZurasi = .Item("lngZhyouX")
                                For I As Integer = intStartPoint - 1 To 0 Step -1
                                    With rsJyudan.Rows(I)
                                        If Not (.Item("strSokutenMei") Like "*仮想点*") And .Item("lngZhyouX") <> MinZurasi Then
                                            intMinZhyouX = .Item("lngZhyouX")
                                            Exit For
                                        End If
                                    End With
                                Next
                            End With

                            ' The right bound moves back by one distinct lngZhyouX in the same
                            ' way, so both ends shift left together.
                            With rsJyudan.Rows(intEndPoint)
                                MinZurasi = .Item("lngZhyouX")
                                For I As Integer = intEndPoint - 1 To 0 Step -1
                                    With rsJyudan.Rows(I)
                                        If Not (.Item("strSokutenMei") Like "*仮想点*") And .Item("lngZhyouX") <> MinZurasi Then
                                            intMaxZhyouX = .Item("lngZhyouX")
                                            Exit For
                                        End If
                                    End With
                                Next
                            End With

                            ' Redraws with the new bounds. intStartPoint is checked again
                            ' afterwards because the redrawn range may still begin after J.
                            Load_point(intMinZhyouX, intMaxZhyouX, 0)

                            ' When J lies before the redrawn range, the selection is clamped to
                            ' the first shown point.
                            If intStartPoint > J Then
                                J = intStartPoint
                            End If
                        End If

                        Call PointClick(J)
                        Exit For
                    End If

                End With
            Next

        Catch ex As Exception
            MsgBox("予期せぬエラーです。" & vbCrLf & "エラーコード：" & Str(Err.Number) & vbCrLf & Err.Description, MsgBoxStyle.Exclamation, "エラー")
        End Try
    End Sub

    '------------------------------------------------------------------
    '   機能：ＢＤＤＴフラグ書き込みへ（右クリック）の処理
    '   引数：なし
    '   戻値：なし
    '------------------------------------------------------------------
    Private Sub btnRR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRR.Click
        ' The data is flagged as changed before the edit, so btnCancel_Click later asks for
        ' confirmation. Focus then goes back to PicMain, away from the clicked button.
        isUpdate = True
        Call Ryuyo_right()
        PicMain.Focus()
    End Sub

    '------------------------------------------------------------------
    '   機能：流用をすべて解消の処理
    '   引数：なし
    '   戻値：なし
    '------------------------------------------------------------------
    Private Sub btnRyuyoAllCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRyuyoAllCancel.Click

        ' Nothing is changed or flagged unless the user answers Yes.
        If MessageBox.Show("全部の流用を取り消します。よろしいですか？", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
            PicMain.Focus()
            Exit Sub
        End If

        ' The flag is set only after confirmation, so declining leaves the cancel prompt's state
        ' as it was.
        isUpdate = True
        Call RyuyoAllCancel()
        PicMain.Focus()

    End Sub

    '------------------------------------------------------------------
    '   機能：BDDTフラグ書き込みへ（左クリック）の処理
    '   引数：なし
    '   戻値：なし
    '------------------------------------------------------------------
    Private Sub btnRL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRL.Click
        ' Follows the same pattern as btnRR_Click: flag the change, apply it, then return focus.
        isUpdate = True
        Call Ryuyo_Left()
        PicMain.Focus()
    End Sub

    '------------------------------------------------------------------
    '   機能：タイマーイベント
    '   引数：なし
    '   戻値：なし
    '------------------------------------------------------------------
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Runs repeatedly while btnMigi is held, because its MouseDown enables Timer1 and its
        ' MouseUp disables it.
        Call NextSokuten()
    End Sub

    ''' <summary>
    ''' Left steps backward and Right steps forward. Setting IsInputKey marks them as input keys, so
    ''' they are delivered as key presses rather than used for focus navigation.
    ''' </summary>
    Private Sub SubPreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles MyBase.PreviewKeyDown
        Select Case e.KeyCode
            Case Keys.Left
                Call PreviousSokuten()
                e.IsInputKey = True
            Case Keys.Right
                Call NextSokuten()
                e.IsInputKey = True
        End Select
    End Sub

    '******************************************************************************
    '   機能：フォームのサイズ変更イベントの処理
    '   引数：なし
    '   戻値：なし
    '******************************************************************************
    Private Sub frmJyudanRyuyou_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        '最大化されたら画像の大きさを変える
        If IsLoad And (Me.WindowState = FormWindowState.Maximized Or Me.WindowState = FormWindowState.Normal) Then
            ' IsLoad keeps this from running before loading finishes, and a minimized window is
            ' skipped. The range from intJyunbanSt to intJyunbanEn is redrawn with a third
            ' argument of 1, and the current point is then selected again on the redrawn picture.
            Call Load_point(intJyunbanSt, intJyunbanEn, 1)

            Call PointClick(intCurPoint)
        End If

    End Sub

    '******************************************************************************
    '   機能：ＢＤＤＴフラグ修正の処理
    '   引数：なし
    '   戻値：なし
    '******************************************************************************
    Private Sub btnRHenko_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRHenko.Click
        ' Follows the same flag, apply and refocus pattern as the other edit buttons.
        isUpdate = True
        Call Ryuyo_Change()
        PicMain.Focus()
    End Sub


    '******************************************************************************
    '   機能：ＢＤＤＴフラグキャンセルの処理
    '   引数：なし
    '   戻値：なし
    '******************************************************************************
    Private Sub btnRCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRCancel.Click
        ' Also marks the data as changed, so a later cancel still asks for confirmation.
        isUpdate = True
        Call RyuyoCancel()
        PicMain.Focus()

    End Sub


    '******************************************************************************
    '   機能：初期表示の処理
    '   引数：
    '   戻値：
    '******************************************************************************
    Private Sub btnInitDsp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInitDsp.Click
        ' Redraws with bounds 0 and 0 and then reselects intCurPoint. isUpdate is left alone
        ' because no data is edited.
        Call Load_point(0, 0, 0)
        Call PointClick(intCurPoint)
        PicMain.Focus()
    End Sub

    '------------------------------------------------------------------
    '   機能：終了ボタン押下の処理
    '   引数：なし
    '   戻値：なし
    '------------------------------------------------------------------
    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click

        '終了確認
        If vbYes <> MsgBox("縦断流用設定データを（更新）保存し終了します。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) Then
            ' Declining leaves the form open with nothing saved.
            Exit Sub
        End If

        ' The Chk_RYUYO validation is skipped when jyudanRyuyo_ABORT is set. Otherwise a failed
        ' check lets the user either stop here or save anyway.
        If jyudanRyuyo_ABORT = False Then
            If Chk_RYUYO() = False Then
                If vbNo = MsgBox("流用設定に誤りがある可能性があります。処理を続行しますか？", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, My.Application.Info.Title) Then
                    Exit Sub
                End If
            End If
        End If

        ' Set before saving so that btnCancel_Click does not prompt again and FormClosed offers
        ' the follow-up calculation.
        blnSyuryoflg = True

        Call SaveData()
        ' FormCloseMode 1 tells FormClosing to let this close go through. It is reset to 0
        ' afterwards, so a later close from the title bar is again routed through btnCancel.
        FormCloseMode = 1

        Me.Close()

        FormCloseMode = 0

    End Sub

    '------------------------------------------------------------------
    '   機能：キャンセルボタン押下の処理
    '   引数：なし
    '   戻値：なし
    '------------------------------------------------------------------
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' The prompt appears only after an edit, and not once ending has begun or while LOAD_FLG
        ' is set. A Yes answer falls through to closing.
        If isUpdate And Not blnSyuryoflg And Not LOAD_FLG Then
            Select Case MsgBox("縦断流用設定データをキャンセルします。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title)
                Case MsgBoxResult.Yes
                Case MsgBoxResult.No
                    Exit Sub
            End Select
        End If

        Call mouseCursorWait()

        ' Uses the same close sequence as btnEnd_Click but without SaveData, so any edits are
        ' discarded.
        FormCloseMode = 1

        Me.Close()

        FormCloseMode = 0

    End Sub
    '------------------------------------------------------------------
    '   機能：フォームのクローズ時の処理
    '   引数：なし
    '   戻値：なし
    '------------------------------------------------------------------
    Private Sub frmJyudanRyuyou_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' A close not started by the end or cancel buttons, and without isAbort set, is cancelled
        ' and replayed through btnCancel, whose handler confirms and closes again with
        ' FormCloseMode 1. The form is made visible first because PerformClick does nothing on a
        ' button that cannot be selected.
        If FormCloseMode = 0 And isAbort = False Then
            If Me.Visible = False Then Me.Visible = True
            btnCancel.PerformClick()
            e.Cancel = True
        Else
            Call WindowChenge(Me)
        End If

    End Sub
    '------------------------------------------------------------------
    '   機能：フォームのクローズ時の処理　その２
    '   引数：なし
    '   戻値：なし
    '------------------------------------------------------------------
    Private Sub frmJyudanRyuyou_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The database connection is released before any follow-up calculation runs.
        MyDB.Close()
        MyDB.Dispose()
        MyBase.Dispose()

        ' The follow-up calculation is offered only when the form was ended with btnEnd. DoEvents
        ' lets the dialog disappear before the calculation starts.
        If blnSyuryoflg Then
            If vbYes = MsgBox("後計算を開始します。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) Then
                System.Windows.Forms.Application.DoEvents()
                Dim cls_K As New ClsKeisan
                Call cls_K.Main_Atokeisan()
            End If
        End If

        ' The main menu is shown after every close, whichever button ended the form.
        Call mouseCursorWait()
        Call frmMainmenu.Show()

    End Sub
    '------------------------------------------------------------------
    '   機能：タイマーイベント
    '   引数：なし
    '   戻値：なし
    '------------------------------------------------------------------
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Counterpart of Timer1_Tick, stepping backward while btnHidari is held.
        Call PreviousSokuten()
    End Sub

    '------------------------------------------------------------------
    '   機能：マウスダウンされた場合のイベント
    '   引数：なし
    '   戻値：なし
    '------------------------------------------------------------------
    Private Sub btnMigi_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnMigi.MouseDown

        'マウスクリックで次の測点が動くよう修正 
        Call NextSokuten()
        ' One step happens at once on the press, and the timer then adds further steps until
        ' MouseUp.
        Timer1.Enabled = True

    End Sub

    '------------------------------------------------------------------
    '   機能：マウスアップされた場合のイベント
    '   引数：なし
    '   戻値：なし
    '------------------------------------------------------------------
    Private Sub btnMigi_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnMigi.MouseUp

        ' Stops the repeat and returns focus to the picture.
        Timer1.Enabled = False
        PicMain.Focus()

    End Sub

    '------------------------------------------------------------------
    '   機能：マウスダウンされた場合のイベント
    '   引数：なし
    '   戻値：なし
    '------------------------------------------------------------------
    Private Sub btnHidari_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnHidari.MouseDown

        'マウスクリックで前の測点が動くよう修正 
        Call PreviousSokuten()
        ' One immediate step back, then repeated steps from Timer2 until MouseUp.
        Timer2.Enabled = True

    End Sub

    '------------------------------------------------------------------
    '   機能：マウスアップされた場合のイベント
    '   引数：なし
    '   戻値：なし
    '------------------------------------------------------------------
    Private Sub btnHidari_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnHidari.MouseUp

        Timer2.Enabled = False
        PicMain.Focus()
    End Sub

End Class
