' Runs the calculation-condition screen and keeps the shared soil records Doshitu, Doshitu1 and
' Doshitu2 in step with it and with the temporary database. Each soil row 0–6 has a pair of radio
' buttons that set whether the soil is reused; focusing a button recolours that row's rank label,
' and each edit sets the touch flag. loKeisanListDisp loads soils into Doshitu1 (stored rank 0)
' and Doshitu2 (ranked) and fills the list boxes of a frmCalcCondition2 form. loKeisanListSave
' writes Doshitu2's ranks and Doshitu's reuse flags back, and each write goes through loUpdateSet.
' loKeisanRyuyoJyun1Chenge reorders Doshitu to follow Doshitu2, and loKeisan_TextSave copies the
' control values into Doshitu.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.data
Imports System.data.oledb

Partial Friend Class frmCalcCondition
	Inherits System.Windows.Forms.Form

	Public WithEvents opt土積調査計算_する As System.Windows.Forms.RadioButton
	Public WithEvents cbo土質流用優先方式 As System.Windows.Forms.ComboBox
	''' <summary>
	''' Handlers find the panels grp_N and the labels lbl土質流用優先順位_N among this group's direct child
	''' controls by name, so renaming or moving those controls makes the lookups return Nothing.
	''' </summary>
	Public WithEvents grp土質流用 As System.Windows.Forms.GroupBox
	''' <summary>
	''' grp残土条件_1 and grp残土条件_2 are switched by the vertical scroll bar; VScroll_Change shows one
	''' and hides the other for scroll values 0 and 1.
	''' </summary>
	Public WithEvents grp残土条件_1 As System.Windows.Forms.GroupBox
	Public WithEvents grp残土条件_2 As System.Windows.Forms.GroupBox
	Public WithEvents _Label_31 As System.Windows.Forms.Label

	'--- 以下追加
	' 第2画面テキスト入力タッチ確認フラグ    2002.10.18

	' 第2画面テキスト入力タッチ確認関数      2002.10.18
	Public Function lotouchCheckFlag() As Boolean
		' intTouch is set only while isShown is true, so control changes made before then leave
		' the flag as it was.
		If isShown Then
			intTouch = 1
		End If
	End Function

	Private Sub opt_流用しない_0_Click(sender As Object, e As EventArgs) Handles _
		opt_流用しない_0.Click, opt_流用しない_1.Click, opt_流用しない_2.Click, opt_流用しない_3.Click, opt_流用しない_4.Click, opt_流用しない_5.Click, opt_流用しない_6.Click
		Dim IntNo As Short

		' The row digit is taken from the control name: in "opt_流用しない_3" the eleventh character is
		' "3", which Option Strict Off turns into the Short 3. Only a single-digit suffix is read,
		' which matches rows 0–6.
		IntNo = VB.Mid(CType(sender, Control).Name, 11, 1)
		lotouchCheckFlag()
		' The touch flag is set before the row is recalculated, so any click counts as an edit
		' even when loCalcCondition_OptCan_Click ends up doing nothing.
		Call loCalcCondition_OptCan_Click(IntNo)
	End Sub

	Private Sub opt_流用する_0_Click(sender As Object, e As EventArgs) Handles _
		opt_流用する_0.Click, opt_流用する_1.Click, opt_流用する_2.Click, opt_流用する_3.Click, opt_流用する_4.Click, opt_流用する_5.Click, opt_流用する_6.Click

		' The reuse button's name is one character shorter than the not-reuse name, so its digit
		' is at position 10, e.g. "opt_流用する_4" gives 4.
		Dim w_intindex As Short

		'2) OptOK_Click
		w_intindex = VB.Mid(CType(sender, Control).Name, 10, 1)
		lotouchCheckFlag()

		Call loCalcCondition_OptOK_Click(w_intindex)

	End Sub

	''' <summary>
	''' Finds panel grp_N inside grp土質流用 and then both radio buttons inside that panel. Index must
	''' match an existing panel, or the Controls.Item lookups return Nothing and the Checked test
	''' fails.
	''' </summary>
	Public Sub loCalcCondition_OptCan_Click(ByRef Index As Short)
		Dim wkStr As String
		Dim wkGrp As Panel
		Dim Grp_But1 As RadioButton
		Dim Grp_But2 As RadioButton

		wkStr = "grp_" & CStr(Index)
		wkGrp = grp土質流用.Controls.Item(wkStr)
		wkStr = "opt_流用しない_" & CStr(Index)
		Grp_But1 = wkGrp.Controls.Item(wkStr)
		wkStr = "opt_流用する_" & CStr(Index)
		Grp_But2 = wkGrp.Controls.Item(wkStr)

		' loKeisan_Ryuyoh runs only when the not-reuse button is checked, and it is given the
		' reuse button (now unchecked), not the button that was clicked.
		If Grp_But1.Checked = True Then
			Call loKeisan_Ryuyoh(Index, Grp_But2)
		End If

	End Sub

	''' <summary>
	''' Same lookup as the cancel handler, but only the reuse button is needed; loKeisan_Ryuyoh
	''' receives it only when it is checked.
	''' </summary>
	Public Sub loCalcCondition_OptOK_Click(ByRef Index As Short)
		Dim wkStr As String
		Dim wkGrp As Panel
		Dim Grp_But2 As RadioButton

		wkStr = "grp_" & CStr(Index)
		wkGrp = grp土質流用.Controls.Item(wkStr)
		wkStr = "opt_流用する_" & CStr(Index)
		Grp_But2 = wkGrp.Controls.Item(wkStr)

		If Grp_But2.Checked = True Then
			Call loKeisan_Ryuyoh(Index, Grp_But2)
		End If

	End Sub
    Private Sub opt_流用_GotFocus(sender As Object, e As EventArgs) Handles _
    	opt_流用する_0.GotFocus, opt_流用しない_0.GotFocus, opt_流用する_1.GotFocus, opt_流用しない_1.GotFocus, opt_流用する_2.GotFocus, opt_流用しない_2.GotFocus, opt_流用する_3.GotFocus, opt_流用しない_3.GotFocus, opt_流用する_4.GotFocus, opt_流用しない_4.GotFocus, opt_流用する_5.GotFocus, opt_流用しない_5.GotFocus, opt_流用する_6.GotFocus, opt_流用しない_6.GotFocus
		Dim intNo As Short
		Dim stOptName As String

		'オブジェクト名
        stOptName = CType(sender, Control).Name

		'インデックスの取得

		If Microsoft.VisualBasic.Mid(stOptName, 5, 4) = "流用する" Then
			' Four characters from position 5 equal "流用する" only for reuse buttons, whose digit is
			' at 10; otherwise the name is the longer not-reuse form with its digit at 11.
			intNo = VB.Mid(stOptName, 10, 1)
		Else
			intNo = VB.Mid(stOptName, 11, 1)
		End If

		'色初期化
		Dim lbl土質流用優先順位 = CType(grp土質流用.Controls.Item("lbl土質流用優先順位_" & CStr(intNo)), Label)
		' Focus on either button of a row turns that row's rank label blue with white text; the
		' LostFocus handlers later set the colour by which button lost focus.
		lbl土質流用優先順位.BackColor = Color.Blue
		lbl土質流用優先順位.ForeColor = Color.White

	End Sub

	Private Sub opt_流用する_LostFocus(sender As Object, e As EventArgs) Handles _
		opt_流用する_0.LostFocus, opt_流用する_1.LostFocus, opt_流用する_2.LostFocus, opt_流用する_3.LostFocus, opt_流用する_4.LostFocus, opt_流用する_5.LostFocus, opt_流用する_6.LostFocus

		Dim intNo As Short
		Dim stOptName As String

		'オブジェクト名
        stOptName = CType(sender, Control).Name
		'インデックスの取得
		intNo = VB.Mid(stOptName, 10, 1)

		'色初期化
		Dim lbl土質流用優先順位 = CType(grp土質流用.Controls.Item("lbl土質流用優先順位_" & CStr(intNo)), Label)
		' Leaving a reuse button leaves its label white, unlike the gray set when a not-reuse
		' button loses focus.
		lbl土質流用優先順位.BackColor = Color.White
		lbl土質流用優先順位.ForeColor = Color.Black

	End Sub

	Private Sub opt_流用しない_LostFocus(sender As Object, e As EventArgs) Handles _
		opt_流用しない_0.LostFocus, opt_流用しない_1.LostFocus, opt_流用しない_2.LostFocus, opt_流用しない_3.LostFocus, opt_流用しない_4.LostFocus, opt_流用しない_5.LostFocus, opt_流用しない_6.LostFocus

		Dim intNo As Short
		Dim stOptName As String

		'オブジェクト名
        stOptName = CType(sender, Control).Name
		'インデックスの取得
		intNo = VB.Mid(stOptName, 11, 1)

		'色初期化
		Dim lbl土質流用優先順位 = CType(grp土質流用.Controls.Item("lbl土質流用優先順位_" & CStr(intNo)), Label)
		' Gray marks a row whose focus last left the not-reuse button, e.g. tabbing out of
		' opt_流用しない_2 greys lbl土質流用優先順位_2.
		lbl土質流用優先順位.BackColor = Color.Gray
		lbl土質流用優先順位.ForeColor = Color.Black

	End Sub

	Private Sub opt_CheckedChanged(sender As Object, e As EventArgs) Handles _
		opt土積調査計算_する.CheckedChanged, opt土積調査計算_しない.CheckedChanged,
		opt発生量入力_する.CheckedChanged, opt発生量入力_しない.CheckedChanged,
		opt偏心距離_考慮する.CheckedChanged, opt偏心距離_考慮しない.CheckedChanged

		' Any change in these three option pairs counts as an edit through the touch flag.
		' CheckedChanged fires for both buttons of a pair, so each switch calls the flag routine
		' twice.
		lotouchCheckFlag()

	End Sub
	Private Sub VScroll_Change(ByVal newScrollValue As Integer)
		' The scroll bar's current Value is read instead of the argument. Values other than 0 and
		' 1 leave both groups as they were.
		Select Case VScroll_Renamed.Value
			Case Is = 0
				Me.grp残土条件_1.Visible = True
				Me.grp残土条件_2.Visible = False

			Case Is = 1
				Me.grp残土条件_1.Visible = False
				Me.grp残土条件_2.Visible = True
		End Select
	End Sub
    Private Sub VScroll_Renamed_Scroll(eventSender As Object, e As ScrollEventArgs) Handles VScroll_Renamed.Scroll
        Dim newScrollValue As Integer = e.NewValue
        Dim eventType As ScrollEventType = e.Type
        ' スクロールの終了時にだけ処理を行う
        If eventType = ScrollEventType.EndScroll Then
            ' Acting only on EndScroll switches the groups once per scroll action instead of on
            ' every intermediate tick.
            VScroll_Change(newScrollValue)
        End If

    End Sub

    '-------------------------------------------------------------------------------
    ' 機能      : トンネル土積表を表示
    '
    ' 返り値    : なし
    '
    ' 機能説明  : なし
    '
    ' 備考      : なし
    '
    ' 作成      : 2002/10/01
    '           : 2006/12/04
    '
    ' 改訂履歴  : なし
    '-------------------------------------------------------------------------------
    Public Function loKeisanListDisp(wkFrm As frmCalcCondition2) As Object

        '施工実績
        Dim cnDAO As OleDbConnection
        Dim cmDAO As OleDbCommand
        Dim rdDAO As OleDbDataReader
        Dim stSQL As String

        Dim i As Short
        Dim k As Short

        ' False is returned when the early exit below is taken; True is set only after both list
        ' pairs are filled.
        loKeisanListDisp = False

        cnDAO = New OleDbConnection
        cmDAO = New OleDbCommand

        ' Name lists and ID lists are cleared together, because later code adds to them in pairs
        ' and relies on the same position in each.
        wkFrm.Lst選択土質名.Items.Clear()
        wkFrm.Lst順位決定.Items.Clear()
        wkFrm.Lst選択土質_ID.Items.Clear()
        wkFrm.Lst順位決定_ID.Items.Clear()

        ' The first query reads the temporary database Tmp.ewj under GPath; the soil names come
        ' later from the system database.
        cnDAO = New OleDbConnection(sdmCommon2.makeConnDBStr("Tmp.ewj", GPath))
        cnDAO.Open()


        cmDAO = cnDAO.CreateCommand()
        ' The query selects soils of the current planMode that have blnMoridoJyoken1 = -1 (the
        ' stored True), with their stored rank, sorted by rank and then by descending soil ID, so
        ' rank-0 rows come first.
        stSQL = "SELECT dat_Doshitu_Tmp.*, " & _
        "dat_RyuyoJyun_Tmp.bytRyuyoJyun " & _
        "FROM dat_Doshitu_Tmp INNER JOIN dat_RyuyoJyun_Tmp ON " & _
        "(dat_Doshitu_Tmp.bytSekkeijyotai = dat_RyuyoJyun_Tmp.bytSekkeijyotai) AND " & _
        "(dat_Doshitu_Tmp.bytDoshituID = dat_RyuyoJyun_Tmp.bytDoshituID) " & _
        "Where (((dat_Doshitu_Tmp.bytSekkeijyotai) = " & CStr(planMode) & ") And ((dat_Doshitu_Tmp.blnMoridoJyoken1) = -1)) " & _
        "ORDER BY dat_RyuyoJyun_Tmp.bytRyuyoJyun, dat_Doshitu_Tmp.bytDoshituID DESC;"

        cmDAO.CommandText = stSQL
        rdDAO = cmDAO.ExecuteReader(CommandBehavior.SingleResult)

        Doshitu1.Initialize()
        Doshitu2.Initialize()
        ' HasRows is false when no soil of this planMode is flagged for reuse; that path shows a
        ' message, redisplays, and returns without touching the list boxes.
        If rdDAO.HasRows Then

            i = 0
            k = 0
            Do While rdDAO.Read
                '流用優先順位
                If rdDAO.Item("bytRyuyoJyun") = 0 Then
                    ReDim Preserve Doshitu1.List(0 To i)
                    Doshitu1.List(i).ID = rdDAO.Item("bytDoshituID")
                    Doshitu1.List(i).RyuyoJyun1 = rdDAO.Item("bytRyuyoJyun")
                    i = i + 1
                Else
                    ReDim Preserve Doshitu2.List(0 To k)
                    Doshitu2.List(k).ID = rdDAO.Item("bytDoshituID")
                    ' Stored ranks are renumbered consecutively, so stored ranks 2, 5, 9 become 1,
                    ' 2, 3 in Doshitu2.
                    Doshitu2.List(k).RyuyoJyun1 = k + 1
                    k = k + 1
                End If
            Loop
            rdDAO.Close()

        Else

            ' The message asks the user to choose soils or set reuse before setting priorities;
            ' loKeisanDisp then redraws this form.
            MsgBox("土質流用優先順位の設定はできません。" & vbNewLine & "[土質名選択]で土質を選択するか、土質流用を「流用する」にしてください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            '表示
            Call loKeisanDisp()

            cnDAO.Close()
            cnDAO.Dispose()
            '*****************************
            Exit Function
            '*****************************
        End If

        cnDAO.Close()
        cnDAO.Dispose()

        '施工基本
        cnDAO = New OleDbConnection(sdmCommon2.makeConnDBStr(sdmCommon.DBSysVer, GPath))
        ' A new connection to the system database (sdmCommon.DBSysVer) is opened to look up names
        ' from mst_Doshitu by soil ID.
        cnDAO.Open()

        cmDAO = cnDAO.CreateCommand()
        stSQL = "SELECT mst_Doshitu.* From mst_Doshitu " & _
                "ORDER BY mst_Doshitu.bytDoshituID;"

        cmDAO.CommandText = stSQL
        rdDAO = cmDAO.ExecuteReader(CommandBehavior.SingleResult)

        If rdDAO.HasRows Then
            Do While rdDAO.Read

                ' The ID is searched in Doshitu1 first; an ID can only be in one of the two lists
                ' because each joined row went to exactly one.
                For i = 0 To Doshitu1.List.Length - 1
                    If Doshitu1.List(i).ID = rdDAO.Item("bytDoshituID") Then
                        Doshitu1.List(i).Name = rdDAO.Item("strDoshituName")
                        Exit For
                    End If
                Next
                ' A For loop that finishes without Exit For leaves i one past the last index, so i
                ' = Length means no match in Doshitu1 and Doshitu2 is searched next.
                If (i = Doshitu1.List.Length) Then
                    For i = 0 To Doshitu2.List.Length - 1
                        If Doshitu2.List(i).ID = rdDAO.Item("bytDoshituID") Then
                            Doshitu2.List(i).Name = rdDAO.Item("strDoshituName")
                            Exit For
                        End If
                    Next
                End If
            Loop
        End If

        cnDAO.Close()
        cnDAO.Dispose()

        '土質名内に表示
        For i = 0 To Doshitu1.List.Length - 1
            ' VB compares a Nothing string as equal to "", so soils with no name in mst_Doshitu
            ' are left out of both the name list and its matching ID list.
            If Doshitu1.List(i).Name <> Nothing Then
                wkFrm.Lst選択土質名.Items.Add(Doshitu1.List(i).Name)
                wkFrm.Lst選択土質_ID.Items.Add(Doshitu1.List(i).ID)
            End If
        Next
        ' The first soil is preselected when the list's Count is non-zero.
        If Doshitu1.Count <> 0 Then wkFrm.Lst選択土質名.SelectedIndex = 0


        '順位決定内に表示
        For i = 0 To Doshitu2.List.Length - 1
            If Doshitu2.List(i).Name <> Nothing Then
                wkFrm.Lst順位決定.Items.Add(Doshitu2.List(i).Name)
                wkFrm.Lst順位決定_ID.Items.Add(Doshitu2.List(i).ID)
            End If
        Next
        If Doshitu2.Count <> 0 Then wkFrm.Lst順位決定.SelectedIndex = 0

        ' Reached only when the first query returned rows; both list pairs are filled by then.
        loKeisanListDisp = True

    End Function

    '-------------------------------------------------------------------------------
    ' 機能      : トンネル土積表順位決定をDBに保存
    '
    ' 返り値    : なし
    '
    ' 機能説明  : なし
    '
    ' 備考      : なし
    '
    ' 作成      : 2002/10/01
    '           : 2006/12/04
    '
    ' 改訂履歴  : なし
    '-------------------------------------------------------------------------------
    Public Sub loKeisanListSave()

        Dim i As Short

        Dim cnDAO As OleDbConnection
        Dim cmDAO As OleDbCommand
        Dim rdDAO As OleDbDataReader

        Dim stSQL As String

        cnDAO = New OleDbConnection
        cmDAO = New OleDbCommand

        cnDAO = New OleDbConnection(sdmCommon2.makeConnDBStr("Tmp.ewj", GPath))
        cnDAO.Open()

        cmDAO = cnDAO.CreateCommand()
        stSQL = "SELECT dat_RyuyoJyun_Tmp.* " & _
                "From dat_RyuyoJyun_Tmp " & _
                "Where (((dat_RyuyoJyun_Tmp.bytSekkeijyotai) = " & CStr(planMode) & ")) " & _
                "ORDER BY dat_RyuyoJyun_Tmp.bytDoshituID;"

        cmDAO.CommandText = stSQL
        rdDAO = cmDAO.ExecuteReader(CommandBehavior.SingleResult)

        Dim stSet As String
        Dim stWhere As String
        If rdDAO.HasRows Then

            ' All ranks for this planMode are first reset to 0, so any soil not in Doshitu2 ends
            ' up unranked.
            stSet = "bytRyuyoJyun = 0"
            stWhere = "bytSekkeijyotai = " & CStr(planMode)
            Call loUpdateSet("dat_RyuyoJyun_Tmp", stSet, stWhere)

            i = 0
            Do While rdDAO.Read

                ' Each stored row gets the rank from the Doshitu2 entry with the same ID, e.g. the
                ' second entry in Doshitu2 writes bytRyuyoJyun = 2.
                For i = 0 To Doshitu2.List.Length - 1
                    If Doshitu2.List(i).ID = rdDAO.Item("bytDoshituID") Then
                        stSet = "bytRyuyoJyun = " & CStr(Doshitu2.List(i).RyuyoJyun1)
                        stWhere = "bytSekkeijyotai = " & CStr(planMode) & " AND bytDoshituID = " & rdDAO.Item("bytDoshituID")
                        Call loUpdateSet("dat_RyuyoJyun_Tmp", stSet, stWhere)
                    End If
                Next i

                ' The For loop above resets i on the next row, so this increment does not change
                ' which entries are matched.
                i = i + 1
            Loop

        End If

        cnDAO.Close()
        '2002.08.10 add 更新後ｻｰﾊﾞｰをﾘﾛｰﾄﾞしないとカウント値が更新ない
        cnDAO.Dispose()
        '2002.08.10 add END

        '土質流用の順位を最新に更新
        cnDAO = New OleDbConnection(sdmCommon2.makeConnDBStr("Tmp.ewj", GPath))
        cnDAO.Open()

        cmDAO = cnDAO.CreateCommand()
        ' The second pass writes each Doshitu entry's reuse flag and rank into dat_Doshitu_Tmp for
        ' the soils of this planMode.
        stSQL = "SELECT dat_Doshitu_Tmp.* " & _
                "From dat_Doshitu_Tmp " & _
                "WHERE dat_Doshitu_Tmp.bytSekkeijyotai=" & CStr(planMode) & " " & _
                "ORDER BY dat_Doshitu_Tmp.bytDoshituID;"

        cmDAO.CommandText = stSQL
        rdDAO = cmDAO.ExecuteReader(CommandBehavior.SingleResult)

        If rdDAO.HasRows Then
            Do While rdDAO.Read

                For i = 0 To Doshitu.Count - 1
                    If Doshitu.List(i).ID = rdDAO.Item("bytDoshituID") Then
                        ' CStr of a Boolean produces the SQL text True or False for
                        ' blnMoridoJyoken1.
                        stSet = "blnMoridoJyoken1 = " & CStr(Doshitu.List(i).Ryuyoh)
                        stWhere = "bytSekkeijyotai = " & CStr(planMode) & " AND bytDoshituID = " & rdDAO.Item("bytDoshituID")
                        Call loUpdateSet("dat_Doshitu_Tmp", stSet, stWhere)
                        ' Reused soils keep their RyuyoJyun1 value; soils not reused get
                        ' bytRyuyoJyun1 = 0 so no rank is left on them.
                        If Doshitu.List(i).Ryuyoh Then
                            stSet = "bytRyuyoJyun1 = " & CStr(Doshitu.List(i).RyuyoJyun1)
                            stWhere = "bytSekkeijyotai = " & CStr(planMode) & " AND bytDoshituID = " & rdDAO.Item("bytDoshituID")
                            Call loUpdateSet("dat_Doshitu_Tmp", stSet, stWhere)
                        Else
                            stSet = "bytRyuyoJyun1 = " & CStr(0)
                            stWhere = "bytSekkeijyotai = " & CStr(planMode) & " AND bytDoshituID = " & rdDAO.Item("bytDoshituID")
                            Call loUpdateSet("dat_Doshitu_Tmp", stSet, stWhere)
                        End If
                    End If
                Next i
            Loop

        End If

        cnDAO.Close()
        '2002.08.10 add
        cnDAO.Dispose()
        '2002.08.10 add END

    End Sub

    '-------------------------------------------------------------------------------
    ' 機能      : 更新さ用更新関数
    '
    ' 返り値    : 
    '
    ' 機能説明  : 
    '
    ' 備考      : なし
    '
    ' 作成      : 2006/12/13
    '
    ' 改訂履歴  : なし
    '-------------------------------------------------------------------------------
    Private Sub loUpdateSet(ByVal wkTable As String, ByVal wkSetValue As String, ByVal wkWhere As String)
        ' Every update opens and closes its own connection to Tmp.ewj, separate from the
        ' connection the caller is still reading, and the Finally block closes it even if the
        ' statement throws.
        Dim cnDAO As OleDbConnection = New OleDbConnection
        Dim cmDAO As OleDbCommand = New OleDbCommand
        cnDAO = New OleDbConnection(sdmCommon2.makeConnDBStr("Tmp.ewj", GPath))

        Dim stSQL As String

        cnDAO.Open()
        Try

        cmDAO = cnDAO.CreateCommand()
        ' The statement is built by plain concatenation, so callers must pass a complete SET
        ' clause and WHERE clause, as the save routine does with numeric values.
        stSQL = "UPDATE " + wkTable + " SET " + wkSetValue + " WHERE " + wkWhere
        cmDAO.CommandText = stSQL
        cmDAO.ExecuteNonQuery()

        Finally
        cnDAO.Close()
        cnDAO.Dispose()
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    ' 機能      : 流用優先順位を確定時に設定し直す関数
    '
    ' 返り値    :
    '
    ' 機能説明  :
    '
    ' 備考      : なし
    '
    ' 作成      : 2002/09/12
    '
    ' 改訂履歴  : なし
    '-------------------------------------------------------------------------------
    Sub loKeisanRyuyoJyun1Chenge()
        '-------------------------------------------------------------------------------
        ' 機能      : 流用優先順位を確定時に設定し直す関数
        '
        ' 返り値    :
        '
        ' 機能説明  :
        '
        ' 備考      : なし
        '
        ' 作成      : 2002/09/12
        '
        ' 改訂履歴  : なし
        '-------------------------------------------------------------------------------
        Dim w_Tmp As EmployeeRecord
        Dim w_intCount As Short
        Dim index1 As Short
        Dim index2 As Short

        index1 = 0

        ' Reorders Doshitu so that soils listed in Doshitu2 move to the front in Doshitu2's order,
        ' each ranked by its new position. For example, with Doshitu IDs [3,5,7] and Doshitu2 IDs
        ' [7,3], 7 swaps to position 0 with rank 1, then 3 swaps to position 1 with rank 2, giving
        ' [7,3,5].
        For index2 = 0 To Doshitu2.List.Length - 1

            For w_intCount = index1 To Doshitu.Count - 1

                ' The search starts at index1, so positions already placed are never disturbed. A
                ' Doshitu2 ID that is not found leaves index1 unchanged.
                If (Doshitu.List(w_intCount).ID = Doshitu2.List(index2).ID) Then
                    '退避
                    w_Tmp.ID = Doshitu.List(w_intCount).ID
                    w_Tmp.Name = Doshitu.List(w_intCount).Name
                    w_Tmp.Ryuyoh = Doshitu.List(w_intCount).Ryuyoh
                    ' Only the entry moved forward gets a new rank (index1 + 1); the entry swapped
                    ' out keeps its old RyuyoJyun1.
                    w_Tmp.RyuyoJyun1 = index1 + 1
                    w_Tmp.RyuyoJyun2 = Doshitu.List(w_intCount).RyuyoJyun2

                    Doshitu.List(w_intCount).ID = Doshitu.List(index1).ID
                    Doshitu.List(w_intCount).Name = Doshitu.List(index1).Name
                    Doshitu.List(w_intCount).Ryuyoh = Doshitu.List(index1).Ryuyoh
                    Doshitu.List(w_intCount).RyuyoJyun1 = Doshitu.List(index1).RyuyoJyun1
                    Doshitu.List(w_intCount).RyuyoJyun2 = Doshitu.List(index1).RyuyoJyun2

                    Doshitu.List(index1).ID = w_Tmp.ID
                    Doshitu.List(index1).Name = w_Tmp.Name
                    Doshitu.List(index1).Ryuyoh = w_Tmp.Ryuyoh
                    Doshitu.List(index1).RyuyoJyun1 = w_Tmp.RyuyoJyun1
                    Doshitu.List(index1).RyuyoJyun2 = w_Tmp.RyuyoJyun2

                    ' index1 counts the matched soils, so after the loop the first index1 entries
                    ' of Doshitu are the ranked soils.
                    index1 = index1 + 1

                    Exit For
                End If

            Next w_intCount

        Next index2

    End Sub

    Public Sub loKeisan_TextSave()

        ' Copies the screen state into the shared Doshitu record: the priority method is stored as
        ' the combo's list position, and each option is stored as the Checked state of its button.
        Doshitu.Yuusen = cbo土質流用優先方式.SelectedIndex
        Doshitu.ShikigaiMorido = opt転圧工法する.Checked
        Doshitu.DosekiKeisan = opt土積調査計算_する.Checked
        Doshitu.KiridoMorido = opt発生量入力_する.Checked
        Doshitu.Henshin = opt偏心距離_考慮する.Checked
        ' Val reads empty text as 0, which btn終了_Click then refuses with its own message.
        Doshitu.BDMax = Val(txt縦断流用.Text)
        Doshitu.BDave = Val(txt横断流用.Text)

        Doshitu.ZandoBasyo1 = txt第一捨土指定場所.Text
        ' The distance texts are assigned as they are typed, without the Val conversion used for
        ' the two reuse limits above.
        Doshitu.ZandoKyori1 = txt残土運搬距離1.Text
        Doshitu.ZandoMemo1 = txt残土条件_コメント1.Text

        Doshitu.ZandoBasyo2 = txt第二捨土指定場所.Text
        Doshitu.ZandoKyori2 = txt残土運搬距離2.Text
        Doshitu.ZandoMemo2 = txt残土条件_コメント2.Text

        Doshitu.Fusokudo = opt不足土流用.Checked
        Doshitu.FusokudoKyori = txt不足土運搬距離.Text
        Doshitu.FusokudoMemo = txt不足土条件_コメント.Text

        Dim index As Short
        Dim lbl土質流用優先順位 As Label
        ' Each index below Doshitu.Count needs a label named lbl土質流用優先順位_N in grp土質流用; the row
        ' name is taken from that label's text.
        For index = 0 To Doshitu.Count - 1
            lbl土質流用優先順位 = grp土質流用.Controls.Item("lbl土質流用優先順位_" & CStr(index))
            Doshitu.List(index).Name = lbl土質流用優先順位.Text
        Next index

    End Sub


End Class
