' Lists the routes for the road type chosen in a combo box and hands the picked route back to the
' caller through the Protected Friend fields. On load the combo is filled and preset from the
' selection on frmSYOKISETTEI, then lo_Extraction queries mst_Rosen and binds the grid; changing
' the road type runs the query again. Picking a row, by button or double-click, stamps dtmSelected
' with the current time so recently used routes sort first, stores the values and closes.
' FormCloseMode decides in FormClosing whether a close goes through or is turned into a cancel.
' Callers check loキャンセル to tell a cancel from a selection.
Imports System.Data.OleDb

Friend Class frmSelRosen

    ''' <summary>
    ''' 0 means the close came from outside the form's own buttons. The buttons set it to 1 around
    ''' Me.Close so FormClosing lets that close through, then set it back to 0.
    ''' </summary>
    Private FormCloseMode As Integer = 0

    Protected Friend lo道路種別 As String
    Protected Friend lo路線名 As String
    Protected Friend lo路線番号 As String

    Protected Friend loキャンセル As Boolean

    ''' <summary>
    ''' A close with FormCloseMode 0 and no abort flag is sent through the cancel button, which sets
    ''' loキャンセル and closes with FormCloseMode 1. The request that started it is then marked
    ''' cancelled.
    ''' </summary>
    Private Sub frmSelRosen_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If FormCloseMode <> 0 OrElse sdmCommon2.isAbort = True Then
            sdmCommon.WindowChenge(Me)
            Return
        End If

        ' PerformClick raises Click only when the button can be selected, and a hidden form's
        ' button cannot be, so the form is shown first.
        If Me.Visible = False Then
            Me.Visible = True
        End If
        btnキャンセル.PerformClick()
        e.Cancel = True

    End Sub
    Private Sub frmSelRosen_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        'cbo_にデータを入れる
        sdmCommon3.gb_MakeComboBox(cbo道路種別, sdmCommon3.Con_Enum_ComboBox_Identifier.道路種別) ' cbo種別にコンボアイテムを設定

        '前の画面で設定した初期値を引き継ぐ
        If IsNothing(frmSYOKISETTEI.cbo種別.SelectedItem) Then
            ' With nothing chosen on frmSYOKISETTEI, the item numbered 1 is selected; otherwise
            ' that item's Number is carried over.
            sdmCommon3.gb_SetComboItem(cbo道路種別, 1)
        Else
            sdmCommon3.gb_SetComboItem(cbo道路種別, DirectCast(frmSYOKISETTEI.cbo種別.SelectedItem, sdmCommon3.gb_ComboItem).Number)
        End If


        '路線名の抽出
        lo_Extraction()

        '行刻み設定
        Call sdmCommon2.tdbgSetCommonProperty_referenceGrid(Me.C1TrueDBGrid1, 0)

        '見出しの配置を設定
        C1TrueDBGrid1.Columns(0).Caption = "路線番号"
        C1TrueDBGrid1.Columns(1).Caption = "路線名"
        C1TrueDBGrid1.Splits(0).DisplayColumns(0).HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        C1TrueDBGrid1.Splits(0).DisplayColumns(0).HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Center
        C1TrueDBGrid1.Splits(0).DisplayColumns(1).HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        C1TrueDBGrid1.Splits(0).DisplayColumns(1).HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Center
        C1TrueDBGrid1.Splits(0).ExtendRightColumn = True
        '列幅の設定
        C1TrueDBGrid1.Splits(0).DisplayColumns("路線番号").Height = 18
        C1TrueDBGrid1.Splits(0).DisplayColumns("路線名").Height = 18
        C1TrueDBGrid1.Splits(0).DisplayColumns("路線番号").Width = 40
        C1TrueDBGrid1.Splits(0).DisplayColumns("路線名").Width = 220

        ' Only the cancel button sets this to True, so a selection leaves it False.
        loキャンセル = False

        sdmCommon.WindowPOsi(Me)

    End Sub
    ''' <summary>
    ''' Opens its own connection for each call and rebinds the grid with the rows for the current
    ''' road type.
    ''' </summary>
    Private Sub lo_Extraction()


        Dim loConn As New OleDbConnection
        Dim loCmd As New OleDbCommand
        Dim loDa As New OleDbDataAdapter
        Dim loSQL As String
        Dim lodt As New DataTable

        '接続文字列の作成
        loConn = New OleDbConnection(sdmCommon2.makeConnDBStr("SysConf320.ewj", sdmCommon.GPath))

        '接続オープン
        loConn.Open()
        loCmd = loConn.CreateCommand()

        loSQL = ""
        loSQL = loSQL & "SELECT"
        loSQL = loSQL & "     intRosenNo    AS 路線番号"
        loSQL = loSQL & "    ,strRosenMei   AS 路線名"
        loSQL = loSQL & vbCr
        loSQL = loSQL & "FROM"
        loSQL = loSQL & "     mst_Rosen"
        loSQL = loSQL & vbCr
        loSQL = loSQL & "WHERE"
        ' The road type Number goes straight into the SQL text, so Number 2 gives "bytRoadKubun =
        ' 2". A selected combo item is required here.
        loSQL = loSQL & "     bytRoadKubun = " & CType(cbo道路種別.SelectedItem, sdmCommon3.gb_ComboItem).Number
        loSQL = loSQL & vbCr
        loSQL = loSQL & "ORDER BY "
        ' Most recently chosen routes come first; ties and rows with the same stamp fall back to
        ' route number order.
        loSQL = loSQL & "     dtmSelected DESC"
        loSQL = loSQL & "    ,intRosenNo"

        loCmd.CommandText = loSQL
        loDa = New OleDbDataAdapter(loCmd)

        'データセットの作成
        lodt.Clear()
        loDa.Fill(lodt)
        loDa.Dispose()


        C1TrueDBGrid1.DataSource = lodt
        lodt.Dispose()

        Me.C1TrueDBGrid1.SetDataBinding(lodt, "", True)

        loConn.Close()
        loConn.Dispose()

    End Sub

    Private Sub btnキャンセル_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnキャンセル.Click
        loキャンセル = True
        FormCloseMode = 1
        Me.Close()
        FormCloseMode = 0
    End Sub

    Private Sub C1TrueDBGrid1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles C1TrueDBGrid1.DoubleClick
        ' A double-click takes the same path as the select button, using the grid's current row.
        btn選択_Click(eventSender, eventArgs)
    End Sub

    Private Sub btn選択_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn選択.Click
        Dim loConn As New OleDbConnection
        Dim loCmd As New OleDbCommand
        Dim loSQL As String
        Dim loTran As OleDbTransaction

        Dim lo路線番号 As String = ""
        Dim lo路線名 As String = ""

        Dim row As Integer = Me.C1TrueDBGrid1.Row
        Dim col As Integer = Me.C1TrueDBGrid1.Col

        ' Rows whose route number is null or empty are ignored, and the form stays open.
        If Not IsDBNull(C1TrueDBGrid1.Item(row, "路線番号")) Then
            If C1TrueDBGrid1.Item(row, "路線番号").ToString <> "" Then

                lo路線番号 = C1TrueDBGrid1.Item(row, "路線番号").ToString
                lo路線名 = C1TrueDBGrid1.Item(row, "路線名").ToString


                Try
                    loConn = New OleDbConnection(sdmCommon2.makeConnDBStr("SysConf320.ewj", sdmCommon.GPath))

                    loConn.Open()
                    loCmd = loConn.CreateCommand()
                    loTran = loConn.BeginTransaction()

                    loCmd.Transaction = loTran

                    loSQL = ""
                    loSQL = loSQL & "UPDATE"
                    loSQL = loSQL & "     mst_Rosen"
                    loSQL = loSQL & "     SET"
                    ' OleDb binds ? markers by position, so the AddWithValue calls below must
                    ' follow this order: date, route number, route name.
                    loSQL = loSQL & "     dtmSelected = ?"
                    loSQL = loSQL & vbCrLf
                    loSQL = loSQL & "WHERE"
                    loSQL = loSQL & "         intRosenNo    = ?"
                    loSQL = loSQL & "     AND strRosenMei   = ?"
                    loSQL = loSQL & "     AND bytRoadKubun  = " & CType(cbo道路種別.SelectedItem, sdmCommon3.gb_ComboItem).Number

                    loCmd.CommandText = loSQL
                    ' The timestamp is stored as text from CStr, formatted by the current culture.
                    loCmd.Parameters.AddWithValue("?", CStr(Now()))
                    ' A route number that is not numeric makes CInt throw inside the Try, which
                    ' ends in the failure message.
                    loCmd.Parameters.AddWithValue("?", CInt(lo路線番号))
                    loCmd.Parameters.AddWithValue("?", lo路線名)
                    loCmd.ExecuteNonQuery()

                    loTran.Commit()

                Catch ex As Exception
                    ' On any error the form stays open with no values stored; the Finally block
                    ' still closes the connection.
                    MsgBox("更新に失敗しました。", MsgBoxStyle.Critical, My.Application.Info.Title)
                    Exit Sub
                Finally
                    loConn.Close()
                    loConn.Dispose()
                End Try

                '路線名・路線番号が取得できたのであればフォームを閉じる
                Dim loform As New frmSYOKISETTEI

                ' The locals have the same names as the fields, so Me is needed to write the
                ' fields the caller reads.
                Me.lo路線名 = lo路線名
                Me.lo路線番号 = lo路線番号
                ' The road type is handed back as the combo's display text, not its Number.
                Me.lo道路種別 = cbo道路種別.Text

                FormCloseMode = 1
                Me.Close()
                FormCloseMode = 0

            End If
        End If

    End Sub

    Private Sub cbo道路種別_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbo道路種別.SelectedIndexChanged
        lo_Extraction()

        ' Focus moves to the grid so a route can be picked at once with the keyboard.
        Me.C1TrueDBGrid1.Focus()
    End Sub
End Class
