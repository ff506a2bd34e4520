''' <summary>
''' Swaps two rows of the grid on frmKOSYUSENTAKU, chosen by 1-based row numbers typed into txt移動元
''' and txt移動先. Clicking btn実行 checks that both numbers are filled in and lie between 1 and the
''' grid's RowCount, asks for confirmation, then calls loMoverow to exchange the cells. Closing is
''' routed through btn閉じる, which re-shows frmKOSYUSENTAKU2, re-enables frmKOSYUSENTAKU and clears
''' its chk行移動. The FormCloseMode flag lets FormClosing tell that button's own close apart from any
''' other close.
''' </summary>
Friend Class frmKOSYUSENTAKU3
    ''' <summary>
    ''' Set to 1 only while btn閉じる calls Close, so FormClosing lets that close go through; it is 0
    ''' at all other times.
    ''' </summary>
    Dim FormCloseMode As Integer = 0

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.MdiParent = frmMother
        frmMother.Show()
    End Sub

    Private Sub btn実行_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn実行.Click

        '行への指定チェック（未入力）
        If txt移動元.Text = "" Or txt移動先.Text = "" Then
            MsgBox("行の指定がありません。移動元と移動先を入力してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            txt移動元.Focus()
            Exit Sub
        End If

        'データが入力されている行のチェックを行う
        If CDbl(txt移動元.Text) > frmKOSYUSENTAKU.TDBGrid工種名選択.RowCount Or CDbl(txt移動先.Text) > frmKOSYUSENTAKU.TDBGrid工種名選択.RowCount Or CDbl(txt移動元.Text) < 1 Or CDbl(txt移動先.Text) < 1 Then
            MsgBox("データのない行の指定があります。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

            txt移動元.Focus()
            Exit Sub
        End If


        '//===確認メッセージ=====================================================
        Dim smsg2 As String

        smsg2 = CStr(txt移動元.Text & "番目の工種を" & txt移動先.Text & "番目の工種に移動します。よろしいですか？")
        If MsgBoxResult.Yes <> MsgBox(smsg2, MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) Then
            Exit Sub
        End If

        loMoverow()

    End Sub

    '''<processing>行データの移動の処理</processing>
    Private Sub loMoverow()
        '行を移動する
        Dim h_from, h_to As Short
        Dim S As String() = New String(20) {}

        '短縮名移動先行番号
        h_from = CShort(CInt(txt移動元.Text) - 1)
        h_to = CShort(CInt(txt移動先.Text) - 1)

        Dim intselGRid As Short = CShort(frmKOSYUSENTAKU.TDBGrid工種名選択.Row)

        ' Each column from 0 to 20 except column 1 is swapped through S(r), so column 1 keeps its
        ' values in place.
        For r As Integer = 0 To 20 Step 1
            If r <> 1 Then
                S(r) = frmKOSYUSENTAKU.TDBGrid工種名選択.Item(h_from, r).ToString
                frmKOSYUSENTAKU.TDBGrid工種名選択.Item(h_from, r) = frmKOSYUSENTAKU.TDBGrid工種名選択.Item(h_to, r).ToString
                'データの入れ替え
                frmKOSYUSENTAKU.TDBGrid工種名選択.Item(h_to, r) = S(r)
            End If
        Next r

    End Sub

    Private Sub btn閉じる_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn閉じる.Click
        FormCloseMode = 1
        Me.Close()

        FormCloseMode = 0

        frmKOSYUSENTAKU2.Visible = True

        frmKOSYUSENTAKU.Enabled = True
        frmKOSYUSENTAKU.Focus()
        frmKOSYUSENTAKU.chk行移動.Checked = False
    End Sub

    Private Sub frmKOSYUSENTAKU3_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Any other close is cancelled unless isAbort is set, and the close button is clicked
        ' instead so that its restore steps run.
        If FormCloseMode = 0 Then
            If isAbort = True Then
                Call WindowChenge(Me)
            Else
                If Me.Visible = False Then
                    Me.Visible = True
                End If

                btn閉じる.PerformClick()
                eventArgs.Cancel = True
            End If
        Else
            Call WindowChenge(Me)
        End If
    End Sub

    Private Sub frmKOSYUSENTAKU3_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        'ハンドル登録
        gb_SetHandler(txt移動元, Con_Enum_Control_Ptn.Text_Code_N, 3)
        gb_SetHandler(txt移動先, Con_Enum_Control_Ptn.Text_Code_N, 3)

        'ウィンドウの位置とサイズを設定
        Call WindowPOsi(Me)

    End Sub
End Class
