'UPGRADE_NOTE: Namespace ステートメントは、既定の名前空間を変更するために追加されました。新しい名前空間名を反映 するには、コードで実行するアップグレードの後に参照プロパティを更新する必要があります。
Imports CoreLib10.sdmCommon
Imports CoreLib10.sdmCommon2

Imports System.Data.OleDb
Imports System.Runtime.InteropServices

Imports CoreLib10.ModPrt
Imports CoreLib10.sdmRptHyoshi
Imports CoreLib10.sdmRptJoken
Imports CoreLib10.sdmRptShikinarashi
Imports CoreLib10.sdmRptJudanryuyo
Imports CoreLib10.sdmRealDlgBase

''' <summary>
''' Lets the user pick which earthwork reports to print and in what order, then prints them one
''' after another. On load it fills udtOrder with the report list for the current DataMode (fifteen
''' entries for mode 0, three for mode 1). It binds the numbered buttons and labels to that list by
''' index, and disables buttons whose access level is not allowed by the menu state or by the
''' calculation conditions read from Tmp.ewj. Each click toggles a button's color, and the new color
''' decides whether the entry takes the next selection number or gives its number up, with higher
''' numbers closing the gap; the labels show those numbers. Execute asks for a printer, then calls
''' parseDoPrint for each selected entry in ascending number order until prnCanFlag reports a
''' cancel, and a close request that arrives while FormCloseMode is still 0 is turned into a
''' confirmed Cancel.
''' </summary>
Friend Class frmLetsPrintSel
    
       '実行（印刷）実行時にFORMを閉じる要求が来たときの動作場合分け
    Private FormCloseMode As Integer = 0    'OK:1 キャンセル:2（検索:3）
    '定数宣言
    Private Const MAX_DOURO As Short = 15
    Private Const MAX_KASEN As Short = 3
    ''' <summary>
    ''' Size of udtOrder: slots 0 to 14, which the fixed loops over 0 To 14 in the mode-0 code rely
    ''' on.
    ''' </summary>
    Private Const MAX_SHEET As Short = 15

    'ボタンカラー
    Private ReadOnly CLR_BTN_BACK_NORM As Color = System.Drawing.Color.Aquamarine
    ''' <summary>
    ''' The back color doubles as the selection state: a button showing CLR_BTN_BACK_PUSH counts as
    ''' selected, and pushSheetBtn, btnAllSelect and btnAllCancel read BackColor to decide what to
    ''' do, so the two back colors must stay different.
    ''' </summary>
    Private ReadOnly CLR_BTN_BACK_PUSH As Color = System.Drawing.Color.LightSalmon
    Private ReadOnly CLR_BTN_FORE_NORM As Color = System.Drawing.Color.Black
    Private ReadOnly CLR_BTN_FORE_PUSH As Color = System.Drawing.Color.Black
    '帳票用レコードセット
    Private udtOrder(MAX_SHEET - 1) As sdmCommon.SHEET_ORDER
    'ボタンコントロール配列
    Private btnsArrayA() As Button
    ''' <summary>
    ''' Filled in Load from the controls named btn_A_Rpt and btn_B_Rpt. A button's position in these
    ''' arrays is used as its index into udtOrder, so the array order must match the list built in
    ''' init_DoPrintSel.
    ''' </summary>
    Private btnsArrayB() As Button
    'ラベルコントロール配列
    Private lblsArrayA() As Label
    ''' <summary>
    ''' Number labels beside each button, indexed the same way as the button arrays;
    ''' drawSelectNumber writes each entry's selection number into them.
    ''' </summary>
    Private lblsArrayB() As Label


    'プリント選択　初期設定
    '目的：一枚も選択されていない状態を設定する
    Public Function init_DoPrintSel() As Short
        Dim i As Short
        ' Every entry starts with intUsrOrder 0, meaning not selected. intID is what parseDoPrint
        ' dispatches on, intDefOrder is the position used by the easy-create button (0 keeps an
        ' entry out of it), and intActLvl picks the access check in drawSheetList. Names are
        ' padded with full-width spaces so the button texts line up. Mode 1 writes only slots 0 to
        ' 2 and leaves the rest untouched.
        Select Case DataMode
            Case 0
                i = 0

                udtOrder(i).intID = 1
                udtOrder(i).strName = "表紙" & "　　　　　　　　　"
                udtOrder(i).intDefOrder = 1
                udtOrder(i).intUsrOrder = 0
                udtOrder(i).intActLvl = 10

                i = i + 1
                udtOrder(i).intID = 2
                udtOrder(i).strName = "計算及び積算条件の設定"
                udtOrder(i).intDefOrder = 2
                udtOrder(i).intUsrOrder = 0
                udtOrder(i).intActLvl = 10

                i = i + 1
                udtOrder(i).intID = 3
                udtOrder(i).strName = "数量計算総括書" & "　　　　"
                udtOrder(i).intDefOrder = 3
                udtOrder(i).intUsrOrder = 0
                udtOrder(i).intActLvl = 10

                i = i + 1
                udtOrder(i).intID = 4
                udtOrder(i).strName = "切土・盛土発生量集計表"
                udtOrder(i).intDefOrder = 4
                udtOrder(i).intUsrOrder = 0
                udtOrder(i).intActLvl = 40

                i = i + 1
                udtOrder(i).intID = 5
                udtOrder(i).strName = "土量計算書" & "　　　　　　"
                udtOrder(i).intDefOrder = 5
                udtOrder(i).intUsrOrder = 0
                udtOrder(i).intActLvl = 10

                i = i + 1
                udtOrder(i).intID = 6
                udtOrder(i).strName = "偏心距離計算書" & "　　　　"
                udtOrder(i).intDefOrder = 6
                udtOrder(i).intUsrOrder = 0
                udtOrder(i).intActLvl = 30

                i = i + 1
                udtOrder(i).intID = 7
                udtOrder(i).strName = "土積計算調書" & "　　　　　"
                udtOrder(i).intDefOrder = 7
                udtOrder(i).intUsrOrder = 0
                udtOrder(i).intActLvl = 20

                i = i + 1
                udtOrder(i).intID = 8
                udtOrder(i).strName = "切土・盛土土工総括表" & "　"
                udtOrder(i).intDefOrder = 8
                udtOrder(i).intUsrOrder = 0
                udtOrder(i).intActLvl = 20

                i = i + 1
                udtOrder(i).intID = 9
                udtOrder(i).strName = "切土土工内訳書" & "　　　　"
                udtOrder(i).intDefOrder = 9
                udtOrder(i).intUsrOrder = 0
                udtOrder(i).intActLvl = 20

                i = i + 1
                udtOrder(i).intID = 10
                udtOrder(i).strName = "盛土土工内訳書" & "　　　　"
                udtOrder(i).intDefOrder = 10
                udtOrder(i).intUsrOrder = 0
                udtOrder(i).intActLvl = 20

                i = i + 1
                udtOrder(i).intID = 11
                udtOrder(i).strName = "敷均し転圧総括表" & "　　　"
                udtOrder(i).intDefOrder = 11
                udtOrder(i).intUsrOrder = 0
                udtOrder(i).intActLvl = 20

                i = i + 1
                udtOrder(i).intID = 12
                udtOrder(i).strName = "縦断流用関係一覧表" & "　　"
                udtOrder(i).intDefOrder = 12
                udtOrder(i).intUsrOrder = 0
                udtOrder(i).intActLvl = 20

                i = i + 1
                udtOrder(i).intID = 13
                udtOrder(i).strName = "土積図" & "　　　　　　　　"
                udtOrder(i).intDefOrder = 13
                udtOrder(i).intUsrOrder = 0
                udtOrder(i).intActLvl = 20

                i = i + 1
                ' The list has no ID 14, so from here on the slot index and intID no longer match,
                ' and intDefOrder 14 belongs to ID 15.
                udtOrder(i).intID = 15
                udtOrder(i).strName = "本工事費内訳書" & "　　　　"
                udtOrder(i).intDefOrder = 14
                udtOrder(i).intUsrOrder = 0
                udtOrder(i).intActLvl = 20

                i = i + 1
                udtOrder(i).intID = 16
                udtOrder(i).strName = "全体数量計算チェック表"
                ' intDefOrder 0 keeps this check sheet out of easy-create, and btnAllSelect skips
                ' ID 16 as well, so it is printed only when picked by hand.
                udtOrder(i).intDefOrder = 0
                udtOrder(i).intUsrOrder = 0
                udtOrder(i).intActLvl = 20


            ' Mode 1 offers three reports. Their IDs match mode 0, so parseDoPrint prints the same
            ' reports, but intDefOrder is renumbered 1 to 3.
            Case 1
                i = 0

                udtOrder(i).intID = 1
                udtOrder(i).strName = "表紙" & "　　　　　　　　　"
                udtOrder(i).intDefOrder = 1
                udtOrder(i).intUsrOrder = 0
                udtOrder(i).intActLvl = 10

                i = i + 1
                udtOrder(i).intID = 3
                udtOrder(i).strName = "数量計算総括書" & "　　　　"
                udtOrder(i).intDefOrder = 2
                udtOrder(i).intUsrOrder = 0
                udtOrder(i).intActLvl = 10

                i = i + 1
                udtOrder(i).intID = 5
                udtOrder(i).strName = "土量計算書" & "　　　　　　"
                udtOrder(i).intDefOrder = 3
                udtOrder(i).intUsrOrder = 0
                udtOrder(i).intActLvl = 10

        End Select
    End Function

    'プリント選択　ボタンカラーの設定
    '目的：ボタンカラーの設定
    Public Function setColor_DefSheetBtn() As Short
        ' Resets every button of the active mode to the unselected colors and left alignment;
        ' drawSheetList calls this before labelling, so all entries start out unselected.
        Select Case DataMode
            Case 0
                For Each itemBtn As Button In btnsArrayA
                    itemBtn.BackColor = CLR_BTN_BACK_NORM
                    itemBtn.ForeColor = CLR_BTN_FORE_NORM
                    itemBtn.TextAlign = ContentAlignment.MiddleLeft
                Next

            Case 1
                For Each itemBtn As Button In btnsArrayB
                    itemBtn.BackColor = CLR_BTN_BACK_NORM
                    itemBtn.ForeColor = CLR_BTN_FORE_NORM
                    itemBtn.TextAlign = ContentAlignment.MiddleLeft
                Next

        End Select
    End Function

    'プリント選択　ボタンリスト描画
    '目的：ボタンのリストの描画
    Public Function drawSheetList() As Short
        'ポータル用
        Dim PortalStat1 As Short
        Dim PortalStat2 As Short
        '土量計算用
        Dim intHenshinKeijo As Short
        Dim intDosekiKeisan As Short

        Dim i As Short
        Dim strSQL As String
        Dim strCN As String

        ' Reads the calculation conditions from the temporary database under GPath to decide which
        ' optional reports may stay enabled.
        strCN = sdmCommon2.makeConnDBStr("Tmp.ewj", sdmCommon.GPath)

        Using Conn As New OleDbConnection(strCN)
            strSQL = ""
            strSQL = strSQL & "SELECT dat_KeisanJyoken.* From dat_KeisanJyoken "
            strSQL = strSQL & "WHERE "
            ' The single ? is an OleDb positional placeholder, filled by the one parameter added
            ' below (its name plays no part in matching), so only rows for the current PlanMode
            ' are read.
            strSQL = strSQL & "(((dat_KeisanJyoken.bytSekkeijyotai)=?));"

            Using cmd As New OleDbCommand(strSQL, Conn)
                cmd.Parameters.AddWithValue("@bytSekkeijyotai", PlanMode)
                Conn.Open()

                Dim drReader As OleDbDataReader = cmd.ExecuteReader()
                ' Only the first matching row is read.
                If drReader.HasRows Then
                    drReader.Read()
                    If drReader("blnHenshin") = True Then
                        intHenshinKeijo = 1
                    Else
                        intHenshinKeijo = 0
                    End If
                    ' intDosekiKeisan follows the blnKiridoMorido column; it is the flag the
                    ' level-40 check below tests.
                    If drReader("blnKiridoMorido") = True Then
                        intDosekiKeisan = 1
                    Else
                        intDosekiKeisan = 0
                    End If

                    If drReader("blnDosekiKeisan") = True Then

                    End If

                Else

                    ' With no matching row, a level-30 entry is disabled whenever getMenuState
                    ' returns 0, while a level-40 entry depends on the menu state alone.
                    intHenshinKeijo = 0
                    intDosekiKeisan = 1
                End If
            End Using
        End Using

        'ボタンカラーの設定
        setColor_DefSheetBtn()

        Select Case DataMode
            Case 0
                ' The "&" before the hex digit makes that digit the button's access key: index 0
                ' gives "&0 ", index 10 gives "&A " and index 14 gives "&E ", so each of the
                ' fifteen buttons gets its own single-character key.
                For i = 0 To btnsArrayA.GetUpperBound(0)
                    'ボタンの文字列を設定
                    btnsArrayA(i).Text = "&" & Hex(i) & " "    '拡張文字として割り当てる
                    btnsArrayA(i).Text += udtOrder(i).strName
                    'ポータル用
                    Select Case udtOrder(i).intActLvl
                        ' A button is disabled only when getMenuState returns 0 and PortalStat2 is
                        ' not 3; on a nonzero return the button keeps its current Enabled state.
                        ' Levels 10, 30 and 40 check menu 9, and level 20 checks menu 10. Levels
                        ' 30 and 40 also need their flag: with PortalStat2 = 3 but intHenshinKeijo
                        ' = 0, a level-30 button is still disabled.
                        Case 10
                            If getMenuState(PlanMode, 9, PortalStat1, PortalStat2) = 0 Then
                                If PortalStat2 <> 3 Then
                                    btnsArrayA(i).Enabled = False
                                End If
                            End If
                        Case 20
                            If getMenuState(PlanMode, 10, PortalStat1, PortalStat2) = 0 Then
                                If PortalStat2 <> 3 Then
                                    btnsArrayA(i).Enabled = False
                                End If
                            End If
                        Case 30
                            If getMenuState(PlanMode, 9, PortalStat1, PortalStat2) = 0 Then
                                If PortalStat2 <> 3 Or intHenshinKeijo <> 1 Then
                                    btnsArrayA(i).Enabled = False
                                End If
                            End If
                        Case 40
                            If getMenuState(PlanMode, 9, PortalStat1, PortalStat2) = 0 Then
                                If PortalStat2 <> 3 Or intDosekiKeisan <> 1 Then
                                    btnsArrayA(i).Enabled = False
                                End If
                            End If

                    End Select

                    ' Cleared because no entry has a selection number yet.
                    lblsArrayA(i).Text = ""
                Next i
            Case 1
                For i = 0 To btnsArrayB.GetUpperBound(0)

                    'ボタンの文字列を設定
                    btnsArrayB(i).Text = "&" & Hex(i) & " "    '拡張文字として割り当てる
                    btnsArrayB(i).Text += udtOrder(i).strName
                    'ポータル用
                    Select Case udtOrder(i).intActLvl
                        Case 10
                            ' In mode 1 only level 10 is checked, against menu 25. All three
                            ' mode-1 entries have level 10.
                            If getMenuState(PlanMode, 25, PortalStat1, PortalStat2) = 0 Then
                                If PortalStat2 <> 3 Then
                                    btnsArrayB(i).Enabled = False
                                End If
                            End If
                    End Select

                    lblsArrayB(i).Text = ""
                Next i
        End Select
    End Function

    'プリント選択　選択番号描画
    '目的：選択された順番を描画する
    Public Function drawSelectNumber() As Short
        Dim i As Short
        Select Case DataMode
            Case 0

                ' The fixed bound covers all fifteen slots. Str puts a leading space before a
                ' positive number and Trim removes it, so order 3 shows as "3".
                For i = 0 To 14
                    If udtOrder(i).intUsrOrder <> 0 Then
                        lblsArrayA(i).Text = Trim(Str(udtOrder(i).intUsrOrder))
                    Else
                        lblsArrayA(i).Text = ""
                    End If
                Next i
            Case 1
                For i = 0 To 2
                    If udtOrder(i).intUsrOrder <> 0 Then
                        lblsArrayB(i).Text = Trim(Str(udtOrder(i).intUsrOrder))
                    Else
                        lblsArrayB(i).Text = ""
                    End If
                Next i
        End Select
    End Function

    '選択ボタン　プッシュカラー設定
    '目的：押された時の色設定
    Public Function setColor_PushSheetBtn(ByRef sender As Button) As Short
        ' Swaps between the two color pairs. The resulting BackColor is what pushSheetBtn then
        ' reads as the new selection state; both modes behave the same.
        Select Case DataMode
            Case 0
                If sender.BackColor = CLR_BTN_BACK_NORM Then
                    sender.BackColor = CLR_BTN_BACK_PUSH
                    sender.ForeColor = CLR_BTN_FORE_PUSH
                Else
                    sender.BackColor = CLR_BTN_BACK_NORM
                    sender.ForeColor = CLR_BTN_FORE_NORM
                End If
            Case 1
                If sender.BackColor = CLR_BTN_BACK_NORM Then
                    sender.BackColor = CLR_BTN_BACK_PUSH
                    sender.ForeColor = CLR_BTN_FORE_PUSH
                Else
                    sender.BackColor = CLR_BTN_BACK_NORM
                    sender.ForeColor = CLR_BTN_FORE_NORM
                End If
        End Select
    End Function

    '現在選択されている番号の最大数の取得
    '目的：
    Public Function getMaxSelNumber() As Short
        Dim i As Short
        ' Starts at -1 so that any slot beats it. With nothing selected every intUsrOrder is 0,
        ' the result is 0, and the first selected entry gets number 1; with 1 and 2 in use it
        ' returns 2 and the next entry gets 3. Unwritten mode-1 slots hold 0 and do not affect the
        ' result.
        getMaxSelNumber = -1    '1から始まるため

        For i = 0 To 14
            If udtOrder(i).intUsrOrder > getMaxSelNumber Then
                getMaxSelNumber = udtOrder(i).intUsrOrder
            End If
        Next
    End Function

    'シート選択テーブル　繰り上げ
    '目的：ボタンを押した時に他のボタンをずらす必要があればずらす
    Public Function setSheetTbl_Modify(ByVal intNo As Short) As Short
        Dim i As Short
        ' Closes the gap left by a number being given up: with orders 1, 2, 3 and intNo = 2, the
        ' entry holding 3 becomes 2. The entry holding intNo itself is not changed here;
        ' pushSheetBtn clears it afterwards.
        For i = 0 To 14
            If udtOrder(i).intUsrOrder > intNo Then
                udtOrder(i).intUsrOrder = udtOrder(i).intUsrOrder - 1
            End If
        Next
    End Function

    'シート選択ボタン　押された
    '目的：ボタンを押した時の動作
    Public Function pushSheetBtn(ByVal sender As System.Windows.Forms.Button) As Short
        ' The color must be toggled first, because the new color decides which branch runs below.
        setColor_PushSheetBtn(sender)

        Select Case DataMode
            Case 0
                Dim i As Integer
                Dim iMax As Short
                ' Maps the clicked button to its udtOrder slot by its position in btnsArrayA; the
                ' lookup returns -1 when the button is not in that array.
                i = getIndexOfBtnArray(btnsArrayA, sender)
                '増加する
                If sender.BackColor = CLR_BTN_BACK_PUSH Then
                    '新しく押された
                    If udtOrder(i).intUsrOrder = 0 Then
                        ' Only an entry without a number takes max + 1, so an entry that already
                        ' has a number keeps it.
                        iMax = getMaxSelNumber()
                        udtOrder(i).intUsrOrder = iMax + 1  '次の番号
                    End If
                    '減少する
                Else
                    '解除された
                    If udtOrder(i).intUsrOrder > 0 Then
                        ' The others are renumbered using the number being given up, and only then
                        ' is this entry set to 0.
                        setSheetTbl_Modify(udtOrder(i).intUsrOrder)
                        udtOrder(i).intUsrOrder = 0
                    End If
                End If

            Case 1
                Dim i As Integer
                Dim iMax As Short
                ' Same logic for mode 1, with the slot found in btnsArrayB.
                i = getIndexOfBtnArray(btnsArrayB, sender)
                '増加する
                If sender.BackColor = CLR_BTN_BACK_PUSH Then
                    '新しく押された
                    If udtOrder(i).intUsrOrder = 0 Then
                        iMax = getMaxSelNumber()
                        udtOrder(i).intUsrOrder = iMax + 1  '次の番号
                    End If
                    '減少する
                Else
                    '解除された
                    If udtOrder(i).intUsrOrder > 0 Then
                        setSheetTbl_Modify(udtOrder(i).intUsrOrder)
                        udtOrder(i).intUsrOrder = 0
                    End If
                End If
        End Select

        ' Labels are redrawn after every push, so they always match udtOrder.
        drawSelectNumber()  '選択番号の描画
    End Function


    '共通ボタンコントロールが押された
    '目的：ボタンが押された時のハンドラ
    Public Function clickCSCmdBtn1(ByVal sender As System.Windows.Forms.Button) As Short
        ' Select Case True runs the first branch whose comparison holds, matching the sender by
        ' reference against the form's command buttons.
        Select Case True
            Case (sender Is btnAllSentaku)
                btnAllSelect()
            Case (sender Is btnAllKaijho)
                btnAllCancel()
            Case (sender Is btnJikko)     '実行
                btnExecute()
            Case (sender Is btnCancel)
                btnCalcel()
            Case (sender Is btnIkkatsu)    'かんたん作成
                'シート選択ダイアログ
                btnDefine()
            Case (sender Is btnPrinter)
                PrinterSetting()
            Case (sender Is btnMascurbPrn)
                'マスカーブ印刷ダイアログ
                My.Forms.frmMascurbPrn.ShowDialog()
                ' Disposing after the modal dialog closes makes My.Forms create a fresh instance
                ' the next time this dialog is shown.
                My.Forms.frmMascurbPrn.Dispose()
        End Select
    End Function

    'すべて選択ボタンが押された
    '目的：全部を選択する
    Public Function btnAllSelect() As Short
        Dim i As Short
        Select Case DataMode
            Case 0
                For i = 0 To 14
                    ' Skips IDs 14 and 16 and any button that is already selected or disabled. The
                    ' rest are pushed in list order and numbered after the current highest: with
                    ' one entry already at 1, the next one pushed becomes 2.
                    If udtOrder(i).intID <> 14 And udtOrder(i).intID <> 16 Then
                        If btnsArrayA(i).BackColor = CLR_BTN_BACK_NORM Then
                            If btnsArrayA(i).Enabled = True Then
                                pushSheetBtn(btnsArrayA(i))
                            End If
                        End If
                    End If
                Next
            Case 1
                For i = 0 To 2
                    If btnsArrayB(i).BackColor = CLR_BTN_BACK_NORM Then
                        If btnsArrayB(i).Enabled = True Then
                            pushSheetBtn(btnsArrayB(i))
                        End If
                    End If
                Next
        End Select
    End Function

    'すべて解除ボタンが押された
    '目的：全てを非選択にする
    Public Function btnAllCancel() As Short
        Dim i As Short
        Select Case DataMode
            Case 0
                For i = 0 To 14
                    ' Each push gives up one number and renumbers the rest, so all enabled
                    ' selections end at 0. Disabled buttons are left as they are.
                    If btnsArrayA(i).BackColor = CLR_BTN_BACK_PUSH Then
                        If btnsArrayA(i).Enabled = True Then
                            pushSheetBtn(btnsArrayA(i))
                        End If
                    End If
                Next
            Case 1
                For i = 0 To 2
                    If btnsArrayB(i).BackColor = CLR_BTN_BACK_PUSH Then
                        If btnsArrayB(i).Enabled = True Then
                            pushSheetBtn(btnsArrayB(i))
                        End If
                    End If
                Next
        End Select
    End Function

    'かんたん作成ボタンが押された
    '目的：かんたん作成する
    Public Function btnDefine() As Short
        Dim i As Short
        Dim j As Short
        ' Clearing first makes the easy-create numbering start again from 1.
        btnAllCancel() '一度全てを非選択にする
        Select Case DataMode
            Case 0
                ' The outer loop walks default positions 1 to 15, and the inner loop finds the
                ' slot holding that intDefOrder, so buttons are pushed in default order rather
                ' than list order. A disabled entry is skipped and the next entry takes the freed
                ' number: if default 4 is disabled, default 5 gets number 4. intDefOrder 0 never
                ' matches.
                For i = 0 To 14
                    For j = 0 To 14
                        If udtOrder(j).intDefOrder = (i + 1) Then
                            If btnsArrayA(j).Enabled = True Then pushSheetBtn(btnsArrayA(j))
                        End If
                    Next
                Next
            Case 1
                For i = 0 To 2
                    For j = 0 To 2
                        If udtOrder(j).intDefOrder = (i + 1) Then
                            If btnsArrayB(j).Enabled = True Then pushSheetBtn(btnsArrayB(j))
                        End If
                    Next
                Next
        End Select
    End Function

    'キャンセル
    '目的：キャンセル/アンロード
    Public Function btnCalcel() As Short
        ' Only a Yes answer sets FormCloseMode, which lets FormClosing go ahead; No leaves the
        ' form open.
        If MessageBox.Show("帳票印刷 をキャンセルしますか？", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
            btnCalcel = 0
        Else
            FormCloseMode = 1
            Me.Close()
        End If
    End Function

    ''' <summary>
    ''' Prints the report or reports for one intID. Each branch builds a C1PrintDocument through a
    ''' report module and sends it to EWPrinterSettings; a Nothing document is skipped, and Using
    ''' disposes each document after printing. An intID with no branch, such as 14, prints nothing.
    ''' </summary>
    Public Function parseDoPrint(ByVal intID As Short) As Short
        Dim intNo As Short

        Select Case intID
            Case 1  '表紙
                intNo = 0
                ' PrintHeaderPage is called with 0 here, with 2 for ID 7 and with 1 for ID 15.
                Using dlg As C1.C1Preview.C1PrintDocument = sdmRptHyoshi.PrintHeaderPage(intNo)
                    If Not IsNothing(dlg) Then
                        dlg.Print(EWPrinterSettings, True)
                    End If
                End Using


            Case 2  '計算及び積算条件の設定
                Using dlg As C1.C1Preview.C1PrintDocument = sdmRptJoken.PrintJoken()
                    If Not IsNothing(dlg) Then
                        dlg.Print(EWPrinterSettings, True)
                    End If
                End Using

            Case 3  '数量計算総括書
                Using dlg As C1.C1Preview.C1PrintDocument = ModPrt.PrintSuryo()
                    If Not IsNothing(dlg) Then
                        dlg.Print(EWPrinterSettings, True)
                    End If
                End Using

            ' ID 4 prints two documents in turn, PrintKirido and then PrintMorido, each checked
            ' and disposed on its own.
            Case 4  '切土・盛土発生量集計表
                Using dlg As C1.C1Preview.C1PrintDocument = ModPrt.PrintKirido()
                    If Not IsNothing(dlg) Then
                        dlg.Print(EWPrinterSettings, True)
                    End If
                End Using

                Using dlg As C1.C1Preview.C1PrintDocument = ModPrt.PrintMorido()
                    If Not IsNothing(dlg) Then
                        dlg.Print(EWPrinterSettings, True)
                    End If
                End Using

            Case 5  '土量計算書
                Using dlg As C1.C1Preview.C1PrintDocument = ModPrt.PrintDoryo()
                    If Not IsNothing(dlg) Then
                        dlg.Print(EWPrinterSettings, True)
                    End If
                End Using
            Case 6
                Using dlg As C1.C1Preview.C1PrintDocument = ModPrt.PrintHenshin()
                    If Not IsNothing(dlg) Then
                        dlg.Print(EWPrinterSettings, True)
                    End If
                End Using
            Case 7  '土積計算調書
                ' ID 7 prints a header page ahead of the report itself; ID 15 does the same
                ' further down.
                intNo = 2
                Using dlg As C1.C1Preview.C1PrintDocument = sdmRptHyoshi.PrintHeaderPage(intNo)
                    If Not IsNothing(dlg) Then
                        dlg.Print(EWPrinterSettings, True)
                    End If
                End Using

                Using dlg As C1.C1Preview.C1PrintDocument = ModPrt.PrintCyosyo()
                    If Not IsNothing(dlg) Then
                        dlg.Print(EWPrinterSettings, True)
                    End If
                End Using

            Case 8  '切土・盛土土工総括表
                Using dlg As C1.C1Preview.C1PrintDocument = ModPrt.PrintKiridoSokatu1904(False, 0)
                    If Not IsNothing(dlg) Then
                        dlg.Print(EWPrinterSettings, True)
                    End If
                End Using

            Case 9  '切土土工内訳書
                ' PrintUtiwake serves both ID 9 (argument 0) and ID 10 (argument 1).
                Using dlg As C1.C1Preview.C1PrintDocument = ModPrt.PrintUtiwake(0)
                    If Not IsNothing(dlg) Then
                        dlg.Print(EWPrinterSettings, True)
                    End If
                End Using

            Case 10 '盛土土工内訳書
                Using dlg As C1.C1Preview.C1PrintDocument = ModPrt.PrintUtiwake(1)
                    If Not IsNothing(dlg) Then
                        dlg.Print(EWPrinterSettings, True)
                    End If
                End Using

            Case 11 '敷き均し転圧総括表
                Using dlg As C1.C1Preview.C1PrintDocument = sdmRptShikinarashi.PrintShikinarashi1904()
                    If Not IsNothing(dlg) Then
                        dlg.Print(EWPrinterSettings, True)
                    End If
                End Using

            Case 12 '縦断流用関係一覧表
                Using dlg As C1.C1Preview.C1PrintDocument = sdmRptJudanryuyo.PrintJudanryuyo()
                    If Not IsNothing(dlg) Then
                        dlg.Print(EWPrinterSettings, True)
                    End If
                End Using

            Case 13 '土積図
                Using dlg As C1.C1Preview.C1PrintDocument = ModPrt.PrintMascurb()
                    If Not IsNothing(dlg) Then
                        dlg.Print(EWPrinterSettings, True)
                    End If
                End Using

            Case 15 '本工事内訳書
                intNo = 1
                Using dlg As C1.C1Preview.C1PrintDocument = sdmRptHyoshi.PrintHeaderPage(intNo)
                    If Not IsNothing(dlg) Then
                        dlg.Print(EWPrinterSettings, True)
                    End If
                End Using

                Using dlg As C1.C1Preview.C1PrintDocument = ModPrt.PrintHonkojiuchiwake0410(True)
                    If Not IsNothing(dlg) Then
                        dlg.Print(EWPrinterSettings, True)
                    End If
                End Using

            Case 16 '全体数量計算チェック
                Using dlg As C1.C1Preview.C1PrintDocument = ModPrt.PrintAllSuryoChk()
                    If Not IsNothing(dlg) Then
                        dlg.Print(EWPrinterSettings, True)
                    End If
                End Using

        End Select
    End Function

    'OK
    '実行（印刷）
    Public Function btnExecute() As Short
        Dim i As Short
        Dim j As Short

        ' Returns Nothing when the user backs out of the printer dialog; then nothing is printed
        ' and the form is never disabled. Otherwise the chosen printer becomes the shared default
        ' and its name is stored through putOptionValue.
        Dim prn As Printing.PrinterSettings = sdmCommon2.showSelectingPrinterDialog(EWPrinterDevice, EWPrinterSettings)
        If Not IsNothing(prn) Then
            EWPrinterDevice = prn.PrinterName
            EWPrinterSettings = prn
            Call putOptionValue(3, EWPrinterDevice)
        Else
            Return 0
        End If

        sdmCommon2.mouseCursorWait() '処理中マウスカーソル
        ' The form is disabled during printing, so clicks cannot change udtOrder mid-run; it is
        ' enabled again below.
        Me.Enabled = False

        Select Case DataMode
            Case 0
                ' For each number from 1 to 15, all slots are scanned for the entry holding it, so
                ' printing follows the selection order rather than list order: if the first listed
                ' entry holds 2 and the second holds 1, the second prints first. Numbers that no
                ' entry holds print nothing.
                For i = 0 To 14
                    For j = 0 To 14
                        If udtOrder(j).intUsrOrder = (i + 1) Then
                            Call parseDoPrint(udtOrder(j).intID)
                        End If
                    Next

                    ' prnCanFlag is checked after each number; once it is 1, the remaining reports
                    ' are skipped.
                    If prnCanFlag = 1 Then Exit For

                Next i
            Case 1
                For i = 0 To 2
                    For j = 0 To 2
                        If udtOrder(j).intUsrOrder = (i + 1) Then
                            Call parseDoPrint(udtOrder(j).intID)
                        End If
                    Next

                    If prnCanFlag = 1 Then Exit For

                Next i
        End Select

        Me.Enabled = True
        sdmCommon2.mouseCursorDefault() '元のマウスカーソル

        ' The flag is reset so the next run starts clear; both branches return 0.
        If prnCanFlag = 1 Then
            prnCanFlag = 0
            Return 0
        Else
            Return 0
        End If
    End Function

    'プリント選択　FORM Load イベント
    Private Sub frmLetsPrintSel_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        'このForm中のタグ”0”のコントロールを非活性にする
        Call allStatusGuid(Me, "0")

        ' Must run before drawSheetList, which reads strName and intActLvl from udtOrder.
        init_DoPrintSel()

        Call drowPlanMode(lblSekkeisho)

        ' Only the panel for the current DataMode is shown; mode 1 also hides the mass-curve print
        ' button.
        Select Case DataMode
            Case 0
                pnl_B_Reports.Visible = False
                pnl_A_Reports.Visible = True

            Case 1
                pnl_A_Reports.Visible = False
                btnMascurbPrn.Visible = False
                pnl_B_Reports.Visible = True

        End Select

        ' The arrays must be collected before drawSheetList runs and before any click, since all
        ' selection code indexes them.
        btnsArrayA = CType(GetControlArrayByName(Me, "btn_A_Rpt"), Button())
        btnsArrayB = CType(GetControlArrayByName(Me, "btn_B_Rpt"), Button())
        lblsArrayA = CType(GetControlArrayByName(Me, "lbl_A_"), Label())
        lblsArrayB = CType(GetControlArrayByName(Me, "lbl_B_"), Label())

        drawSheetList()
        Call WindowPOsi(Me)

    End Sub

    'プリント選択　FORM Closing イベント
    Private Sub frmLetsPrintSel_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' A close that arrives while FormCloseMode is still 0 and isAbort is False is cancelled
        ' and turned into a Cancel click. If the user confirms, btnCalcel sets FormCloseMode to 1
        ' and calls Close again, which then passes through to WindowChenge. A hidden form is made
        ' visible before the prompt.
        If FormCloseMode = 0 Then
            If isAbort = False Then
                If Me.Visible = False Then
                    Me.Visible = True
                End If
                Me.btnCancel.PerformClick()
                eventArgs.Cancel = True
                Exit Sub
            End If
        End If

        Call WindowChenge(Me)

    End Sub

    'ボタン共通ハンドラー
    Private Sub btn_A_Rpt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_A_Rpt1.Click, btn_A_Rpt2.Click, btn_A_Rpt3.Click, btn_A_Rpt4.Click, btn_A_Rpt5.Click, btn_A_Rpt6.Click, btn_A_Rpt7.Click, btn_A_Rpt8.Click, btn_A_Rpt9.Click, btn_A_Rpt10.Click, btn_A_Rpt11.Click, btn_A_Rpt12.Click, btn_A_Rpt13.Click, btn_A_Rpt14.Click, btn_A_Rpt15.Click, btn_B_Rpt1.Click, btn_B_Rpt2.Click, btn_B_Rpt3.Click
        ' A-panel and B-panel buttons share this handler; pushSheetBtn picks the array by
        ' DataMode, so a B button is looked up in btnsArrayB only in mode 1.
        pushSheetBtn(CType(sender, Button))
    End Sub

    ''' <summary>
    ''' Linear search using Equals, which for controls compares references; returns -1 when the
    ''' button is not in the array.
    ''' </summary>
    Private Function getIndexOfBtnArray(ByVal array() As Button, ByVal sender As Button) As Integer
        Dim iRet As Integer = -1
        Dim i As Integer = 0
        For i = 0 To array.GetUpperBound(0)
            If array(i).Equals(sender) Then
                iRet = i
                Exit For
            End If
        Next
        Return iRet
    End Function

	Private Sub buttons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllSentaku.Click, btnAllKaijho.Click, btnJikko.Click, btnCancel.Click, btnIkkatsu.Click, btnPrinter.Click, btnMascurbPrn.Click
		' All of the bottom command buttons are routed to clickCSCmdBtn1.
		clickCSCmdBtn1(CType(sender, Button))
	End Sub

End Class
