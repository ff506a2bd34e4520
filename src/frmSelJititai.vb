' Lets the user pick a municipality, filtered by a type chosen in a combo box, and returns its
' name to the caller. lo_Extraction loads the grid from mst_City, newest dtmSelected first, and
' runs again whenever the type changes. Choosing a row (button or double-click) stamps that row's
' dtmSelected, stores the name in lo工事箇所 and closes the form. Cancelling sets loキャンセル instead.
' FormCloseMode tells FormClosing whether a close came from these buttons or from elsewhere.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb		'2018/01/30 引数だけ使用していたので追加
Imports C1.Win.C1TrueDBGrid		'2018/02/05 引数だけ使用していたので追加

Friend Class frmSelJititai
	Inherits System.Windows.Forms.Form
	
	'********************************************************************************
	'*　機能：自治体名一覧テーブルより読んで、工事箇所を選択する
	'*
	'*　入力：なし
	'*
	'*　出力：なし
	'*
	'*　備考：なし
	'*
	'********************************************************************************
	
	Private FormCloseMode As Integer = 0 'フォームロード時に初期化
    Private intHeadClickSw As Short

    ''' <summary>
    ''' Holds the chosen municipality name once selection succeeds, and stays unset after a cancel.
    ''' </summary>
    Protected Friend lo工事箇所 As String
    ''' <summary>
    ''' Reset to False on load and set True only by the cancel button, so callers can tell a cancel
    ''' from a selection.
    ''' </summary>
    Protected Friend loキャンセル As Boolean

    Private Sub frmSelJititai_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A close not started by a button (mode 0) is cancelled and sent through the cancel button
        ' instead. That button closes again with mode 1, so the second pass reaches WindowChenge.
        If FormCloseMode = 0 AndAlso isAbort = False Then
            ' The form is made visible before the cancel button is clicked in code.
            If Visible = False Then
                Visible = True
            End If
            btnキャンセル.PerformClick()
            e.Cancel = True
        Else
            WindowChenge(Me)
        End If
	End Sub
	
    Private Sub frmSelJititai_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        gb_MakeComboBox(cbo自治体種別, Con_Enum_ComboBox_Identifier.自治体種別)
        ' The combo must have a selection before lo_Extraction runs, because the query reads its
        ' SelectedItem.
        gb_SetComboItem(cbo自治体種別, 1)
        C1TrueDBGrid1.RowHeight = 16

        'データをDBからセットする
        lo_Extraction()
        'TrueDBGridの共通設定
        tdbgSetCommonProperty_referenceGrid(C1TrueDBGrid1, 0)

        ' Column indexes 0 and 1 follow the order of the aliases in the SELECT.
        C1TrueDBGrid1.Columns(0).Caption = "自治体番号"
        C1TrueDBGrid1.Columns(1).Caption = "自治体名"

        C1TrueDBGrid1.Splits(0).DisplayColumns(0).HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        C1TrueDBGrid1.Splits(0).DisplayColumns(0).HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Center
        C1TrueDBGrid1.Splits(0).DisplayColumns(1).HeadingStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
        C1TrueDBGrid1.Splits(0).DisplayColumns(1).HeadingStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Center
        C1TrueDBGrid1.Splits(0).ExtendRightColumn = True

        ' Columns looked up by name depend on the SQL aliases 自治体番号 and 自治体名.
        C1TrueDBGrid1.Splits(0).DisplayColumns("自治体番号").Height = 18
        C1TrueDBGrid1.Splits(0).DisplayColumns("自治体名").Height = 18

        C1TrueDBGrid1.Splits(0).DisplayColumns("自治体番号").Width = 43
        C1TrueDBGrid1.Splits(0).DisplayColumns("自治体名").Width = 220

        C1TrueDBGrid1.HeadingStyle.BackColor = System.Drawing.Color.Silver
        C1TrueDBGrid1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        C1TrueDBGrid1.RecordSelectors = False

        ' Sorting stays off so the query order (most recently selected first) is kept.
        C1TrueDBGrid1.AllowSort = False

        loキャンセル = False

        'フォームの位置を設定（MDIフォームの子フォームの場合は無効にする）
        WindowPOsi(Me)
    End Sub
	
	''' <summary>
	''' Fills the grid with the municipalities of the currently selected type. It opens and closes
	''' its own connection on each call.
	''' </summary>
	Private Sub lo_Extraction()

		Dim sql_text As String

		Dim Cn As New OleDbConnection
		Dim cm As New OleDbCommand
		Dim da As New OleDbDataAdapter
		Dim dt As New DataTable

		Cn = New OleDbConnection(makeConnDBStr("SysConf320.ewj", GPath))

		Cn.Open()
		cm = Cn.CreateCommand

		sql_text = ""
		sql_text = sql_text & "SELECT"
		sql_text = sql_text & "     intCityID    AS 自治体番号"
		sql_text = sql_text & "    ,strCityName  AS 自治体名"
        ' The vbCr characters act only as whitespace between SQL clauses.
        sql_text = sql_text & vbCr
		sql_text = sql_text & "FROM"
		sql_text = sql_text & "     mst_City"
		sql_text = sql_text & vbCr
		sql_text = sql_text & "WHERE"
        ' The type number is placed straight into the SQL, so SelectedItem must be a gb_ComboItem.
        sql_text = sql_text & "     bytCityKubun = " & CType(cbo自治体種別.SelectedItem, gb_ComboItem).Number
		sql_text = sql_text & vbCr
		sql_text = sql_text & "ORDER BY "
		'21世紀最後の改造：最終使用年月日順の降順ソートを追加
		sql_text = sql_text & "     dtmSelected DESC"
		sql_text = sql_text & "    ,intCityID"
		
		cm.CommandText = sql_text
        da = New OleDbDataAdapter(cm)
		dt.Clear()
		da.Fill(dt)
		da.Dispose()
		C1TrueDBGrid1.DataSource = dt
		dt.Dispose()

		' Passing True asks the grid to keep its existing column settings when it rebinds on later
		' reloads.
		C1TrueDBGrid1.SetDataBinding(dt, "", True)

		Cn.Close()

		Cn.Dispose()

	End Sub
	
	Private Sub C1TrueDBGrid1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles C1TrueDBGrid1.DoubleClick
		' A double-click behaves exactly like the select button.
		btn選択_Click(eventSender, eventArgs)
	End Sub
	
    Private Sub btn選択_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn選択.Click

        Dim sql_text As String

        Dim Cn As New OleDbConnection
        Dim cm As New OleDbCommand
        Dim tran As OleDbTransaction
        Dim ret As Integer

        Dim iCityID As Integer
        Dim strCityName As String = ""

        Dim sel_row As Integer
        Dim sel_col As Integer

        sel_row = C1TrueDBGrid1.Row
        sel_col = C1TrueDBGrid1.Col

        ' Nothing happens if the current row has no number, so the form stays open.
        If Not IsDBNull((C1TrueDBGrid1(sel_row, "自治体番号"))) Then
            If C1TrueDBGrid1(sel_row, "自治体番号").ToString <> "" Then
                iCityID = CInt(C1TrueDBGrid1(sel_row, "自治体番号").ToString)
                strCityName = C1TrueDBGrid1(sel_row, "自治体名").ToString
                Try
                    Cn = New OleDbConnection(makeConnDBStr("SysConf320.ewj", GPath))
                    Cn.Open()
                    cm = Cn.CreateCommand()
                    tran = Cn.BeginTransaction()

                    cm.Transaction = tran

                    sql_text = ""
                    sql_text = sql_text & "UPDATE"
                    sql_text = sql_text & "     mst_City"
                    sql_text = sql_text & "     SET"
                    ' Now is turned into text using the current culture and written as a quoted
                    ' literal.
                    sql_text = sql_text & "     dtmSelected = '" & Now & "'"
                    sql_text = sql_text & vbCrLf
                    sql_text = sql_text & "WHERE" & vbCr
                    sql_text = sql_text & "         intCityID    = " & iCityID
                    ' The ? placeholder is filled by position from the parameter added below.
                    sql_text = sql_text & "     AND strCityName  = ?"
                    sql_text = sql_text & "     AND bytCityKubun = " & CType(cbo自治体種別.SelectedItem, gb_ComboItem).Number
                    cm.CommandText = sql_text
                    cm.Parameters.AddWithValue("strCityName", strCityName)
                    ' The row count is not checked: a match of zero rows still commits and closes
                    ' the form.
                    ret = cm.ExecuteNonQuery
                    tran.Commit()
                Catch ex As System.Exception
                    ' On any failure the form stays open and lo工事箇所 stays unchanged.
                    MsgBox("更新に失敗しました。", MsgBoxStyle.Critical, My.Application.Info.Title)
                    Exit Sub
                Finally
                    Cn.Close()
                    Cn.Dispose()
                End Try

                Dim sFrm As New frmSYOKISETTEI
                lo工事箇所 = strCityName

                ' Mode 1 lets FormClosing allow this close. Resetting it to 0 afterward restores
                ' the redirect for any later close.
                FormCloseMode = 1
                Me.Close()
                FormCloseMode = 0
            End If
        End If
	End Sub
	
	
	Private Sub btnキャンセル_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnキャンセル.Click
        ' Marks the result as cancelled, then closes in mode 1 so FormClosing does not redirect it
        ' again.
        loキャンセル = True
        FormCloseMode = 1
        Me.Close()
        FormCloseMode = 0
	End Sub
	
	Private Sub cbo自治体種別_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbo自治体種別.SelectedIndexChanged
		' Reloads the grid for the new type, then moves focus to the grid so a row can be picked
		' at once.
		lo_Extraction()
        C1TrueDBGrid1.Focus()
	End Sub
	
End Class
