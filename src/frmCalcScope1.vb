' Lets the user choose whether the pre-calculation covers every survey point of the current
' planMode or only a start-to-end range, then saves that choice and runs the calculation. Load
' opens the Tmp.ewj connection, binds two combo boxes to the points in lngJyunban order and
' restores the last saved choice through LoadCalcScope. Lengths come from summing strTankyo: over
' the whole line in LoadCalcScope and over the chosen range in Get_Entyo. Button1 validates the
' choice, writes dat_KeisanJyoken through SaveCalcscope and passes the order numbers that method
' set to Main_Maekeisan. FormCloseMode decides whether a close goes through or is turned into the
' Button2 path.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System

Friend Class frmCalcScope1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 0 means a close request is redirected to Button2 and cancelled in FormClosing; Button1 and
    ''' Button2 set it to 1 just around their own Me.Close() and then put it back to 0.
    ''' </summary>
    Dim FormCloseMode As Integer = 0
    Dim LOAD_FLG As Boolean
    ''' <summary>
    ''' Start and end order numbers shared by Get_Entyo, SaveCalcscope and Button1; the values
    ''' passed to Main_Maekeisan are the ones SaveCalcscope last wrote.
    ''' </summary>
    Dim lngStartJyunban As Integer
    Dim lngEndJyunban As Integer             '終点順番

    Dim mydb As OleDb.OleDbConnection
    Dim cmKeisan1 As ClsKeisan = New ClsKeisan

#Region "ボタンの色変更イベント"
    Private Sub Btn_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)

        CType(sender, System.Windows.Forms.Button).BackColor = EW_Green

    End Sub

    Private Sub Btn_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)

        CType(sender, System.Windows.Forms.Button).BackColor = EW_Cyan

    End Sub

    ''' <summary>
    ''' Moving the mouse over an enabled button gives it focus, so GotFocus paints it green and the
    ''' button it left turns cyan.
    ''' </summary>
    Private Sub Btn_MouseMove(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim ctl As Button = CType(sender, System.Windows.Forms.Button)

        If ctl.Enabled Then

            ctl.Focus()

        End If

    End Sub

#End Region

    Private Sub frmCalcScope1_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '前計算中の中止開始でＯＫボタン押下

        '強制終了ならば処理を終わる
        If Me.FormCloseMode = 0 AndAlso Not isAbort Then

            If Me.Visible = False Then

                Me.Visible = True

            End If

            'キャンセルボタン押下
            Me.Button2.PerformClick()

            'フォームが閉じることをキャンセル
            eventArgs.Cancel = True

            Exit Sub
        End If

        Call WindowChenge(Me)

    End Sub

    Private Sub frmCalcScope1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        '共通クラスのフォームオブジェクトをセット
        cmKeisan1.setFormObjectMaekeisan(Me, New frmKeisan)

        Const msFORM_TITLE As String = "前計算の実行"

        Dim gudatRs As DataTable
        Dim gudatRs1 As DataTable

        Dim strSql As String

        ' The connection is opened before the combo boxes are bound, because binding and setting
        ' SelectedIndex raise SelectedIndexChanged, which calls Get_Entyo and queries mydb.
        mydb = OpenDatabase("Tmp.ewj", gPath)

        LOAD_FLG = True

        If dataMode = DataModeEnum.Typ管理_基準 Then

            Me.Text = msFORM_TITLE
            lblTitle.Text = msFORM_TITLE

        Else

            Me.Text = "計算の実行"
            lblTitle.Text = "計算の実行"

        End If

        ' LOAD_FLG was set just above, so this block runs on every Load.
        If LOAD_FLG Then
            LOAD_FLG = False

            strSql = "SELECT dat_Sokuten.strSokutenmei, dat_Sokuten.lngJyunban"
            strSql = strSql & " From dat_Sokuten"
            strSql = strSql & " WHERE (((dat_Sokuten.bytSekkeijyotai)=" & planMode & "))"
            strSql = strSql & " order by dat_Sokuten.lngJyunban;"

            ' Two separate tables are used so the two combo boxes keep independent selections
            ' instead of sharing one binding position.
            gudatRs = OpenRecordset(strSql, mydb)
            gudatRs1 = OpenRecordset(strSql, mydb)

            CSComboBox1_0.DataSource = gudatRs
            CSComboBox1_1.DataSource = gudatRs1


            CSComboBox1_0.ValueMember = "lngJyunban"
            CSComboBox1_1.ValueMember = "lngJyunban"

            CSComboBox1_0.DisplayMember = "strSokutenmei"
            CSComboBox1_1.DisplayMember = "strSokutenmei"

            ' The end box defaults to the last point; LoadCalcScope below may replace both texts
            ' with a saved range.
            CSComboBox1_1.SelectedIndex = CSComboBox1_1.Items.Count - 1

            Call LoadCalcScope()

        End If

        Call drowPlanMode(Me.lblSJ)

        'ウィンドウの位置設定
        Call WindowPOsi(Me)

    End Sub


    Private Sub CSComboBox1_0_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CSComboBox1_0.SelectedIndexChanged
        lbl_Entyo_1.Text = Get_Entyo()

    End Sub

    Private Sub CSComboBox1_1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CSComboBox1_1.SelectedIndexChanged
        lbl_Entyo_1.Text = Get_Entyo()

    End Sub

    ''' <summary>
    ''' Returns the summed strTankyo for the chosen range as "0.00", or "" when either box is empty
    ''' or the start does not come before the end. Example: start value 3, end value 7 sums the rows
    ''' with lngJyunban 4 to 7, so the start point's own row is left out, as lngJyunban 1 is left
    ''' out of the full-line total.
    ''' </summary>
    Private Function Get_Entyo() As String

        Dim strSql As String

        Get_Entyo = ""

        If CSComboBox1_0.Text <> "" AndAlso CSComboBox1_1.Text <> "" Then
            If CSComboBox1_0.SelectedIndex < CSComboBox1_1.SelectedIndex Then

                lngStartJyunban = CSComboBox1_0.SelectedValue
                lngEndJyunban = CSComboBox1_1.SelectedValue

                strSql = "SELECT Sum(val([strTankyo])) AS entyo"
                strSql = strSql & " From dat_Sokuten"
                strSql = strSql & " WHERE (((dat_Sokuten.bytSekkeijyotai)=" & planMode & ")"
                strSql = strSql & " and (dat_Sokuten.lngJyunban between " & lngStartJyunban + 1 & " and " & lngEndJyunban & " ));"

                Using mydbCom As New OleDb.OleDbCommand(strSql, mydb)

                    Get_Entyo = Format(mydbCom.ExecuteScalar(), "0.00")

                End Using

            End If
        End If

    End Function

    ''' <summary>
    ''' Fills the full-line start, end and length labels and restores the saved mode and range for
    ''' planMode; it expects at least one dat_Sokuten row, since Rows(0) is read without a count
    ''' check.
    ''' </summary>
    Public Sub LoadCalcScope()
        '新たに前計算の計算範囲を取得

        Dim dat_v As DataTable
        Dim strSql As String

        Dim dtRow As DataRow

        'DB開始点-終点
        '----------------------------------
        strSql = "SELECT dat_Sokuten.bytSekkeijyotai, dat_Sokuten.lngJyunban, dat_Sokuten.strSokutenmei"
        strSql = strSql & " From dat_Sokuten"
        strSql = strSql & " Where (((dat_Sokuten.bytSekkeijyotai) = " & planMode & "))"
        strSql = strSql & " ORDER BY dat_Sokuten.lngJyunban;"

        dat_v = OpenRecordset(strSql, mydb)

        dtRow = dat_v.Rows(0)
        lbl_Siten.Text = dtRow.Item("strSokutenmei")

        dtRow = dat_v.Rows(dat_v.Rows.Count - 1)
        lbl_Syuten.Text = dtRow.Item("strSokutenmei")

        Call dat_v.Dispose()

        '区間延長取得
        '----------------------------------

        strSql = "SELECT Sum(val([strTankyo])) AS entyo"
        strSql = strSql & " From dat_Sokuten"
        ' The total skips lngJyunban 1, the first point, matching Get_Entyo's exclusion of the
        ' range's start row.
        strSql = strSql & " WHERE (((dat_Sokuten.bytSekkeijyotai)=" & planMode & ") AND ((dat_Sokuten.lngJyunban)<>1));"

        dat_v = OpenRecordset(strSql, mydb)

        dtRow = dat_v.Rows(0)
        lbl_Entyo_0.Text = Format(dtRow.Item("entyo"), "0.00")


        Call dat_v.Dispose()

        strSql = "SELECT dat_KeisanJyoken.bytKeisankukan, dat_KeisanJyoken.strStartSokutenmei, dat_KeisanJyoken.strEndSokutenmei"
        strSql = strSql & " From dat_KeisanJyoken"
        strSql = strSql & " WHERE (((dat_KeisanJyoken.bytSekkeijyotai)=" & planMode & "));"


        dat_v = OpenRecordset(strSql, mydb)


        If dat_v.Rows.Count > 0 Then
            dtRow = dat_v.Rows(0)

            ' A null or 0 bytKeisankukan selects all sections; any other value selects the range
            ' mode.
            If (IsDBNull(dtRow.Item("bytKeisankukan"))) Or (Not IsDBNull(dtRow.Item("bytKeisankukan")) AndAlso dtRow.Item("bytKeisankukan") = 0) Then
                Option1_0.Checked = True
            Else
                Option1_1.Checked = True
            End If


            ' Saved point names are restored only when the mode is exactly 1; text matching is
            ' what moves each combo box onto the saved point.
            If Not IsDBNull(dtRow.Item("bytKeisankukan")) AndAlso dtRow.Item("bytKeisankukan") = 1 Then

                CSComboBox1_0.Text = dtRow.Item("strStartSokutenmei")
                CSComboBox1_1.Text = dtRow.Item("strEndSokutenmei")

            End If

        Else
            Option1_0.Checked = True
        End If

        Call dat_v.Dispose()
        dat_v = Nothing

    End Sub


    ''' <summary>
    ''' Updates the planMode row of dat_KeisanJyoken if one exists, otherwise inserts it, and sets
    ''' lngStartJyunban/lngEndJyunban as a side effect for Button1.
    ''' </summary>
    Private Function SaveCalcscope() As Boolean

        Dim dat_v As DataTable
        Dim strSql As String

        strSql = "SELECT dat_KeisanJyoken.*"
        strSql = strSql & " From dat_KeisanJyoken"
        strSql = strSql & " WHERE (((dat_KeisanJyoken.bytSekkeijyotai)=" & planMode & "));"
        dat_v = OpenRecordset(strSql, mydb)

        If dat_v.Rows.Count > 0 Then
            strSql = "update dat_KeisanJyoken set "
            strSql = strSql & " bytKeisankukan=@bytKeisankukan"
            strSql = strSql & ",strStartSokutenmei=@strStartSokutenmei"
            strSql = strSql & ",strEndSokutenmei=@strEndSokutenmei"
            strSql = strSql & ",lngStartJyunban=@lngStartJyunban"
            strSql = strSql & ",lngEndJyunban=@lngEndJyunban"
            strSql = strSql & " WHERE (((dat_KeisanJyoken.bytSekkeijyotai)=@bytSekkeijyotai));"
        Else
            strSql = "insert into dat_KeisanJyoken("
            strSql = strSql & " bytKeisankukan"
            strSql = strSql & ",strStartSokutenmei"
            strSql = strSql & ",strEndSokutenmei"
            strSql = strSql & ",lngStartJyunban"
            strSql = strSql & ",lngEndJyunban"
            strSql = strSql & ",bytSekkeijyotai)"
            strSql = strSql & " values(@bytKeisankukan,@strStartSokutenmei,@strEndSokutenmei,@lngStartJyunban,@lngEndJyunban,@bytSekkeijyotai)"
        End If

        ' In range mode the order numbers come from list positions (index + 1), not from
        ' SelectedValue as in Get_Entyo. In all-sections mode the range is 1 to the item count,
        ' e.g. 12 points give 1 to 12.
        If Option1_1.Checked Then
            lngStartJyunban = CSComboBox1_0.SelectedIndex + 1
            lngEndJyunban = CSComboBox1_1.SelectedIndex + 1
        Else
            lngStartJyunban = 1
            lngEndJyunban = CSComboBox1_1.Items.Count
        End If

        Using myDbCom As New OleDb.OleDbCommand(strSql, mydb)

            ' OleDb binds parameters by position, so they are added in the order their
            ' placeholders appear; both statements list them in the same order.
            myDbCom.Parameters.Add("@bytKeisankukan", OleDb.OleDbType.Integer)
            myDbCom.Parameters.Add("@strStartSokutenmei", OleDb.OleDbType.Char)
            myDbCom.Parameters.Add("@strEndSokutenmei", OleDb.OleDbType.Char)
            myDbCom.Parameters.Add("@lngStartJyunban", OleDb.OleDbType.Integer)
            myDbCom.Parameters.Add("@lngEndJyunban", OleDb.OleDbType.Integer)
            myDbCom.Parameters.Add("@bytSekkeijyotai", OleDb.OleDbType.Integer)

            myDbCom.Parameters("@bytKeisankukan").Value = IIf(Option1_0.Checked, 0, 1)
            myDbCom.Parameters("@strStartSokutenmei").Value = CSComboBox1_0.Text
            myDbCom.Parameters("@strEndSokutenmei").Value = CSComboBox1_1.Text
            myDbCom.Parameters("@lngStartJyunban").Value = lngStartJyunban
            myDbCom.Parameters("@lngEndJyunban").Value = lngEndJyunban

            ' The saved choice belongs to the current planMode and is used as the key in the
            ' update.
            myDbCom.Parameters("@bytSekkeijyotai").Value = planMode

            myDbCom.ExecuteNonQuery()

        End Using

        dat_v.Dispose()
        dat_v = Nothing
        SaveCalcscope = True

        Return SaveCalcscope
    End Function

    ''' <summary>
    ''' A range is valid only when both boxes have text and the start index is strictly less than
    ''' the end index; picking the same point for both fails.
    ''' </summary>
    Private Function Check_CalcScope() As Boolean

        Check_CalcScope = True

        If CSComboBox1_0.Text = "" Then
            Check_CalcScope = False
        End If

        If CSComboBox1_1.Text = "" Then
            Check_CalcScope = False
        End If

        If CSComboBox1_0.SelectedIndex >= CSComboBox1_1.SelectedIndex Then

            Check_CalcScope = False

        End If

    End Function

    'UPGRADE_WARNING: Event Option1.CheckedChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option1_1.CheckedChanged, Option1_0.CheckedChanged
        ' All-sections mode shows the fixed full-line labels and locks the combo boxes; range mode
        ' does the reverse, so only one length label is active at a time.
        If Option1_0.Checked Then
            CSComboBox1_0.Enabled = False
            CSComboBox1_1.Enabled = False
            lbl_Siten.Enabled = True
            lbl_Syuten.Enabled = True
            lbl_Entyo_0.Enabled = True
            lbl_Entyo_1.Enabled = False
        Else
            CSComboBox1_0.Enabled = True
            CSComboBox1_1.Enabled = True
            lbl_Siten.Enabled = False
            lbl_Syuten.Enabled = False
            lbl_Entyo_0.Enabled = False
            lbl_Entyo_1.Enabled = True
        End If
    End Sub

    Private Sub Button1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button1.Click
        'メッセージ用文字列をクリア
        Dim strMsg As String = ""

        ' Select Case True takes the first checked option; all-sections needs no validation.
        Select Case True
            Case Option1_0.Checked
                strMsg = "全区間を計算します。よろしいですか？"
            Case Option1_1.Checked
                If Not Check_CalcScope() Then
                    MsgBox("計算区間の指定 が正しくありません。", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                Else
                    strMsg = "指定された区間を計算します。よろしいですか？"
                End If

        End Select

        If MsgBoxResult.Yes = MsgBox(strMsg, MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) Then
            '計算処理
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor


            ' Must run before Main_Maekeisan, which receives the order numbers this call sets.
            Call SaveCalcscope()

            ' On success the form closes with FormCloseMode = 1 so FormClosing lets it through; on
            ' failure nothing is done and the form stays open.
            If cmKeisan1.Main_Maekeisan(lngStartJyunban, lngEndJyunban) Then
                ' ''前計算完了の場合
                FormCloseMode = 1
                Me.Close()

                '完了できなかった場合はフォーム閉じない
                FormCloseMode = 0
                Exit Sub
            End If

        End If

    End Sub

    Private Sub Button2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button2.Click

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' FormCloseMode is raised only around Close so that other close requests still go through
        ' this cancel path.
        cmKeisan1.UnLoadCalcScope()

        FormCloseMode = 1
        Me.Close()

        '完了できなかった場合はフォーム閉じない
        FormCloseMode = 0

    End Sub

    Private Sub frmCalcScope1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' The connection opened in Load is released here, after every close that got past
        ' FormClosing, and the main menu is shown again.
        mydb.Close()

        mydb.Dispose()

        frmMainmenu.Show()
    End Sub


End Class
