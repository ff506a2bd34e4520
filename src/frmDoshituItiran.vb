' Lists the registered soil master records (mst_Doshitu) in two read-only grids inside the MDI
' parent form: rows with bytDkbn=1 go to TDBGrid1 and rows with bytDkbn=2 go to TDBGrid2, each
' ordered by soil ID. Any close request is routed through the exit button. That button sets
' FormCloseMode so its own Close call gets past the FormClosing guard, then it shows the main
' menu. The print button opens the print form with a fixed report ID.
Imports System.Runtime.InteropServices
Friend Class frmDoshituItiran
    ''' <summary>
    ''' 0 means a close request must be redirected through btn終了; btn終了 sets it to 1 only for the
    ''' duration of its own Me.Close call.
    ''' </summary>
    Dim FormCloseMode As Integer = 0

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = frmMother
        frmMother.Show()
    End Sub

    Private Sub frmDoshituItiran_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A close from the window itself (mode 0, no abort) is cancelled and replayed through
        ' btn終了, whose Close re-enters here with mode 1 and reaches the Else branch.
        If FormCloseMode = 0 AndAlso Not isAbort Then
            If Me.Visible = False Then Me.Visible = True
            btn終了.PerformClick()
            e.Cancel = True
        Else
            WindowChenge(Me)
        End If
    End Sub

    Private Sub frmDoshituItiran_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim cnSQL As New OleDb.OleDbConnection
        Dim cmSQL As New OleDb.OleDbCommand
        Dim prSQL As OleDb.OleDbDataReader = Nothing
        Dim txtSQL, txtSQL2 As String
        Dim i As Integer = 0

        ' The grids are filled cell by cell rather than bound to a source, and binding stays
        ' suspended while rows are added.
        TDBGrid1.SetDataBinding()
        TDBGrid2.SetDataBinding()
        TDBGrid1.SuspendBinding()
        TDBGrid2.SuspendBinding()

        ''データベース接続
        cnSQL = New OleDb.OleDbConnection(makeConnDBStr(DBSysVer, GPath))
        ' The Finally block closes and disposes the connection whether or not either query throws.
        Try
        cnSQL.Open()

        '土質情報(mst_Doshitu)をスナップショットとしてオープン
        cmSQL = cnSQL.CreateCommand
        txtSQL = "SELECT mst_Doshitu.bytDoshituID, mst_Doshitu.strDoshituName, " _
                    & "mst_Doshitu.strDoshituNo, " _
                    & "mst_Doshitu.strHenkaL, " _
                    & "mst_Doshitu.strHenkaC, " _
                    & "mst_Doshitu.strDoshituNameS, " _
                    & "mst_Doshitu.bytRyuyoJyun2 " _
                    & "From mst_Doshitu " _
                    & "WHERE mst_Doshitu.bytDkbn=1 " _
                    & "ORDER BY mst_Doshitu.bytDoshituID;"
        cmSQL.CommandText = txtSQL
        prSQL = cmSQL.ExecuteReader(CommandBehavior.SingleResult)

        If prSQL.HasRows = True Then
            ' i must follow Rows.Add exactly, so each new row is filled at the index just added;
            ' it restarts at 0 for each grid.
            i = 0
            While prSQL.Read() = True
                TDBGrid1.Rows.Add()
                TDBGrid1.Item(i, "土質番号") = prSQL!bytDoshituID
                TDBGrid1.Item(i, "土質名") = prSQL!strDoshituName
                TDBGrid1.Item(i, "土質コード") = prSQL!strDoshituNo
                TDBGrid1.Item(i, "変化率Ｌ") = prSQL!strHenkaL
                TDBGrid1.Item(i, "変化率Ｃ") = prSQL!strHenkaC
                TDBGrid1.Item(i, "土質略称") = prSQL!strDoshituNameS
                TDBGrid1.Item(i, "経済性優先順位") = prSQL!bytRyuyoJyun2
                i = i + 1

            End While
        End If
        ' The first reader must be closed before the same command and connection can run the
        ' second query.
        prSQL.Close()

        ' Same columns and order as the first query; only the bytDkbn filter (2) and the target
        ' grid differ.
        txtSQL2 = "SELECT mst_Doshitu.bytDoshituID, mst_Doshitu.strDoshituName, " _
                    & "mst_Doshitu.strDoshituNo, " _
                    & "mst_Doshitu.strHenkaL, " _
                    & "mst_Doshitu.strHenkaC, " _
                    & "mst_Doshitu.strDoshituNameS, " _
                    & "mst_Doshitu.bytRyuyoJyun2 " _
                    & "From mst_Doshitu " _
                    & "WHERE mst_Doshitu.bytDkbn=2 " _
                    & "ORDER BY mst_Doshitu.bytDoshituID;"
        cmSQL.CommandText = txtSQL2
        prSQL = cmSQL.ExecuteReader(CommandBehavior.SingleResult)

        If prSQL.HasRows = True Then
            i = 0
            While prSQL.Read() = True
                TDBGrid2.Rows.Add()
                TDBGrid2.Item(i, "土質番号") = prSQL!bytDoshituID
                TDBGrid2.Item(i, "土質名") = prSQL!strDoshituName
                TDBGrid2.Item(i, "土質コード") = prSQL!strDoshituNo
                TDBGrid2.Item(i, "変化率Ｌ") = prSQL!strHenkaL
                TDBGrid2.Item(i, "変化率Ｃ") = prSQL!strHenkaC
                TDBGrid2.Item(i, "土質略称") = prSQL!strDoshituNameS
                TDBGrid2.Item(i, "経済性優先順位") = prSQL!bytRyuyoJyun2
                i = i + 1

            End While
        End If
        prSQL.Close()
        Finally
            cnSQL.Close()
            cnSQL.Dispose()
        End Try
        TDBGrid1.ResumeBinding()
        TDBGrid2.ResumeBinding()
        'コラムヘッダーでのソート禁止
        With TDBGrid1
            .AllowSort = False
        End With
        With TDBGrid2
            .AllowSort = False
        End With
        WindowPOsi(Me)
    End Sub

    Public Sub btn印刷_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn印刷.Click
        ' The form's default instance is used; disposing it after the modal dialog closes lets the
        ' next access create a fresh one.
        Dim frmTmp As frmPrint = frmPrint

        ' This ID selects which list the print form produces.
        frmTmp.PrintID = "登録土質名一覧"
        frmTmp.ShowDialog()
        frmTmp.Dispose()
    End Sub

    Private Sub btn終了_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn終了.Click
        Cursor.Current = Cursors.WaitCursor
        ' Mode 1 lets FormClosing pass without cancelling; it is reset to 0 once Close returns,
        ' and the main menu is then shown again.
        FormCloseMode = 1
        Me.Close()
        FormCloseMode = 0
        frmMainmenu.Show()
    End Sub
End Class
