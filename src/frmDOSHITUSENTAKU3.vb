''' <summary>
''' Swaps two rows of the soil table shown on frmDOSHITUSENTAKU, working as an MDI child of
''' frmMother. On Run, loGetDataTable rebuilds a string DataTable from whichever grid is active:
''' four rows from TDBGrid_普通土 when loActiveTDB is 0, otherwise three rows from TDBGrid_岩. The two
''' 1-based row numbers are then checked against that table, the user is asked to confirm, and
''' loMoverow swaps the rows and rebinds the same grid to the changed table. Every normal close is
''' routed through btn閉じる, which uses FormCloseMode and then restores the parent forms.
''' </summary>
Friend Class frmDOSHITUSENTAKU3
    ''' <summary>
    ''' 0 means FormClosing intercepts the close request; btn閉じる sets it to 1 only while Me.Close
    ''' runs, so that close is allowed through.
    ''' </summary>
    Dim FormCloseMode As Integer = 0
    '-------------------------------------------------------------------------------
    '   フォームのインスタンス作成時に発生する
    '-------------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'メイン フォームをコンテナに指定します
        Me.MdiParent = frmMother
        frmMother.Show()

    End Sub
    '-------------------------------------------------------------------------------
    '   フォームが閉じられようとしている時
    '-------------------------------------------------------------------------------
    Private Sub frmDOSHITUSENTAKU3_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Unless the close comes from btn閉じる or isAbort is set, the close is cancelled and
        ' replayed through the button so the parent forms are always restored. The form is made
        ' visible first because PerformClick raises Click only when the button can be selected.
        If FormCloseMode = 0 AndAlso isAbort = False Then
            If Me.Visible = False Then Me.Visible = True
            btn閉じる.PerformClick()
            e.Cancel = True
            Exit Sub
        End If

        Call WindowChenge(Me)  'ウィンドウ切り替え

    End Sub
    '-------------------------------------------------------------------------------
    '   フォームが開かれる時
    '-------------------------------------------------------------------------------
    Private Sub frmDOSHITUSENTAKU3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call gb_SetHandler(txt移動元, Con_Enum_Control_Ptn.Text_Code_N, 1)
        Call gb_SetHandler(txt移動先, Con_Enum_Control_Ptn.Text_Code_N, 1)

        Call WindowPOsi(Me)  'ウィンドウ位置調整

    End Sub
    '-------------------------------------------------------------------------------
    '   実行ボタンがクリックされた時
    '-------------------------------------------------------------------------------
    Private Sub btn実行_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn実行.Click
        Dim wkDT As New DataTable


        ' OrElse short-circuits, so CInt never sees an empty box. Equal numbers are rejected
        ' because swapping a row with itself changes nothing, e.g. "2" and "2".
        If txt移動元.Text = "" OrElse txt移動先.Text = "" OrElse (CInt(txt移動元.Text) = CInt(txt移動先.Text)) Then
            MsgBox("行の指定がありません。移動元と移動先を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            txt移動元.Focus()
            Exit Sub
        End If

        ' The table is rebuilt on every run, so the range checks below use the active grid's row
        ' count of 4 or 3.
        Call loGetDataTable(wkDT)
        '移動元がブランクではないか？
        If CInt(txt移動元.Text) <= 0 OrElse CInt(txt移動元.Text) > wkDT.Rows.Count OrElse isInputDbNullOrEmpty(wkDT.Rows(CInt(txt移動元.Text) - 1).Item(1)) Then
            MsgBox("データのない行の指定があります。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            txt移動元.Focus()
            Exit Sub
        End If

        '移動先がブランクではないか？
        If CInt(txt移動先.Text) <= 0 OrElse CInt(txt移動先.Text) > wkDT.Rows.Count OrElse isInputDbNullOrEmpty(wkDT.Rows(CInt(txt移動先.Text) - 1).Item(1)) Then
            MsgBox("データのない行の指定があります。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            txt移動先.Focus()
            Exit Sub
        End If

        ' Only Yes performs the swap, and the form stays open for further moves.
        If vbYes = MsgBox(txt移動元.Text & "番目の土質を" & txt移動先.Text & "番目の土質に移動します。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) Then
            Call loMoverow(wkDT)

        End If
    End Sub


    '-------------------------------------------------------------------------------
    '   行移動
    '-------------------------------------------------------------------------------
    Private Sub loMoverow(ByVal wkDT As DataTable)
        Dim wkPtr1 As Short
        Dim wkPtr2 As Short
        Dim wkHensu(8) As String
        Dim wk行 As Short

        ' The boxes hold 1-based row numbers while DataTable rows are zero-based, so "3" becomes
        ' index 2.
        wkPtr1 = CInt(txt移動元.Text) - 1
        wkPtr2 = CInt(txt移動先.Text) - 1
        wk行 = frmDOSHITUSENTAKU.TDBGrid_普通土.Row
        ' Column 0 (順番) is skipped, so order numbers stay with their positions while the soil data
        ' moves. For example, moving 1 to 3 exchanges columns 1 to 8 of rows 0 and 2, and their 順番
        ' values stay as they were.
        For i As Integer = 1 To 8
            '退避
            wkHensu(i) = wkDT.Rows(wkPtr1).Item(i).ToString
            '移動
            wkDT.Rows(wkPtr1).Item(i) = wkDT.Rows(wkPtr2).Item(i).ToString
            wkDT.Rows(wkPtr2).Item(i) = wkHensu(i)
        Next
        ' The same loActiveTDB test as in loGetDataTable picks the grid, so the table is bound
        ' back to the grid it was read from.
        If frmDOSHITUSENTAKU.loActiveTDB = 0 Then
            Call frmDOSHITUSENTAKU.TDBGrid_普通土.SetDataBinding(wkDT, "", True)
        Else
            Call frmDOSHITUSENTAKU.TDBGrid_岩.SetDataBinding(wkDT, "", True)
        End If

    End Sub
    '-------------------------------------------------------------------------------
    '   閉じるボタンがクリックされた時
    '-------------------------------------------------------------------------------
    Private Sub btn閉じる_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn閉じる.Click
        ' FormCloseMode must be 1 before Close so that FormClosing lets the close proceed. It is
        ' reset afterwards, and then the other forms are shown and re-enabled and the row-move
        ' checkbox is cleared.
        FormCloseMode = 1
        Me.Close()
        FormCloseMode = 0
        frmDOSHITUSENTAKU2.Visible = True
        frmDOSHITUSENTAKU.Enabled = True
        frmDOSHITUSENTAKU.chk行移動.Checked = False
        frmDOSHITUSENTAKU.Focus()
    End Sub
    '-------------------------------------------------------------------------------
    '   内部テーブル作成
    '-------------------------------------------------------------------------------
    Private Sub loGetDataTable(ByRef wkHenDT As DataTable)

        Dim wkDT As New DataTable
        Dim wkDR As DataRow

        wkDT.Select("")
        '-----------------------
        '列追加
        With wkDT
            ' All nine columns are strings named after the grid columns. Index 1 (土質番号) is the
            ' column the Run checks test for blank rows.
            .Columns.Add("順番", System.Type.GetType("System.String"))
            .Columns.Add("土質番号", System.Type.GetType("System.String"))
            .Columns.Add("土質名", System.Type.GetType("System.String"))
            .Columns.Add("土質名S", System.Type.GetType("System.String"))
            .Columns.Add("変化率Ｌ", System.Type.GetType("System.String"))
            .Columns.Add("変化率Ｃ", System.Type.GetType("System.String"))
            .Columns.Add("土質区分", System.Type.GetType("System.String"))
            .Columns.Add("経済性優先順位", System.Type.GetType("System.String"))
            .Columns.Add("盛土", System.Type.GetType("System.String"))
        End With

        If frmDOSHITUSENTAKU.loActiveTDB = 0 Then   '土質選択.loActiveTDB = 0:普通土

            ' A fixed four rows are read by index from TDBGrid_普通土, and each cell is converted
            ' with ToString.
            For i As Integer = 0 To 3

                '行追加
                wkDR = wkDT.NewRow
                '値セット
                With wkDR
                    .Item("順番") = frmDOSHITUSENTAKU.TDBGrid_普通土.Item(i, "順番").ToString
                    .Item("土質番号") = frmDOSHITUSENTAKU.TDBGrid_普通土.Item(i, "土質番号").ToString
                    .Item("土質名") = frmDOSHITUSENTAKU.TDBGrid_普通土.Item(i, "土質名").ToString
                    .Item("土質名S") = frmDOSHITUSENTAKU.TDBGrid_普通土.Item(i, "土質名S").ToString
                    .Item("変化率Ｌ") = frmDOSHITUSENTAKU.TDBGrid_普通土.Item(i, "変化率Ｌ").ToString
                    .Item("変化率Ｃ") = frmDOSHITUSENTAKU.TDBGrid_普通土.Item(i, "変化率Ｃ").ToString
                    .Item("土質区分") = frmDOSHITUSENTAKU.TDBGrid_普通土.Item(i, "土質区分").ToString
                    .Item("経済性優先順位") = frmDOSHITUSENTAKU.TDBGrid_普通土.Item(i, "経済性優先順位").ToString
                    .Item("盛土") = frmDOSHITUSENTAKU.TDBGrid_普通土.Item(i, "盛土").ToString
                    'データテーブルに行追加
                    wkDT.Rows.Add(wkDR)

                End With
            Next
        Else
            ' The rock grid supplies a fixed three rows, with the same columns as above.
            For i As Integer = 0 To 2

                '行追加
                wkDR = wkDT.NewRow
                '値セット
                With wkDR
                    .Item("順番") = frmDOSHITUSENTAKU.TDBGrid_岩.Item(i, "順番").ToString
                    .Item("土質番号") = frmDOSHITUSENTAKU.TDBGrid_岩.Item(i, "土質番号").ToString
                    .Item("土質名") = frmDOSHITUSENTAKU.TDBGrid_岩.Item(i, "土質名").ToString
                    .Item("土質名S") = frmDOSHITUSENTAKU.TDBGrid_岩.Item(i, "土質名S").ToString
                    .Item("変化率Ｌ") = frmDOSHITUSENTAKU.TDBGrid_岩.Item(i, "変化率Ｌ").ToString
                    .Item("変化率Ｃ") = frmDOSHITUSENTAKU.TDBGrid_岩.Item(i, "変化率Ｃ").ToString
                    .Item("土質区分") = frmDOSHITUSENTAKU.TDBGrid_岩.Item(i, "土質区分").ToString
                    .Item("経済性優先順位") = frmDOSHITUSENTAKU.TDBGrid_岩.Item(i, "経済性優先順位").ToString
                    .Item("盛土") = frmDOSHITUSENTAKU.TDBGrid_岩.Item(i, "盛土").ToString
                    'データテーブルに行追加
                    wkDT.Rows.Add(wkDR)

                End With
            Next
        End If

        ' A copy of the local table is assigned to the ByRef parameter, so the caller's variable
        ' now refers to a new table.
        wkHenDT = wkDT.Copy

    End Sub

End Class
