' Edits the initial-settings row of dat_Init in Tmp.ewj for the current dataMode (road or river)
' and planMode, and on first entry also generates the station rows in dat_Sokuten. On load,
' isFirstEntry decides whether the data is new. That result, kept in intFirst, switches the layout
' between editable start, end and standard-distance boxes and read-only labels, and it decides
' whether station rows are built. Saving runs loCheckInput, loCheckLegal, loUpdate and, for new
' data, loMakeSokutenRec in that order, and stops at the first failure. Control edits set
' intChangeFlag so that cancelling can ask for confirmation, and FormCloseMode lets the two
' buttons close the form while every other close is routed through the cancel button.
Imports System.Data.OleDb
''' <summary>
''' Reads dataMode, planMode and GPath, which are defined outside this class, on nearly every path;
''' they choose the layout, the per-plan column suffix, the station filter and the database
''' location.
''' </summary>
Friend Class frmSYOKISETTEI
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' At 0, FormClosing intercepts a close and replays it through btnキャンセル. The save and cancel
    ''' buttons set it to 1 only around their own Me.Close call and put it back to 0 right after.
    ''' </summary>
    Dim FormCloseMode As Integer = 0
    ''' <summary>
    ''' 1 when isFirstEntry finds no dat_Init row or an empty strRosen. Only then are start, end and
    ''' standard distance editable, validated, written and turned into station rows; at 0 they are
    ''' shown as labels.
    ''' </summary>
    Dim intFirst As Short    '新規データの場合１（初期値を記録）

    ''' <summary>
    ''' Set to 1 by the TextChanged and SelectionChangeCommitted handlers and reset to 0 at the end
    ''' of Load, so only edits made after loading count; btnキャンセル asks for confirmation only when it
    ''' is 1.
    ''' </summary>
    Dim intChangeFlag As Short = 0   'データに変化あり（1）

    Private Const TBL_M_NENGOU As String = "mst_Nengou"
    Private Const TBL_M_DOUROKUBUN As String = "mst_RosenKubun"
    Private Const TBL_M_DOURO As String = "mst_Rosen"
    Private Const TBL_M_JITITAIKUBUN As String = "mst_CityKubun"
    Private Const TBL_M_JITITAI As String = "mst_City"
    Private Const TBL_D_INIT As String = "dat_Init"
    Private Const TBL_D_SOKUTEN As String = "dat_Sokuten"

    ''' <summary>
    ''' Makes the form an MDI child of frmMother and shows that parent form as well.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = frmMother
        frmMother.Show()
    End Sub

    ''' <summary>
    ''' Only marks the form as edited for the cancel prompt; the callers below use no result from
    ''' it.
    ''' </summary>
    Public Function setChangeFlag() As Short
        '     変更フラグセット

        intChangeFlag = 1
    End Function
    ''' <summary>
    ''' Reads the first dat_Init row and returns 1 when the table is empty or its strRosen is empty.
    ''' A null strRosen also gives 1, because DBNull.ToString returns an empty string. Any stored
    ''' route or river name gives 0.
    ''' </summary>
    Public Function isFirstEntry() As Short
        Dim wkConn As New OleDbConnection
        Dim wkCommand As New OleDbCommand
        Dim wkDataAdapter As New OleDbDataAdapter
        ' Each database helper in this form opens its own connection from makeConnDBStr with a
        ' file name and GPath, and closes it before returning; no connection is kept between
        ' calls.
        wkConn = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        wkConn.Open()
        wkCommand = wkConn.CreateCommand
        Dim wkStr As String
        wkStr = ""
        wkStr &= "SELECT dat_Init.* FROM dat_Init" & vbCr
        wkCommand.CommandText = wkStr
        Dim wkDataReader As OleDbDataReader
        wkDataReader = wkCommand.ExecuteReader(CommandBehavior.SingleResult)
        If wkDataReader.HasRows = True Then
            wkDataReader.Read()
            If CType(wkDataReader("strRosen").ToString, String) = "" Then
                isFirstEntry = 1
            Else
                isFirstEntry = 0
            End If
            wkDataReader.Close()
        Else
            isFirstEntry = 1
        End If
        wkConn.Close()
        wkConn.Dispose()
    End Function
    ''' <summary>
    ''' A close that does not come from the two buttons (FormCloseMode 0) is cancelled and replayed
    ''' as a click on btnキャンセル, so it passes through the same confirmation. When isAbort is True, or
    ''' a button has set the mode to 1, the close goes through to WindowChenge.
    ''' </summary>
    Private Sub frmSYOKISETTEI_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If FormCloseMode = 0 AndAlso isAbort = False Then
            If Me.Visible = False Then Me.Visible = True
            ' btnキャンセル sets FormCloseMode to 1 and calls Me.Close itself, so that inner close
            ' reaches the Else branch. If the user answers No at its prompt, nothing closes and
            ' e.Cancel keeps the form open.
            btnキャンセル.PerformClick()
            e.Cancel = True
        Else
            WindowChenge(Me)
        End If

    End Sub

    ''' <summary>
    ''' The order matters. intFirst must be known before lo_DispData and the value loaders branch on
    ''' it, and lo_InitilizeControl must fill the combo boxes before lo_setInitValue or lo_DispSet
    ''' select items in them.
    ''' </summary>
    Private Sub frmSYOKISETTEI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cursor.Current = Cursors.WaitCursor
        '【機能】
        'initial 設定
        'データ読込
        '画面設計

        intFirst = isFirstEntry()

        Call drowPlanMode(lblMode)

        Call lo_InitilizeControl() '画面設定
        Call lo_DispData()

        ' New data gets default values; existing data is loaded from dat_Init and dat_Sokuten.
        If intFirst = 1 Then
            Call lo_setInitValue()
        Else
            Call lo_DispSet()  '既存データ表示
        End If

        ' Filling the controls above fires the TextChanged handler, which sets intChangeFlag.
        ' Clearing it here means only edits the user makes afterwards trigger the cancel prompt.
        intChangeFlag = 0

        Call WindowPOsi(CType(Me, Form))

    End Sub

    ''' <summary>
    ''' Saves and closes in this order: confirmation, field check, date check, dat_Init update, then
    ''' station creation for new data only. Any failure shows a message and leaves the form open
    ''' with what was typed. Each step commits on its own, so a failure in station creation happens
    ''' after dat_Init has already been updated.
    ''' </summary>
    Private Sub btn終了_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn終了.Click
        '【機能】
        '   入力されているデータを更新する
        '【引数】
        '
        '【戻り値】
        '   
        '更新
        Dim checkInput As Short = 0
        Dim wkStr As String = ""
        Dim checkLegal As Short = 0

        If MsgBox("初期設定 を（更新）保存し終了します。よろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        '入力データチェック
        Call loCheckInput(checkInput, wkStr)
        ' loCheckInput has put the failing field's label in wkStr and focused that control; the
        ' message adds a fixed suffix to that label.
        If checkInput <> 0 Then
            Call MsgBox(wkStr & "が正しくありません。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If
        '日付チェック
        Call loCheckLegal(checkLegal, wkStr)
        ' loCheckLegal reuses wkStr in the same way, always with the creation-date label.
        If checkLegal <> 0 Then
            Call MsgBox(wkStr & "が正しくありません。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Exit Sub
        End If
        '初期設定テーブル　更新
        If loUpdate() = False Then
            Call MsgBox("データ書込みに失敗しました。", MsgBoxStyle.Critical, My.Application.Info.Title)
            Exit Sub
        End If
        '測点データ作成
        If intFirst = 1 Then
            If loMakeSokutenRec() = False Then
                Call MsgBox("測点データ作成に失敗しました。", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If
        End If

        ' A dataMode other than DataModeEnum.Typ管理_基準 or DataModeEnum.Typ河川_基準 records no process state.
        Select Case dataMode
            Case DataModeEnum.Typ管理_基準   '工事
                Call setProcState(planMode, 1, 1)
            Case DataModeEnum.Typ河川_基準  '工起
                Call setProcState(planMode, 21, 1)
        End Select
        ' Reached only after every earlier step succeeded.
        SaveInit = True   '初期設定更新=True

        ' Lets FormClosing pass this Close through instead of sending it to btnキャンセル; resetting it
        ' right after means later closes are intercepted again.
        FormCloseMode = 1

        Me.Close()
        FormCloseMode = 0

        frmMainmenu.Show()
    End Sub
    ''' <summary>
    ''' Checks the fields in screen order and stops at the first failure. On failure, checkInput
    ''' becomes 1, wkBuf receives the label used in the error message, and that control gets focus.
    ''' When everything passes, checkInput stays 0 and wkBuf is left unchanged.
    ''' </summary>
    Private Sub loCheckInput(ByRef checkInput As Short, ByRef wkBuf As String)
        '入力チェック
        checkInput = 0
        If txt年号_工事年度.Text = "" Then
            wkBuf = "年号"
            txt年号_工事年度.Focus()
            checkInput = 1
            Exit Sub
        End If
        ' A year that is blank, 0 or 00 is rejected. Any other text passes this check; loUpdate
        ' later converts it with Convert.ToInt32.
        If txt年度.Text = "" Or txt年度.Text = "0" Or txt年度.Text = "00" Then
            wkBuf = "年度"
            txt年度.Focus()
            checkInput = 1
            Exit Sub
        End If
        ' An era with no date counts as no creation date at all, so the era is cleared and both
        ' are saved empty. The date is tested in the form gbChengeDate returns it, after trimming.
        If isInputDbNullOrEmpty(txt年号_作成日付.Text) = False And isInputDbNullOrEmpty(gbChengeDate(txt日付.Text).Trim) = True Then  '年号のチェック　ok 20131011
            txt年号_作成日付.Text = ""
        End If

        ' A creation date without an era is an error.
        If isInputDbNullOrEmpty(txt年号_作成日付.Text) = True And isInputDbNullOrEmpty(gbChengeDate(txt日付.Text).Trim) = False Then  '年号のチェック　ok 20131011
            wkBuf = "作成日付"
            txt年号_作成日付.Focus()
            checkInput = 1
            Exit Sub
        End If

        ' Start, end and standard distance can only be typed for new data, so they are checked
        ' only then; both ends must be numeric.
        If intFirst = 1 Then
            If txt始点.Text = "" Or IsNumeric(txt始点.Text) = False Then
                wkBuf = "始点"
                txt始点.Focus()
                checkInput = 1
                Exit Sub
            End If
            If txt終点.Text = "" Or IsNumeric(txt終点.Text) = False Then
                wkBuf = "終点"
                txt終点.Focus()
                checkInput = 1
                Exit Sub
            End If
            ' River data in the conKeisikiSyokiti form takes its standard distance from
            ' txt標準単距離_測点, and every other case uses txt標準単距離. The value must be present and above
            ' zero, so 0 fails.
            If dataMode = DataModeEnum.Typ河川_基準 And CType(cbo形式.SelectedItem, gb_ComboItem).Number = conKeisikiSyokiti Then
                If isInputDbNullOrEmpty(txt標準単距離_測点.Text) = True OrElse Val(txt標準単距離_測点.Text) <= 0 Then
                    wkBuf = "標準単距離"
                    txt標準単距離_測点.Focus()
                    checkInput = 1
                    Exit Sub
                End If
            Else
                If isInputDbNullOrEmpty(txt標準単距離.Text) = True OrElse Val(txt標準単距離.Text) <= 0 Then
                    wkBuf = "標準単距離"
                    txt標準単距離.Focus()
                    checkInput = 1
                    Exit Sub
                End If
            End If

            ' The conKeisikiKawa form also needs the metre offsets after the km start and end.
            ' Here they are only checked for being non-empty.
            If dataMode = DataModeEnum.Typ河川_基準 And CType(cbo形式.SelectedItem, gb_ComboItem).Number = conKeisikiKawa Then
                If txt河川_始点.Text = "" Then
                    wkBuf = "始点"
                    txt河川_始点.Focus()
                    checkInput = 1
                    Exit Sub
                End If
                If txt河川_終点.Text = "" Then
                    wkBuf = "終点"
                    txt河川_終点.Focus()
                    checkInput = 1
                    Exit Sub
                End If
            End If
        End If
        ' Type and name are required in both modes; only the label in the message differs between
        ' road and river.
        Select Case dataMode
            Case DataModeEnum.Typ管理_基準   '工事
                If cbo種別.Text = "" Then
                    wkBuf = "道路種別"
                    cbo種別.Focus()
                    checkInput = 1
                    Exit Sub
                End If

                If txt路線名.Text = "" Then
                    wkBuf = "路線名"
                    txt路線名.Focus()
                    checkInput = 1
                    Exit Sub
                End If
            Case DataModeEnum.Typ河川_基準  '工起
                If cbo種別.Text = "" Then
                    wkBuf = "河川種別"
                    cbo種別.Focus()
                    checkInput = 1
                    Exit Sub
                End If

                If txt路線名.Text = "" Then
                    wkBuf = "河川名"
                    txt路線名.Focus()
                    checkInput = 1
                    Exit Sub
                End If
        End Select

    End Sub
    ''' <summary>
    ''' Runs only when a creation era is present. It reads txt日付 as three two-character fields at
    ''' positions 1, 4 and 7, skipping characters 3 and 6. For example, 05.02.30 gives year 5, month
    ''' 2 and day 30, and it fails because month 2 accepts days 1 to 29 in every year. The year must
    ''' be above 0 and the month 1 to 12. Non-numeric parts become 0 through Val and fail.
    ''' </summary>
    Private Sub loCheckLegal(ByRef checkLegal As Short, ByRef wkStr As String)
        Dim m As Integer = 0, d As Integer = 0

        checkLegal = 0
        If isInputDbNullOrEmpty(txt年号_作成日付.Text) = False Then  '年号のチェック　
            ' Set before the test so the caller's message names the creation date whenever
            ' checkLegal ends as 1.
            wkStr = "作成日付"
            '日付チェック
            Dim y As Integer = 0
            y = CType(Val(Mid(txt日付.Text, 1, 2).Trim), Integer)
            m = CType(Val(Mid(txt日付.Text, 4, 2).Trim), Integer)
            d = CType(Val(Mid(txt日付.Text, 7, 2).Trim), Integer)
            If y > 0 AndAlso (m >= 1 And m <= 12) Then
                Select Case m
                    Case 1, 3, 5, 7, 8, 10, 12
                        If d >= 1 And d <= 31 Then
                        Else
                            checkLegal = 1
                        End If
                    Case 2
                        If d >= 1 And d <= 29 Then
                        Else
                            checkLegal = 1
                        End If
                    Case Else
                        If d >= 1 And d <= 30 Then
                        Else
                            checkLegal = 1
                        End If
                End Select
            Else
                checkLegal = 1
            End If
            If checkLegal = 1 Then
                txt年号_作成日付.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the screen values into dat_Init inside a transaction. If anything throws, it rolls
    ''' back and returns False. The stored eras are read first so that, after a successful write, a
    ''' changed era can become the new option default.
    ''' </summary>
    Private Function loUpdate() As Boolean
        Dim wkConn As New OleDbConnection
        Dim wkCommand As New OleDbCommand
        Dim wkStr As String
        Dim wkTransaction As OleDbTransaction = Nothing
        Dim wkPrimaryNo As String = ""
        Dim wkParent As OleDbDataReader
        Dim buf_txtGengo As String, buf_txtDate As String
        Dim grpStr As String

        ' planMode picks the digit appended to the per-plan columns. For example, planMode 2
        ' writes txtGengo2 and txtDate2, the same columns lo_DispSet reads back.
        Select Case planMode
            Case 0  '設計時期
                wkPrimaryNo = "0"
            Case 1   '契約時期
                wkPrimaryNo = "1"
            Case 2   '作成時期
                wkPrimaryNo = "2"
            Case 3  '実施時期
                wkPrimaryNo = "3"
        End Select

        wkConn = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        wkConn.Open()
        wkCommand = wkConn.CreateCommand
        wkStr = ""
        wkStr &= "SELECT * FROM dat_Init" & vbCr
        wkCommand.CommandText = wkStr
        wkParent = wkCommand.ExecuteReader(CommandBehavior.SingleResult)

        buf_txtGengo = ""
        buf_txtDate = ""


        ' buf_txtGengo keeps the stored construction-year era, and buf_txtDate keeps the stored
        ' creation-date era (txtGengo plus the plan digit). Both stay empty when the table has no
        ' row.
        If wkParent.HasRows = True Then
            wkParent.Read()
            If isInputDbNullOrEmpty(wkParent("txtGengoKohji")) = False Then
                buf_txtGengo = wkParent("txtGengoKohji")
            End If
            If isInputDbNullOrEmpty(wkParent("txtGengo" & wkPrimaryNo)) = False Then
                buf_txtDate = wkParent("txtGengo" & wkPrimaryNo)
            End If


        End If
        wkParent.Close()
        wkConn.Close()

        ' The UPDATE has no WHERE clause, so it sets every row of dat_Init; every reader in this
        ' form uses only the first row.
        Try
            wkConn = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
            wkConn.Open()
            wkCommand = wkConn.CreateCommand
            wkTransaction = wkConn.BeginTransaction
            wkCommand.Transaction = wkTransaction
            wkStr = ""
            wkStr &= "UPDATE dat_Init" & vbCr
            wkStr &= "     SET" & vbCr


            ' Road data fixes intSokuKeisiki at 0 and also stores the road type code, while river
            ' data stores the selected form code instead. Start, end and standard distance are
            ' included only for new data, which matches what loCheckInput validated.
            Select Case dataMode
                Case DataModeEnum.Typ管理_基準   '工事
                    wkStr &= "     intDataMode      = @p工事種別" & vbCr
                    wkStr &= "    ,bytRoadSyubetu   = @p道路種別" & vbCr
                    wkStr &= "    ,strRoadSyubetu   = @p道路種別名" & vbCr
                    wkStr &= "    ,intRosenNo       = @p路線番号" & vbCr
                    wkStr &= "    ,strRosen         = @p路線名" & vbCr
                    wkStr &= "    ,strGenba         = @p工事箇所" & vbCr
                    wkStr &= "    ,strKoku          = @p工区名" & vbCr
                    wkStr &= "    ,intSokuKeisiki   = 0" & vbCr
                    If intFirst = 1 Then
                        wkStr &= "    ,lngSokutenBeg    = @p始点" & vbCr
                        wkStr &= "    ,lngSokutenEnd    = @p終点" & vbCr
                        wkStr &= "    ,sngHyojyunTankyo = @p標準単距離" & vbCr
                    End If
                    wkStr &= "    ,intSekkeiSyubetu = @p設計種別" & vbCr
                    wkStr &= " ,txtGengoKohji = @p工事元号 " & vbCr
                    wkStr &= " ,intNendoKohji = @p工事年 " & vbCr
                    wkStr &= " ,txtGengo" & wkPrimaryNo & " = @p作成元号 " & vbCr
                    wkStr &= " ,txtDate" & wkPrimaryNo & " = @p作成年月日 " & vbCr
                Case DataModeEnum.Typ河川_基準  '工起
                    wkStr &= "     intDataMode      = @p工事種別" & vbCr
                    wkStr &= "    ,strRoadSyubetu   = @p道路種別名" & vbCr
                    wkStr &= "    ,strRosen         = @p路線名" & vbCr
                    wkStr &= "    ,strGenba         = @p工事箇所" & vbCr
                    wkStr &= "    ,strKoku          = @p工区名" & vbCr
                    wkStr &= "    ,intSokuKeisiki   = @p測形式" & vbCr
                    If intFirst = 1 Then
                        wkStr &= "    ,lngSokutenBeg    = @p始点" & vbCr
                        wkStr &= "    ,lngSokutenEnd    = @p終点" & vbCr
                        Select Case CType(cbo形式.SelectedItem, gb_ComboItem).Number
                            ' Only the conKeisikiKawa form stores the metre offsets of the start
                            ' and end.
                            Case conKeisikiKawa
                                wkStr &= "    ,sngKyorihyouBeg  = @p始点_距離" & vbCr
                                wkStr &= "    ,sngKyorihyouEnd  = @p終点_距離" & vbCr
                        End Select
                        wkStr &= "    ,sngHyojyunTankyo = @p標準単距離" & vbCr
                    End If
                    wkStr &= "    ,intSekkeiSyubetu = @p設計種別" & vbCr
                    wkStr &= " ,txtGengoKohji = @p工事元号 " & vbCr
                    wkStr &= " ,intNendoKohji = @p工事年 " & vbCr
                    wkStr &= " ,txtGengo" & wkPrimaryNo & " = @p作成元号 " & vbCr
                    wkStr &= " ,txtDate" & wkPrimaryNo & " = @p作成年月日 " & vbCr

            End Select
            wkCommand.CommandText = wkStr
            ' OleDb matches parameters by the order they are added, not by their names. The Add
            ' calls below must therefore follow the placeholder order of the SQL built above,
            ' including the optional start, end, offset and distance entries.
            wkCommand.Parameters.Clear()
            Select Case dataMode
                Case DataModeEnum.Typ管理_基準   '工事
                    wkCommand.Parameters.Add("@p工事種別", OleDbType.Integer)
                    wkCommand.Parameters.Add("@p道路種別", OleDbType.Integer)
                    wkCommand.Parameters.Add("@p道路種別名", OleDbType.VarChar)
                    wkCommand.Parameters.Add("@p路線番号", OleDbType.Integer)
                    wkCommand.Parameters.Add("@p路線名", OleDbType.VarChar)
                    wkCommand.Parameters.Add("@p工事箇所", OleDbType.VarChar)
                    wkCommand.Parameters.Add("@p工区名", OleDbType.VarChar)
                    If intFirst = 1 Then
                        wkCommand.Parameters.Add("@p始点", OleDbType.Decimal)
                        wkCommand.Parameters.Add("@p終点", OleDbType.Decimal)
                        wkCommand.Parameters.Add("@p標準単距離", OleDbType.Decimal)
                    End If
                    wkCommand.Parameters.Add("@p設計種別", OleDbType.Integer)
                    wkCommand.Parameters.Add("@p工事元号", OleDbType.VarChar)
                    wkCommand.Parameters.Add("@p工事年", OleDbType.Integer)
                    wkCommand.Parameters.Add("@p作成元号", OleDbType.VarChar)
                    wkCommand.Parameters.Add("@p作成年月日", OleDbType.VarChar)

                Case DataModeEnum.Typ河川_基準  '工起
                    wkCommand.Parameters.Add("@p工事種別", OleDbType.Integer)
                    wkCommand.Parameters.Add("@p道路種別名", OleDbType.VarChar)
                    wkCommand.Parameters.Add("@p路線名", OleDbType.VarChar)
                    wkCommand.Parameters.Add("@p工事箇所", OleDbType.VarChar)
                    wkCommand.Parameters.Add("@p工区名", OleDbType.VarChar)
                    wkCommand.Parameters.Add("@p測形式", OleDbType.Integer)
                    If intFirst = 1 Then
                        wkCommand.Parameters.Add("@p始点", OleDbType.Decimal)
                        wkCommand.Parameters.Add("@p終点", OleDbType.Decimal)
                        Select Case CType(cbo形式.SelectedItem, gb_ComboItem).Number
                            Case conKeisikiKawa
                                wkCommand.Parameters.Add("@p始点_距離", OleDbType.Decimal)
                                wkCommand.Parameters.Add("@p終点_距離", OleDbType.Decimal)
                        End Select
                        wkCommand.Parameters.Add("@p標準単距離", OleDbType.Decimal)
                    End If
                    wkCommand.Parameters.Add("@p設計種別", OleDbType.Integer)
                    wkCommand.Parameters.Add("@p工事元号", OleDbType.VarChar)
                    wkCommand.Parameters.Add("@p工事年", OleDbType.Integer)
                    wkCommand.Parameters.Add("@p作成元号", OleDbType.VarChar)
                    wkCommand.Parameters.Add("@p作成年月日", OleDbType.VarChar)
            End Select
            Select Case dataMode
                Case DataModeEnum.Typ管理_基準   '工事
                    wkCommand.Parameters("@p工事種別").Value = CType(dataMode, Short)
                    ' The road type code comes from the master lookup of the typed name; a name
                    ' with no master row gives 255.
                    wkCommand.Parameters("@p道路種別").Value = loRoadKbn()
                    wkCommand.Parameters("@p道路種別名").Value = cbo種別.Text
                    ' A blank route number is stored as Null rather than 0.
                    If txt路線番号.Text = "" Then
                        wkCommand.Parameters("@p路線番号").Value = System.DBNull.Value
                    Else
                        wkCommand.Parameters("@p路線番号").Value = CType(txt路線番号.Text, Integer)
                    End If
                    wkCommand.Parameters("@p路線名").Value = txt路線名.Text
                    wkCommand.Parameters("@p工事箇所").Value = txt工事箇所.Text
                    wkCommand.Parameters("@p工区名").Value = cbo工区名.Text
                    If intFirst = 1 Then
                        wkCommand.Parameters("@p始点").Value = CType(txt始点.Text, Decimal)
                        wkCommand.Parameters("@p終点").Value = CType(txt終点.Text, Decimal)
                        wkCommand.Parameters("@p標準単距離").Value = CType(txt標準単距離.Text, Decimal)
                    End If
                    wkCommand.Parameters("@p設計種別").Value = CType(cbo設計種別.SelectedItem, gb_ComboItem).Number
                    wkCommand.Parameters("@p工事元号").Value = txt年号_工事年度.Text
                    wkCommand.Parameters("@p工事年").Value = Convert.ToInt32(txt年度.Text)
                    wkCommand.Parameters("@p作成元号").Value = txt年号_作成日付.Text
                    wkCommand.Parameters("@p作成年月日").Value = txt日付.Text
                Case DataModeEnum.Typ河川_基準  '工起
                    wkCommand.Parameters("@p工事種別").Value = CType(dataMode, Short)
                    wkCommand.Parameters("@p道路種別名").Value = cbo種別.Text
                    wkCommand.Parameters("@p路線名").Value = txt路線名.Text
                    wkCommand.Parameters("@p工事箇所").Value = txt工事箇所.Text
                    wkCommand.Parameters("@p工区名").Value = cbo工区名.Text
                    wkCommand.Parameters("@p測形式").Value = CType(cbo形式.SelectedItem, gb_ComboItem).Number
                    If intFirst = 1 Then
                        wkCommand.Parameters("@p始点").Value = CType(txt始点.Text, Decimal)
                        wkCommand.Parameters("@p終点").Value = CType(txt終点.Text, Decimal)
                        ' The standard distance is taken from the box that belongs to the chosen
                        ' form: txt標準単距離 for conKeisikiKawa and txt標準単距離_測点 for conKeisikiSyokiti.
                        Select Case CType(cbo形式.SelectedItem, gb_ComboItem).Number
                            Case conKeisikiKawa
                                wkCommand.Parameters("@p始点_距離").Value = CType(txt河川_始点.Text, Decimal)
                                wkCommand.Parameters("@p終点_距離").Value = CType(txt河川_終点.Text, Decimal)
                                wkCommand.Parameters("@p標準単距離").Value = CType(txt標準単距離.Text, Decimal)
                            Case conKeisikiSyokiti
                                wkCommand.Parameters("@p標準単距離").Value = CType(txt標準単距離_測点.Text, Decimal)
                            Case Else
                        End Select
                    End If
                    wkCommand.Parameters("@p設計種別").Value = CType(cbo設計種別.SelectedItem, gb_ComboItem).Number
                    wkCommand.Parameters("@p工事元号").Value = txt年号_工事年度.Text
                    wkCommand.Parameters("@p工事年").Value = Convert.ToInt32(txt年度.Text)
                    wkCommand.Parameters("@p作成元号").Value = txt年号_作成日付.Text
                    wkCommand.Parameters("@p作成年月日").Value = txt日付.Text
            End Select
            ' The commit runs only if the UPDATE raised no exception. The Catch rolls back and
            ' returns False, and in that case the option defaults below are left untouched.
            wkCommand.ExecuteNonQuery()

            wkTransaction.Commit()
        Catch ex As Exception
            If wkTransaction IsNot Nothing Then wkTransaction.Rollback()
            wkConn.Dispose()
            loUpdate = False
            Exit Function
        End Try

        wkConn.Close()
        wkConn.Dispose()

        grpStr = ""
        ' findOptionValue loads the current default era into grpStr. An era is saved back through
        ' putOptionValue only when it is not blank, differs from the value stored before this
        ' save, and differs from that default, so returning to the default leaves the option
        ' alone.
        Call findOptionValue(7, grpStr)

        If isInputDbNullOrEmpty(txt年号_工事年度.Text) = False Then
            If txt年号_工事年度.Text <> buf_txtGengo Then   '年度に変更があった場合、
                If txt年号_工事年度.Text <> grpStr Then   '規定値に戻っていないば
                    Call putOptionValue(7, txt年号_工事年度.Text)
                End If
            End If
        End If


        ' The creation era is compared with the era stored for this planMode and is written to the
        ' same option as the construction era. When both have changed, the creation era is the
        ' value that remains.
        If isInputDbNullOrEmpty(txt年号_作成日付.Text) = False Then
            If txt年号_作成日付.Text <> buf_txtDate Then   '年度に変更があった場合、
                If txt年号_作成日付.Text <> grpStr Then   '規定値に戻っていないば
                    Call putOptionValue(7, txt年号_作成日付.Text)
                End If
            End If
        End If


        loUpdate = True
    End Function
    ''' <summary>
    ''' Looks up the road type code in mst_RosenKubun of SysConf320.ewj by the text in cbo種別.
    ''' Because the road combo accepts free text, a name with no master row returns 255; when
    ''' several rows share the name, the first one read is used.
    ''' </summary>
    Private Function loRoadKbn() As Integer
        '  道路区分
        Dim wkConn As New OleDbConnection
        Dim wkCommand As New OleDbCommand
        Dim wkDataReader As OleDbDataReader
        Dim wkStr As String

        wkConn = New OleDbConnection(makeConnDBStr("SysConf320.ewj", GPath))
        wkConn.Open()
        wkCommand = wkConn.CreateCommand
        wkStr = ""
        wkStr &= "SELECT " & vbCr
        wkStr &= "     bytRoadKubun" & vbCr
        wkStr &= "FROM" & vbCr
        wkStr &= "     mst_RosenKubun" & vbCr
        wkStr &= "WHERE" & vbCr
        wkStr &= "     strRoadKubunName = @p道路種別名" & vbCr
        wkCommand.CommandText = wkStr
        wkCommand.Parameters.Add("@p道路種別名", OleDbType.VarChar).Value = cbo種別.Text
        wkDataReader = wkCommand.ExecuteReader(CommandBehavior.SingleResult)
        If wkDataReader.HasRows = True Then
            wkDataReader.Read()
            loRoadKbn = wkDataReader("bytRoadKubun")
            wkDataReader.Close()
        Else
            loRoadKbn = 255
        End If
        wkConn.Close()
        wkConn.Dispose()

    End Function

    ''' <summary>
    ''' Builds the dat_Sokuten rows for the current planMode from the start, end and standard
    ''' distance, with frmKeisan shown as a progress window. Rows are written one at a time through
    ''' loSokutenUpdate, and rows already written stay in the table if a later insert fails. Road
    ''' data and the river conKeisikiSyokiti form name stations No.n; the conKeisikiKawa form names
    ''' them by km and metres.
    ''' </summary>
    Private Function loMakeSokutenRec() As Boolean
        Dim wk単距離() As String
        Dim wkUpdateFlg As Boolean
        Dim wk測点名 As String
        Dim wkStr As String
        ' Only element 0 is used; it holds the distance text of the row being written.
        ReDim wk単距離(1)
        Dim wkfrmKeisan As New frmKeisan
        With wkfrmKeisan
            .Text = "測点自動作成"
            .Label1.Text = "測点データ作成中・・・"
            .Show(CType(Me, IWin32Window))
            ' Draws the progress window before the long loop starts.
            .Refresh()

            Dim wkStart As Short, wkEnd As Short
            Dim wkCounter As Integer, wkcnt As Integer  '
            Select Case dataMode
                Case DataModeEnum.Typ管理_基準   '工事
                    '各測点単距離ともデータが同じ
                    wkStart = CType(txt始点.Text, Integer)
                    wkEnd = CType(txt終点.Text, Integer)
                    ' Ascending numbers: start 3, end 5 and distance 20 give No.3, No.4 and No.5
                    ' with distances 0.00, 20.00 and 20.00. The first row always carries 0.00 and
                    ' each later row carries the typed distance with .00 added.
                    If wkStart <= wkEnd Then
                        wkcnt = wkEnd - wkStart + 1
                        .csmeter1.Minimum = 1
                        ' The meter cannot go above 32767, so its maximum is capped there and only
                        ' counters up to that value move it.
                        If (wkcnt + 1 > 32767) Then
                            .csmeter1.Maximum = 32767
                        Else
                            .csmeter1.Maximum = wkcnt + 1
                        End If


                        For wkCounter = 1 To wkcnt
                            If wkCounter <= 32767 Then .csmeter1.Value = wkCounter                    '測点初期設定
                            .Picture1.Refresh()
                            If wkCounter = 1 Then
                                wk単距離(0) = "0.00"
                            Else wk単距離(0) = txt標準単距離.Text & ".00"
                            End If
                            'まず道路作成テーブルをインサートモードでオープン
                            Call loSokutenUpdate(planMode, wkCounter, "No." & Trim(Str(wkStart)), wk単距離(0), wkUpdateFlg)
                            ' A failed insert stops the ascending road loop at once, and Exit
                            ' For leaves with wkUpdateFlg False.
                            If wkUpdateFlg = False Then
                                Exit For
                            End If
                            wkStart += 1
                        Next
                    Else
                        ' Descending numbers count down instead: start 5 and end 3 give No.5, No.4
                        ' and No.3 with the same distances.
                        wkcnt = wkStart - wkEnd + 1
                        .csmeter1.Minimum = 1
                        If (wkcnt + 1 > 32767) Then
                            .csmeter1.Maximum = 32767
                        Else
                            .csmeter1.Maximum = wkcnt + 1
                        End If


                        For wkCounter = 1 To wkcnt
                            If wkCounter <= 32767 Then .csmeter1.Value = wkCounter                    '測点初期設定
                            .Picture1.Refresh()
                            If wkCounter = 1 Then
                                wk単距離(0) = "0.00"
                            Else wk単距離(0) = txt標準単距離.Text & ".00"
                            End If
                            'まず道路作成テーブルをインサートモードでオープン
                            Call loSokutenUpdate(planMode, wkCounter, "No." & Trim(Str(wkStart)), wk単距離(0), wkUpdateFlg)
                            If wkUpdateFlg = False Then Exit For
                            wkStart -= 1
                        Next
                    End If
                Case DataModeEnum.Typ河川_基準  '工起
                    Select Case CType(cbo形式.SelectedItem, gb_ComboItem).Number
                        Case conKeisikiKawa
                            '各測点単距離ともデータが同じ
                            Dim wkKyori As Short = CInt(txt標準単距離.Text)
                            Dim wkStart_B As Integer = CType(txt始点.Text, Integer) * 1000
                            ' For a negative km, the offset is subtracted so that the metres
                            ' extend away from zero: km -1 with offset 200 gives -1200.
                            If wkStart_B < 0 Then
                                wkStart_B -= CType(txt河川_始点.Text, Integer)
                            Else
                                wkStart_B += CType(txt河川_始点.Text, Integer)
                            End If
                            ' The km text -0 converts to 0 and loses its sign, so the position is
                            ' negated afterwards: -0 with offset 300 gives -300.
                            If CType(txt始点.Text, Integer) = 0 And Mid(Trim(txt始点.Text), 1, 1) = "-" Then
                                wkStart_B *= -1
                            End If
                            Dim wkEnd_B As Integer = CType(txt終点.Text, Integer) * 1000
                            If wkEnd_B < 0 Then
                                wkEnd_B -= CType(txt河川_終点.Text, Integer)
                            Else
                                wkEnd_B += CType(txt河川_終点.Text, Integer)
                            End If
                            If CType(txt終点.Text, Integer) = 0 And Mid(Trim(txt終点.Text), 1, 1) = "-" Then
                                wkEnd_B *= -1
                            End If

                            ' m and n are the remainders of start and end against the spacing. Mod
                            ' keeps the sign of the dividend, so -1210 Mod 25 gives -10. These
                            ' remainders decide where the first regular station falls and the
                            ' distances of the second and last rows.
                            Dim m As Short = CType(wkStart_B Mod wkKyori, Short)
                            Dim n As Short = CType(wkEnd_B Mod wkKyori, Short)
                            ' wkOrg_B keeps the unsnapped start for the case where the end row
                            ' directly follows the start row.
                            Dim wkOrg_B As Integer = wkStart_B

                            wkCounter = 1
                            ' Ascending trace with spacing 25, start 2360 and end 3500. Row 1 is
                            ' 002K 360.00 with 000.00, and the position snaps back to 2350 before
                            ' the step of 25. Row 2 is 002K 375.00 with 015.00. Later rows are 25
                            ' apart with 025.00. At 3500 the end row is 003K 500.00 with 025.00,
                            ' and the loop stops.
                            If wkStart_B <= wkEnd_B Then
                                '始点が終点以下の時
                                .csmeter1.Minimum = wkStart_B \ 1000
                                .csmeter1.Maximum = (wkEnd_B \ 1000) + 1
                                Do
                                    .csmeter1.Value = wkStart_B \ 1000               '測点初期設定
                                    .Picture1.Refresh()

                                    Select Case wkCounter
                                        Case 1
                                            If wkStart_B < 0 Then
                                                ' A name is the km as three digits (or with the -00
                                                ' pattern when negative), then K and a space, the
                                                ' metres as three digits, and .00. If the formatted
                                                ' text starts with two minus signs, the first is
                                                ' dropped.
                                                wk測点名 = Format(wkStart_B \ 1000, "-00") & "K " & Format(CType(Math.Abs(wkStart_B) Mod 1000, Integer), "000") & ".00"
                                                If Mid(wk測点名, 2, 1) = "-" Then
                                                    wk測点名 = Mid(wk測点名, 2)
                                                End If
                                            Else
                                                wk測点名 = Format(wkStart_B \ 1000, "000") & "K " & Format(CType(Math.Abs(wkStart_B) Mod 1000, Integer), "000") & ".00"
                                            End If

                                            ' The first row always carries 000.00. The position
                                            ' then moves back to the regular station below it, so
                                            ' that the next step lands on the first multiple of
                                            ' the spacing: 2360 with m 10 becomes 2350, and -1210
                                            ' with m -10 becomes -1225.
                                            wk単距離(0) = "000.00"
                                            If m < 0 Then
                                                wkStart_B -= CType(m + wkKyori, Short)
                                            ElseIf m > 0 Then
                                                wkStart_B -= CType(m, Short)
                                            End If
                                            ' This fires when the end is a multiple of the spacing
                                            ' less than one spacing past the snapped position, for
                                            ' example start and end both 2350. Only the start row
                                            ' is written, inside the branch, because Exit Do skips
                                            ' the shared insert below.
                                            If wkStart_B + wkKyori > wkEnd_B And n = 0 Then
                                                Call loSokutenUpdate(planMode, wkCounter, wk測点名, wk単距離(0), wkUpdateFlg)
                                                Exit Do
                                            End If
                                        Case 2
                                            ' At or past the end, the previous record is the start,
                                            ' so the end record carries its distance from the
                                            ' start: 2360 to 2370 gives 010.00.
                                            If wkStart_B >= wkEnd_B Then
                                                If wkEnd_B < 0 Then
                                                    wk測点名 = Format(wkEnd_B \ 1000, "-00") & "K " & Format(CType(Math.Abs(wkEnd_B) Mod 1000, Integer), "000") & ".00"
                                                    If Mid(wk測点名, 2, 1) = "-" Then
                                                        wk測点名 = Mid(wk測点名, 2)
                                                    End If
                                                Else
                                                    wk測点名 = Format(wkEnd_B \ 1000, "000") & "K " & Format(CType(Math.Abs(wkEnd_B) Mod 1000, Integer), "000") & ".00"
                                                End If
                                                wk単距離(0) = Format(CType(wkEnd_B - wkOrg_B, Short), "000") & ".00"
                                                Call loSokutenUpdate(planMode, wkCounter, wk測点名, wk単距離(0), wkUpdateFlg)
                                                Exit Do

                                            Else
                                                If wkStart_B < 0 Then
                                                    wk測点名 = Format(wkStart_B \ 1000, "-00") & "K " & Format(CType(Math.Abs(wkStart_B) Mod 1000, Integer), "000") & ".00"
                                                    If Mid(wk測点名, 2, 1) = "-" Then
                                                        wk測点名 = Mid(wk測点名, 2)
                                                    End If
                                                Else
                                                    wk測点名 = Format(wkStart_B \ 1000, "000") & "K " & Format(CType(Math.Abs(wkStart_B) Mod 1000, Integer), "000") & ".00"
                                                End If
                                                ' A second row that is not the end is the first
                                                ' regular station, and it carries the distance from
                                                ' the start. With spacing 25, m 10 gives 015.00, m
                                                ' -10 gives 010.00, and m 0 gives the full 025.00.
                                                If m < 0 Then
                                                    wk単距離(0) = Format(CType(Math.Abs(m), Short), "000") & ".00"
                                                ElseIf m > 0 Then
                                                    wk単距離(0) = Format(CType(wkKyori - m, Short), "000") & ".00"
                                                Else
                                                    wk単距離(0) = Format(CType(wkKyori, Short), "000") & ".00"
                                                End If
                                            End If
                                        ' From the third row on, a position at or past the end
                                        ' writes the end row instead. Its distance is the part of
                                        ' the last spacing up to the end: with spacing 25, n 10
                                        ' gives 010.00, n -10 gives 015.00, and n 0 gives 025.00.
                                        Case Else   '3へ向かう
                                            If wkStart_B >= wkEnd_B Then
                                                If wkEnd_B < 0 Then
                                                    wk測点名 = Format(wkEnd_B \ 1000, "-00") & "K " & Format(CType(Math.Abs(wkEnd_B) Mod 1000, Integer), "000") & ".00"
                                                    If Mid(wk測点名, 2, 1) = "-" Then
                                                        wk測点名 = Mid(wk測点名, 2)
                                                    End If
                                                Else
                                                    wk測点名 = Format(wkEnd_B \ 1000, "000") & "K " & Format(CType(Math.Abs(wkEnd_B) Mod 1000, Integer), "000") & ".00"
                                                End If
                                                If n < 0 Then
                                                    wk単距離(0) = Format(CType(wkKyori - Math.Abs(n), Short), "000") & ".00"
                                                ElseIf n > 0 Then
                                                    wk単距離(0) = Format(CType(n, Short), "000") & ".00"
                                                Else
                                                    wk単距離(0) = Format(CType(wkKyori, Short), "000") & ".00"
                                                End If
                                                Call loSokutenUpdate(planMode, wkCounter, wk測点名, wk単距離(0), wkUpdateFlg)
                                                Exit Do

                                            Else
                                                If wkStart_B < 0 Then
                                                    wk測点名 = Format(wkStart_B \ 1000, "-00") & "K " & Format(CType(Math.Abs(wkStart_B) Mod 1000, Integer), "000") & ".00"
                                                    If Mid(wk測点名, 2, 1) = "-" Then
                                                        wk測点名 = Mid(wk測点名, 2)
                                                    End If
                                                Else
                                                    wk測点名 = Format(wkStart_B \ 1000, "000") & "K " & Format(CType(Math.Abs(wkStart_B) Mod 1000, Integer), "000") & ".00"
                                                End If
                                                wk単距離(0) = Format(CType(wkKyori, Short), "000") & ".00"
                                            End If
                                    End Select
                                    ' Shared insert for every row that does not end the loop. A
                                    ' failed insert ends the loop with wkUpdateFlg False.
                                    Call loSokutenUpdate(planMode, wkCounter, wk測点名, wk単距離(0), wkUpdateFlg)
                                    If wkUpdateFlg = False Then Exit Do
                                    wkCounter += 1
                                    ' Steps to the next regular station. The position may pass the
                                    ' end, and the next round then turns it into the end row.
                                    wkStart_B += CType(wkKyori, Short)
                                Loop
                            Else
                                '始点が終点より大きい時
                                .csmeter1.Minimum = 0
                                ' Descending case: the meter starts at 0 and rises as the km gap
                                ' to the end shrinks, and it holds at Maximum once the position is
                                ' below the end km.
                                .csmeter1.Maximum = (wkStart_B \ 1000) - (wkEnd_B \ 1000) + 1
                                Do
                                    If (wkStart_B \ 1000) < (wkEnd_B \ 1000) Then
                                        .csmeter1.Value = .csmeter1.Maximum
                                    Else
                                        .csmeter1.Value = .csmeter1.Maximum - ((wkStart_B \ 1000) - (wkEnd_B \ 1000))
                                    End If               '測点初期設定
                                    .Picture1.Refresh()

                                    Select Case wkCounter
                                        Case 1
                                            If wkStart_B < 0 Then
                                                wk測点名 = Format(wkStart_B \ 1000, "-00") & "K " & Format(CType(Math.Abs(wkStart_B) Mod 1000, Integer), "000") & ".00"
                                                If Mid(wk測点名, 2, 1) = "-" Then
                                                    wk測点名 = Mid(wk測点名, 2)
                                                End If
                                            Else
                                                wk測点名 = Format(wkStart_B \ 1000, "000") & "K " & Format(CType(Math.Abs(wkStart_B) Mod 1000, Integer), "000") & ".00"
                                            End If
                                            wk単距離(0) = "000.00"
                                            ' Mirror of the ascending snap: the position moves up
                                            ' to the regular station above it, so subtracting the
                                            ' spacing reaches the next one down. 3510 with m 10
                                            ' becomes 3525 and then 3500; -1210 with m -10 becomes
                                            ' -1200 and then -1225.
                                            If m < 0 Then
                                                wkStart_B -= CType(m, Short)
                                            ElseIf m > 0 Then
                                                wkStart_B -= CType(m - wkKyori, Short)
                                            End If
                                            ' Ends after the start row when the end is a multiple
                                            ' of the spacing less than one spacing below, for
                                            ' example start and end both -1200.
                                            If wkStart_B - wkKyori < wkEnd_B And n = 0 Then
                                                Call loSokutenUpdate(planMode, wkCounter, wk測点名, wk単距離(0), wkUpdateFlg)
                                                Exit Do
                                            End If
                                        Case 2
                                            If wkStart_B <= wkEnd_B Then
                                                If wkEnd_B < 0 Then
                                                    wk測点名 = Format(wkEnd_B \ 1000, "-00") & "K " & Format(CType(Math.Abs(wkEnd_B) Mod 1000, Integer), "000") & ".00"
                                                    If Mid(wk測点名, 2, 1) = "-" Then
                                                        wk測点名 = Mid(wk測点名, 2)
                                                    End If
                                                Else
                                                    wk測点名 = Format(wkEnd_B \ 1000, "000") & "K " & Format(CType(Math.Abs(wkEnd_B) Mod 1000, Integer), "000") & ".00"
                                                End If
                                                ' In this second pass the previous record is the
                                                ' start, so the end record carries its distance from
                                                ' the start.
                                                wk単距離(0) = Format(CType(wkOrg_B - wkEnd_B, Short), "000") & ".00"
                                                Call loSokutenUpdate(planMode, wkCounter, wk測点名, wk単距離(0), wkUpdateFlg)
                                                Exit Do
                                            Else
                                                If wkStart_B < 0 Then
                                                    wk測点名 = Format(wkStart_B \ 1000, "-00") & "K " & Format(CType(Math.Abs(wkStart_B) Mod 1000, Integer), "000") & ".00"
                                                    If Mid(wk測点名, 2, 1) = "-" Then
                                                        wk測点名 = Mid(wk測点名, 2)
                                                    End If
                                                Else
                                                    wk測点名 = Format(wkStart_B \ 1000, "000") & "K " & Format(CType(Math.Abs(wkStart_B) Mod 1000, Integer), "000") & ".00"
                                                End If
                                                ' Second row going down: its distance runs from the
                                                ' start to the first regular station below it. With
                                                ' spacing 25, m 10 gives 010.00 and m -10 gives
                                                ' 015.00.
                                                If m < 0 Then
                                                    wk単距離(0) = Format(CType(wkKyori - Math.Abs(m), Short), "000") & ".00"
                                                ElseIf m > 0 Then
                                                    wk単距離(0) = Format(CType(Math.Abs(m), Short), "000") & ".00"
                                                Else
                                                    wk単距離(0) = Format(CType(wkKyori, Short), "000") & ".00"
                                                End If

                                            End If
                                        Case Else
                                            If wkStart_B <= wkEnd_B Then
                                                If wkEnd_B < 0 Then
                                                    wk測点名 = Format(wkEnd_B \ 1000, "-00") & "K " & Format(CType(Math.Abs(wkEnd_B) Mod 1000, Integer), "000") & ".00"
                                                    If Mid(wk測点名, 2, 1) = "-" Then
                                                        wk測点名 = Mid(wk測点名, 2)
                                                    End If
                                                Else
                                                    wk測点名 = Format(wkEnd_B \ 1000, "000") & "K " & Format(CType(Math.Abs(wkEnd_B) Mod 1000, Integer), "000") & ".00"
                                                End If
                                                ' End row going down: its distance is the part of
                                                ' the last spacing down to the end. With spacing 25,
                                                ' n -10 gives 010.00 and n 10 gives 015.00.
                                                If n < 0 Then
                                                    wk単距離(0) = Format(CType(Math.Abs(n), Short), "000") & ".00"
                                                ElseIf n > 0 Then
                                                    wk単距離(0) = Format(CType(wkKyori - n, Short), "000") & ".00"
                                                Else
                                                    wk単距離(0) = Format(CType(wkKyori, Short), "000") & ".00"
                                                End If
                                                Call loSokutenUpdate(planMode, wkCounter, wk測点名, wk単距離(0), wkUpdateFlg)
                                                Exit Do
                                            Else
                                                If wkStart_B < 0 Then
                                                    wk測点名 = Format(wkStart_B \ 1000, "-00") & "K " & Format(CType(Math.Abs(wkStart_B) Mod 1000, Integer), "000") & ".00"
                                                    If Mid(wk測点名, 2, 1) = "-" Then
                                                        wk測点名 = Mid(wk測点名, 2)
                                                    End If
                                                Else
                                                    wk測点名 = Format(wkStart_B \ 1000, "000") & "K " & Format(CType(Math.Abs(wkStart_B) Mod 1000, Integer), "000") & ".00"
                                                End If
                                                wk単距離(0) = Format(CType(wkKyori, Short), "000") & ".00"
                                            End If
                                    End Select
                                    Call loSokutenUpdate(planMode, wkCounter, wk測点名, wk単距離(0), wkUpdateFlg)
                                    If wkUpdateFlg = False Then Exit Do
                                    wkCounter += 1
                                    ' Steps down by one spacing.
                                    wkStart_B -= CType(wkKyori, Short)
                                Loop
                            End If
                        ' The river conKeisikiSyokiti form numbers stations the same way as road
                        ' data, but takes the distance from txt標準単距離_測点.
                        Case conKeisikiSyokiti
                            '各測点単距離が異なる場合
                            wkStart = CType(txt始点.Text, Integer)
                            wkEnd = CType(txt終点.Text, Integer)
                            If wkStart <= wkEnd Then
                                wkcnt = wkEnd - wkStart + 1
                                .csmeter1.Minimum = 1
                                If (wkcnt + 1 > 32767) Then
                                    .csmeter1.Maximum = 32767
                                Else
                                    .csmeter1.Maximum = wkcnt + 1
                                End If


                                For wkCounter = 1 To wkcnt
                                    If wkCounter <= 32767 Then .csmeter1.Value = wkCounter                    '測点初期設定
                                    .Picture1.Refresh()

                                    If wkCounter = 1 Then
                                        wk単距離(0) = "0.00"
                                    Else wk単距離(0) = txt標準単距離_測点.Text & ".00"
                                    End If
                                    'でかい方向けの採番は
                                    'まず道路作成テーブルをインサートモードでオープン
                                    Call loSokutenUpdate(planMode, wkCounter, "No." & Trim(Str(wkStart)), wk単距離(0), wkUpdateFlg)
                                    If wkUpdateFlg = False Then Exit For
                                    wkStart += 1
                                Next
                            Else
                                wkcnt = wkStart - wkEnd + 1
                                .csmeter1.Minimum = 1
                                If (wkcnt + 1 > 32767) Then
                                    .csmeter1.Maximum = 32767
                                Else
                                    .csmeter1.Maximum = wkcnt + 1
                                End If


                                For wkCounter = 1 To wkcnt
                                    If wkCounter <= 32767 Then .csmeter1.Value = wkCounter                    '測点初期設定
                                    .Picture1.Refresh()
                                    ' Here the name is built into wkStr first; the result is the
                                    ' same No.n text as in the other loops.
                                    wkStr = "No." & Trim(Str(wkStart))
                                    If wkCounter = 1 Then
                                        wk単距離(0) = "0.00"
                                    Else wk単距離(0) = txt標準単距離_測点.Text & ".00"
                                    End If
                                    'でかい方向けの採番は
                                    'まず道路作成テーブルをインサートモードでオープン
                                    Call loSokutenUpdate(planMode, wkCounter, wkStr, wk単距離(0), wkUpdateFlg)
                                    If wkUpdateFlg = False Then Exit For
                                    wkStart -= 1
                                Next
                            End If
                        Case Else

                    End Select
            End Select

            ' wkUpdateFlg holds the result of the last insert, so it is still False, and the
            ' result is False, when no row was attempted. The progress window is disposed on both
            ' paths.
            If wkUpdateFlg = False Then
                Call .Dispose()
                loMakeSokutenRec = False
                Exit Function
            Else
                Call .Dispose()
                loMakeSokutenRec = True
            End If
        End With

    End Function
    ''' <summary>
    ''' Inserts one dat_Sokuten row on its own connection and transaction: plan state, sequence
    ''' number, station name and distance text. wkUpdateFlg becomes True after the commit and False
    ''' when any step throws; the loops above read it to stop.
    ''' </summary>
    Private Sub loSokutenUpdate(ByVal wk設計状態 As Integer, ByVal wk連番 As Integer, ByVal wk測点名 As String, ByVal wk単距離 As String, ByRef wkUpdateFlg As Boolean)
        Dim wkConn As New OleDbConnection
        Dim wkCommand As New OleDbCommand
        Dim wkStr As String
        Dim wkTransaction As OleDbTransaction

        Try
            wkConn = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
            wkConn.Open()
            wkCommand = wkConn.CreateCommand
            wkTransaction = wkConn.BeginTransaction
            wkCommand.Transaction = wkTransaction
            wkStr = "INSERT INTO dat_Sokuten ("
            wkStr &= " bytSekkeijyotai"
            wkStr &= ",lngJyunban"
            wkStr &= ",strSokutenmei"
            wkStr &= ",strTankyo"
            wkStr &= ")" & vbCrLf
            wkStr &= "VALUES ("
            wkStr &= " @p設計状態"
            wkStr &= ",@p連番"
            wkStr &= ",@p測点名"
            wkStr &= ",@p単距離"
            wkStr &= ");"
            wkCommand.CommandText = wkStr
            wkCommand.Parameters.Clear()
            wkCommand.Parameters.Add("@p設計状態", OleDbType.Integer)
            wkCommand.Parameters.Add("@p連番", OleDbType.Integer)
            wkCommand.Parameters.Add("@p測点名", OleDbType.VarChar)
            wkCommand.Parameters.Add("@p単距離", OleDbType.VarChar)
            wkCommand.Parameters("@p設計状態").Value = CType(wk設計状態, Integer)
            wkCommand.Parameters("@p連番").Value = CType(wk連番, Integer)
            wkCommand.Parameters("@p測点名").Value = CType(wk測点名, String)
            wkCommand.Parameters("@p単距離").Value = CType(wk単距離, String)
            wkCommand.ExecuteNonQuery()

            wkTransaction.Commit()
        Catch ex As Exception
            wkConn.Dispose()
            wkUpdateFlg = False
            Exit Sub
        End Try

        wkConn.Close()
        wkConn.Dispose()
        wkUpdateFlg = True

    End Sub

    ''' <summary>
    ''' Asks for confirmation only when intChangeFlag records an edit, and answering No keeps the
    ''' form open. Nothing is written on this path, so the edits are dropped.
    ''' </summary>
    Private Sub btnキャンセル_Click(sender As Object, e As EventArgs) Handles btnキャンセル.Click
        If intChangeFlag = 1 Then
            If MsgBox("初期設定 の変更をキャンセルします。よろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        Call mouseCursorWait()

        ' Same close protocol as btn終了: FormClosing sees 1 and lets this close through.
        FormCloseMode = 1
        Me.Close()
        FormCloseMode = 0

        frmMainmenu.Show()

        Call mouseCursorDefault()

    End Sub
    ''' <summary>
    ''' Defaults for new data. Road data gets a standard distance of 20. River data gets index 0 in
    ''' cbo形式, a spacing of 25 and a station distance of 20; because cbo形式 is enabled for new data,
    ''' selecting index 0 also switches to the km-offset layout.
    ''' </summary>
    Private Sub lo_setInitValue()
        '初期状態
        Select Case dataMode
            Case DataModeEnum.Typ管理_基準 '工事
                txt標準単距離.Text = "20"
            Case DataModeEnum.Typ河川_基準 '工起
                cbo形式.SelectedIndex = 0
                txt標準単距離.Text = "25"
                txt標準単距離_測点.Text = "20"
        End Select
        ' findOptionValue writes the default era straight into the box. A nonzero return shows a
        ' message, but the form stays usable.
        If findOptionValue(7, txt年号_工事年度.Text) <> 0 Then
            MessageBox.Show("工事年度：年度の初期値を取得できません。", My.Application.Info.Title, MessageBoxButtons.OK)
        End If
        If findOptionValue(7, txt年号_作成日付.Text) <> 0 Then
            MessageBox.Show("作成日付：年度の初期値を取得できません。", My.Application.Info.Title, MessageBoxButtons.OK)
        End If

    End Sub
    ''' <summary>
    ''' Sets visibility along two axes. Existing data shows start, end and standard distance as
    ''' labels and disables cbo形式; new data shows input boxes, with the km-offset boxes only in
    ''' river mode. The second block swaps road and river captions and, in river mode, hides the
    ''' route number and route picker.
    ''' </summary>
    Private Sub lo_DispData()
        '
        '【機能】
        '
        '全て表示
        If intFirst = 0 Then
            lbl始点.Visible = True
            lbl終点.Visible = True
            lbl標準単距離.Visible = True
            txt始点.Visible = False
            txt終点.Visible = False
            txt標準単距離.Visible = False
            txt標準単距離_測点.Visible = False
            lbl河川_始Km.Visible = False
            lbl河川_終Km.Visible = False
            txt河川_始点.Visible = False
            txt河川_終点.Visible = False
            lbl河川_Z.Visible = False
            lbl河川_Y.Visible = False
            ' With cbo形式 disabled, its SelectedIndexChanged handler also skips the layout switch
            ' when lo_DispSet selects the stored form.
            cbo形式.Enabled = False
        Else
            lbl始点.Visible = False
            lbl終点.Visible = False
            lbl標準単距離.Visible = False
            lbl始点_No.Visible = True
            lbl終点_No.Visible = True
            txt始点.Visible = True
            txt終点.Visible = True
            txt標準単距離.Visible = True
            txt標準単距離_測点.Visible = False
            If dataMode = DataModeEnum.Typ管理_基準 Then
                lbl河川_始Km.Visible = False
                lbl河川_終Km.Visible = False
                txt河川_始点.Visible = False
                txt河川_終点.Visible = False
                lbl河川_Z.Visible = False
                lbl河川_Y.Visible = False
            Else
                lbl河川_始Km.Visible = True
                lbl河川_終Km.Visible = True
                txt河川_始点.Visible = True
                txt河川_終点.Visible = True
                lbl河川_Z.Visible = True
                lbl河川_Y.Visible = True
                lbl始点_No.Visible = False
                lbl終点_No.Visible = False
            End If
            cbo形式.Enabled = True
        End If
        Select Case dataMode
            Case DataModeEnum.Typ管理_基準   '工事
                lbl道河種別.Text = "路線名・工区名"
                lbl路線番号.Visible = True
                txt路線番号.Visible = True
                btn路線名.Visible = True
                cbo形式.Visible = False
                lbl形式.Visible = False
                lbl路線名.Visible = True
                lbl河川名.Visible = False

                lbl種別_道路.Visible = True
                lbl種別_河川.Visible = False

            Case DataModeEnum.Typ河川_基準  '工起
                lbl道河種別.Text = "河川名・工区名"
                lbl路線番号.Visible = False
                txt路線番号.Visible = False
                btn路線名.Visible = False
                cbo形式.Visible = True
                lbl形式.Visible = True
                lbl路線名.Visible = False
                lbl河川名.Visible = True
                lbl種別_道路.Visible = False
                lbl種別_河川.Visible = True
        End Select

    End Sub
    ''' <summary>
    ''' Applies input patterns and length limits through gb_SetHandler, fills the combo boxes, and
    ''' calls gb_SetComboItem with 1 for the form and design-type lists. The road type list stays
    ''' editable (DropDown), so a name outside the list can be typed; the river type list allows
    ''' only listed items.
    ''' </summary>
    Private Sub lo_InitilizeControl()
        '初期設定:入力規制、コンボボックス中身作成

        gb_SetHandler(txt年度, Con_Enum_Control_Ptn.Text_Code_N, 2)        ' 年度
        gb_SetHandler(txt路線番号, Con_Enum_Control_Ptn.Text_Code_N, 4)        '路線番号
        gb_SetHandler(txt路線名, Con_Enum_Control_Ptn.Text_Japanese_On, 40)      '路線名
        gb_SetHandler(txt工事箇所, Con_Enum_Control_Ptn.Text_Japanese_On, 60)      '工事箇所
        gb_SetHandler(txt始点, Con_Enum_Control_Ptn.Text_Code_N_Mai, 3)         '始点
        gb_SetHandler(txt終点, Con_Enum_Control_Ptn.Text_Code_N_Mai, 3)         '終点
        gb_SetHandler(txt河川_始点, Con_Enum_Control_Ptn.Text_Code_N, 3)         '始点（河川考慮）
        gb_SetHandler(txt河川_終点, Con_Enum_Control_Ptn.Text_Code_N, 3)         '終点（河川考慮）
        gb_SetHandler(txt標準単距離, Con_Enum_Control_Ptn.Text_Code_N, 3)         '標準単距離
        gb_SetHandler(txt標準単距離_測点, Con_Enum_Control_Ptn.Text_Code_N, 3)         '標準単距離（測点あり）

        gb_MakeComboBox(cbo形式, Con_Enum_ComboBox_Identifier.形式)

        gb_SetComboItem(cbo形式, 1)
        gb_MakeComboBox(cbo設計種別, Con_Enum_ComboBox_Identifier.設計種別)
        gb_SetComboItem(cbo設計種別, 1)
        Select Case dataMode
            Case DataModeEnum.Typ管理_基準 '工事
                gb_MakeComboBox(cbo種別, Con_Enum_ComboBox_Identifier.道路種別)

                cbo種別.DropDownStyle = ComboBoxStyle.DropDown
                cbo工区名.DropDownStyle = ComboBoxStyle.DropDown
            Case DataModeEnum.Typ河川_基準 '工起
                gb_MakeComboBox(cbo種別, Con_Enum_ComboBox_Identifier.河川種別)
                cbo種別.DropDownStyle = ComboBoxStyle.DropDownList
                cbo工区名.DropDownStyle = ComboBoxStyle.DropDown
        End Select

    End Sub

    ''' <summary>
    ''' Loads the first dat_Init row into the controls for existing data. Null columns leave a
    ''' control as it was, and a blank construction or creation era falls back to the default from
    ''' findOptionValue. The summary labels for total length, station count and work-type count are
    ''' filled at the end from dat_Sokuten and dat_Kosyu.
    ''' </summary>
    Private Sub lo_DispSet()
        '初期設定表示

        Dim wkConn As New OleDbConnection
        Dim wkCommand As New OleDbCommand
        Dim wkDataAdapter As New OleDbDataAdapter
        Dim wkDataTable As New DataTable
        Dim wkDataReader As OleDbDataReader
        Dim wkStr As String

        Dim wk始点 As String = ""
        Dim wk終点 As String = ""
        wkConn = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        wkConn.Open()
        wkCommand = wkConn.CreateCommand
        wkStr = ""
        wkStr &= "SELECT * FROM dat_Init" & vbCr
        wkCommand.CommandText = wkStr
        wkDataReader = wkCommand.ExecuteReader(CommandBehavior.SingleResult)

        If wkDataReader.HasRows = True Then
            wkDataReader.Read()

            '工事年度（年号）
            txt年号_工事年度.Text = CType(wkDataReader("txtGengoKohji"), String)
            ' Falls back to the default era when the stored one is blank.
            If isInputDbNullOrEmpty(txt年号_工事年度.Text) = True Then    '工事年度（年号）ｶﾞNULLであれば
                ' 規定値を設定する
                If findOptionValue(7, txt年号_工事年度.Text) <> 0 Then
                    MessageBox.Show("工事年度：年度の初期値を取得できません。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If


            '工事年度（年号は上に戻した）
            txt年度.Text = wkDataReader("intNendoKohji").ToString
            '道路種別
            If Not IsDBNull(wkDataReader("strRoadSyubetu")) Then
                cbo種別.Text = wkDataReader("strRoadSyubetu").ToString
            End If
            '路線番号
            If Not IsDBNull(wkDataReader("intRosenNo")) Then
                txt路線番号.Text = CType(wkDataReader("intRosenNo"), Short)
            End If
            '路線名
            If Not IsDBNull(wkDataReader("strRosen")) Then
                txt路線名.Text = CType(wkDataReader("strRosen"), String).ToString
            End If
            '工区名
            If Not IsDBNull(wkDataReader("strKoku")) Then
                cbo工区名.Text = wkDataReader("strKoku").ToString
            End If
            '工事箇所
            If Not IsDBNull(wkDataReader("strGenba")) Then
                txt工事箇所.Text = CType(wkDataReader("strGenba"), String).ToString
            End If
            '測形式
            If dataMode = DataModeEnum.Typ河川_基準 Then
                If Not IsDBNull(wkDataReader("intSokuKeisiki")) Then
                    ' The stored form code is applied only in river mode.
                    Call gb_SetComboItem(cbo形式, CType(wkDataReader("intSokuKeisiki"), Integer))
                End If
            End If
            '始点終点
            Call lo_getSokuten(wk始点, wk終点)
            lbl始点.Text = wk始点
            lbl終点.Text = wk終点
            '標準単距離
            If Not IsDBNull(wkDataReader("sngHyojyunTankyo")) Then
                ' Shown as a whole number because the value is converted to Integer first.
                lbl標準単距離.Text = CType(wkDataReader("sngHyojyunTankyo"), Integer)
            End If
            '設計種別
            If Not IsDBNull(wkDataReader("intSekkeiSyubetu")) Then
                Call gb_SetComboItem(cbo設計種別, CType(wkDataReader("intSekkeiSyubetu"), Integer))
            End If

            ' The creation era and date use the same planMode suffix that loUpdate writes.
            If isInputDbNullOrEmpty(wkDataReader("txtGengo" & planMode.ToString)) = False Then
                txt年号_作成日付.Text = wkDataReader("txtGengo" & planMode.ToString)
            End If
            If isInputDbNullOrEmpty(wkDataReader("txtDate" & planMode.ToString)) = False Then
                txt日付.Text = wkDataReader("txtDate" & planMode.ToString)
            End If
            If isInputDbNullOrEmpty(txt年号_作成日付.Text) = True Then
                If findOptionValue(7, txt年号_作成日付.Text) <> 0 Then
                    MessageBox.Show("作成日付：年度の初期値を取得できません。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
            wkDataReader.Close()
        End If

        wkConn.Close()
        wkConn.Dispose()
        ' Each of these summaries is read on its own connection after the one above has closed.
        lbl工事延長.Text = CType(loEnSokutenn, String)
        lbl測点数.Text = loSokutennsuu()
        lbl工種数.Text = loKoushusuu()
    End Sub
    ''' <summary>
    ''' Returns the names of the first and last station rows for the current planMode, ordered by
    ''' lngJyunban, or two empty strings when there are none. planMode is placed into the SQL as
    ''' text.
    ''' </summary>
    Private Sub lo_getSokuten(ByRef wk始点 As String, ByRef wk終点 As String)
        Dim wkConn As New OleDbConnection
        Dim wkCommand As New OleDbCommand
        Dim wkDataAdapter As New OleDbDataAdapter
        Dim wkStr As String
        Dim wkDataTable As New DataTable
        wkDataTable.Clear()
        wkConn = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        wkConn.Open()
        wkCommand = wkConn.CreateCommand
        wkStr = ""
        wkStr &= "SELECT " & vbCr
        wkStr &= "     strSokutenmei" & vbCr
        wkStr &= "FROM" & vbCr
        wkStr &= "     dat_Sokuten" & vbCr
        wkStr &= "WHERE" & vbCr
        wkStr &= "     bytSekkeijyotai = " & CType(planMode, String) & "" & vbCr
        wkStr &= "ORDER BY" & vbCr
        wkStr &= "     lngJyunban;" & vbCr
        wkCommand.CommandText = wkStr
        wkDataAdapter = New OleDbDataAdapter(wkCommand)
        wkDataAdapter.Fill(wkDataTable)
        wkDataAdapter.Dispose()

        If wkDataTable.Rows.Count <= 0 Then   'レコード無し
            wk始点 = ""
            wk終点 = ""
        Else
            wk始点 = wkDataTable.Rows(0)("strSokutenmei").ToString
            wk終点 = wkDataTable.Rows(wkDataTable.Rows.Count - 1)("strSokutenmei").ToString
        End If

        wkDataTable.Dispose()
        wkConn.Close()
        wkConn.Dispose()

    End Sub
    ''' <summary>
    ''' The total length is the sum of the numeric value of each distance text for the current
    ''' planMode, skipping sequence 1, whose distance is the zero start. For example, 0.00, 20.00
    ''' and 20.00 give 40.00. With no matching rows, Sum yields Null and the result is empty. The
    ''' sum is converted to Integer before formatting, so a fractional total is rounded.
    ''' </summary>
    Private Function loEnSokutenn() As String
        '【機能】
        '延長を取得する
        '
        '【引数】
        '   なし
        '【戻り値】
        '   String:延長
        Dim wkConn As New OleDbConnection
        Dim wkCommand As New OleDbCommand
        Dim wkDataAdapter As New OleDbDataAdapter
        Dim wkDataReader As OleDbDataReader
        Dim wkStr As String

        wkConn = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        wkConn.Open()

        wkCommand = wkConn.CreateCommand
        wkStr = ""
        wkStr &= "SELECT " & vbCr
        wkStr &= "    Sum(val([strTankyo])) AS ENCYOU" & vbCr
        wkStr &= "FROM" & vbCr
        wkStr &= "    dat_Sokuten" & vbCr
        wkStr &= "WHERE" & vbCr
        wkStr &= "(((dat_Sokuten.bytSekkeijyotai)=" & CType(planMode, String) & ") AND ((dat_Sokuten.lngJyunban)<>1));" & vbCr
        wkCommand.CommandText = wkStr
        wkDataReader = wkCommand.ExecuteReader(CommandBehavior.SingleResult)

        If wkDataReader.HasRows = True Then
            wkDataReader.Read()
            If IsDBNull(wkDataReader("ENCYOU")) = True Then
                loEnSokutenn = ""
            Else
                loEnSokutenn = CType(wkDataReader("ENCYOU"), Integer).ToString("0.00")
            End If
            wkDataReader.Close()
        Else
            loEnSokutenn = ""
        End If

        wkConn.Close()
        wkConn.Dispose()
    End Function

    ''' <summary>
    ''' Counts the dat_Sokuten rows for the current planMode, returning 0 when the query yields
    ''' nothing.
    ''' </summary>
    Private Function loSokutennsuu() As Decimal
        '【機能】
        '測点数を取得する
        '
        '【戻り値】
        '測点数
        Dim wkConn As New OleDbConnection
        Dim wkCommand As New OleDbCommand
        Dim wkDataAdapter As New OleDbDataAdapter
        Dim wkDataTable As New DataTable
        Dim wkDataReader As OleDbDataReader
        Dim wkStr As String

        wkConn = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        wkConn.Open()

        wkCommand = wkConn.CreateCommand
        wkStr = ""
        wkStr &= "SELECT " & vbCr
        wkStr &= "    COUNT(dat_Sokuten.bytSekkeijyotai) AS 測点数" & vbCr
        wkStr &= "FROM" & vbCr
        wkStr &= "    dat_Sokuten" & vbCr
        wkStr &= "WHERE" & vbCr
        wkStr &= "(((dat_Sokuten.bytSekkeijyotai)=" & CType(planMode, String) & "));" & vbCr
        wkCommand.CommandText = wkStr
        wkDataReader = wkCommand.ExecuteReader(CommandBehavior.SingleResult)

        If wkDataReader.HasRows = True Then
            wkDataReader.Read()
            If IsDBNull(wkDataReader("測点数")) = True Then
                loSokutennsuu = 0
            Else
                loSokutennsuu = CType(wkDataReader("測点数"), Decimal)
            End If
            wkDataReader.Close()
        Else
            loSokutennsuu = 0
        End If

        wkConn.Close()
        wkConn.Dispose()
    End Function
    ''' <summary>
    ''' The same count over dat_Kosyu for the current planMode, shown as the work-type count.
    ''' </summary>
    Private Function loKoushusuu() As Decimal
        '【機能】
        '工種数を取得する
        '
        '【戻り値】
        '工種数
        Dim wkConn As New OleDbConnection
        Dim wkCommand As New OleDbCommand
        Dim wkDataAdapter As New OleDbDataAdapter
        Dim wkDataReader As OleDbDataReader
        Dim wkStr As String

        wkConn = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        wkConn.Open()

        wkCommand = wkConn.CreateCommand
        wkStr = ""
        wkStr &= "SELECT " & vbCr
        wkStr &= "    COUNT(dat_Kosyu.bytSekkeijyotai) AS 工種数" & vbCr
        wkStr &= "FROM" & vbCr
        wkStr &= "    dat_Kosyu" & vbCr
        wkStr &= "WHERE" & vbCr
        wkStr &= "    (((dat_Kosyu.bytSekkeijyotai)=" & CType(planMode, String) & "));" & vbCr
        wkCommand.CommandText = wkStr
        wkDataReader = wkCommand.ExecuteReader(CommandBehavior.SingleResult)

        If wkDataReader.HasRows = True Then
            wkDataReader.Read()
            If IsDBNull(wkDataReader("工種数")) = True Then
                loKoushusuu = 0
            Else
                loKoushusuu = CType(wkDataReader("工種数"), Decimal)
            End If
        Else
            loKoushusuu = 0
        End If
        wkDataReader.Close()
        wkConn.Close()
        wkConn.Dispose()
    End Function

    ''' <summary>
    ''' Acts only while cbo形式 is enabled, which is for new data. Index 0 shows the km-offset boxes
    ''' and txt標準単距離; index 1 shows the station-number labels and txt標準単距離_測点.
    ''' </summary>
    Private Sub cbo形式_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbo形式.SelectedIndexChanged
        If cbo形式.Enabled = True Then
            Select Case cbo形式.SelectedIndex
                Case 0
                    txt河川_始点.Visible = True
                    txt河川_終点.Visible = True
                    lbl河川_Z.Visible = True
                    lbl河川_Y.Visible = True
                    txt標準単距離.Visible = True
                    txt標準単距離_測点.Visible = False
                    lbl始点_No.Visible = False
                    lbl終点_No.Visible = False
                    lbl河川_始Km.Visible = True
                    lbl河川_終Km.Visible = True
                Case 1
                    txt河川_始点.Visible = False
                    txt河川_終点.Visible = False
                    lbl河川_Z.Visible = False
                    lbl河川_Y.Visible = False
                    txt標準単距離.Visible = False
                    txt標準単距離_測点.Visible = True
                    lbl始点_No.Visible = True
                    lbl終点_No.Visible = True

                    lbl河川_始Km.Visible = False
                    lbl河川_終Km.Visible = False
            End Select
        End If

    End Sub

    ''' <summary>
    ''' On leaving the number box, fills the route name from mst_Rosen, keyed by the selected type's
    ''' Number and the route number. Nothing happens when the type or number is blank or when the
    ''' type was typed in rather than picked. When no row matches, the name is left as it is.
    ''' </summary>
    Private Sub txt路線番号_Leave(sender As Object, e As EventArgs) Handles txt路線番号.Leave
        If cbo種別.Text = "" Then
            Exit Sub
        End If
        If txt路線番号.Text = "" Then
            Exit Sub
        End If
        If cbo種別.SelectedItem Is Nothing Then
            Exit Sub
        End If

        '種別、路線番号により路線名を読み込む
        Dim wkConn As New OleDbConnection
        Dim wkCommand As New OleDbCommand
        Dim wkDataReader As OleDbDataReader
        Dim wkStr As String

        wkConn = New OleDbConnection(makeConnDBStr("SysConf320.ewj", GPath))
        wkConn.Open()

        wkCommand = wkConn.CreateCommand
        wkStr = ""
        wkStr &= "SELECT"
        wkStr &= "     strRosenMei   AS 路線名"
        wkStr &= vbCr
        wkStr &= "FROM"
        wkStr &= "     mst_Rosen"
        wkStr &= vbCr
        wkStr &= "WHERE"
        ' Both keys are built into the SQL text; the number box text is converted to Integer
        ' first.
        wkStr &= "         bytRoadKubun = " & CType(cbo種別.SelectedItem, gb_ComboItem).Number
        wkStr &= "     AND intRosenNo   = " & CType(txt路線番号.Text, Integer)

        wkCommand.CommandText = wkStr
        wkDataReader = wkCommand.ExecuteReader(CommandBehavior.SingleResult)

        If wkDataReader.HasRows = True Then
            wkDataReader.Read()

            If IsDBNull(wkDataReader("路線名")) = True Then
                txt路線名.Text = ""
            Else
                txt路線名.Text = CType(wkDataReader("路線名"), String)
            End If
            wkDataReader.Close()
        End If

        wkConn.Close()
        wkConn.Dispose()

    End Sub

    ''' <summary>
    ''' Appends the chosen place to the existing site text rather than replacing it. A cancelled
    ''' dialog changes nothing.
    ''' </summary>
    Private Sub btn自治体_Click(sender As Object, e As EventArgs) Handles btn自治体.Click
        Dim wkfrmSelJititai As New frmSelJititai
        wkfrmSelJititai.ShowDialog()
        If wkfrmSelJititai.loキャンセル = False Then
            txt工事箇所.Text = txt工事箇所.Text & wkfrmSelJititai.lo工事箇所
        End If
        Call wkfrmSelJititai.Dispose()

    End Sub

    ''' <summary>
    ''' Copies type, number and name from the route picker. Setting these texts fires TextChanged,
    ''' which marks the form as changed.
    ''' </summary>
    Private Sub btn路線名_Click(sender As Object, e As EventArgs) Handles btn路線名.Click
        Dim wkfrmSelRosen As New frmSelRosen
        wkfrmSelRosen.ShowDialog()
        If wkfrmSelRosen.loキャンセル = False Then
            cbo種別.Text = wkfrmSelRosen.lo道路種別
            txt路線番号.Text = wkfrmSelRosen.lo路線番号
            txt路線名.Text = wkfrmSelRosen.lo路線名
        End If
        Call wkfrmSelRosen.Dispose()
    End Sub

    ''' <summary>
    ''' Marks the form as changed and warns when LenB of cbo種別 reaches 12 or LenB of cbo工区名 reaches
    ''' 20. Here a text exactly at the limit already warns, while the TextChanged handler warns only
    ''' above it. The text itself is kept and focus returns to the combo.
    ''' </summary>
    Private Sub comboBox_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cbo種別.SelectionChangeCommitted, cbo工区名.SelectionChangeCommitted, cbo形式.SelectionChangeCommitted, cbo設計種別.SelectionChangeCommitted
        Call setChangeFlag()

        Dim checkMoji As Integer = 0
        Select Case True
            Case sender Is cbo種別
                checkMoji = 12
            Case sender Is cbo工区名
                checkMoji = 20
        End Select
        ' コンボボックスの入力チェック
        If checkMoji <> 0 AndAlso LenB(CType(sender, ComboBox).Text) >= checkMoji Then
            ' 最大入力可能バイト数を超えている場合は、メッセージを表示する
            ' ひとまずメッセージ定型のまま
            MessageBox.Show("データが大きすぎます。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            ' フォーカスをセットする
            CType(sender, ComboBox).Focus()

            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Shared by every tracked box despite its name: any change sets intChangeFlag. A warning
    ''' appears, and focus is taken back, when txt路線名 exceeds 40 or txt工事箇所 exceeds 60 LenB units,
    ''' or when cbo種別 exceeds 12 or cbo工区名 exceeds 20; the text is not shortened. The type tests
    ''' match only controls whose runtime type is exactly TextBox or ComboBox.
    ''' </summary>
    Private Sub txt河川_始点_TextChanged(sender As Object, e As EventArgs) Handles cbo種別.TextChanged, cbo工区名.TextChanged, txt路線番号.TextChanged, txt年度.TextChanged, txt標準単距離.TextChanged, txt終点.TextChanged, txt始点.TextChanged, txt工事箇所.TextChanged, txt日付.TextChanged, txt河川_始点.TextChanged, txt河川_終点.TextChanged, txt標準単距離_測点.TextChanged, txt路線名.TextChanged
        Call setChangeFlag()
        Dim checkMoji As Integer = 0
        Select Case True
            Case sender.GetType.Equals(GetType(TextBox))      ' テキストボックスへの入力
                Select Case True
                    Case sender Is txt路線名
                        checkMoji = 40
                    Case sender Is txt工事箇所
                        checkMoji = 60
                End Select

                ' 利用されているシステムが Unicode 対応の場合は、
                ' LenW を使用して、最大入力可能文字数を判定する。
                ' 以下は Unicode 非対応の一般的なシステム用のコード

                ' テキストボックスの入力チェック
                If checkMoji <> 0 AndAlso LenB(CType(sender, TextBox).Text) > checkMoji Then
                    ' 最大入力可能バイト数を超えている場合は、メッセージを表示する
                    ' ひとまずメッセージ定型のまま
                    MessageBox.Show("データが大きすぎます。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    ' フォーカスをセットする
                    CType(sender, TextBox).Focus()

                    Exit Sub
                End If
            Case sender.GetType.Equals(GetType(ComboBox))     ' コンボボックスへの入力
                Select Case True
                    Case sender Is cbo種別
                        checkMoji = 12
                    Case sender Is cbo工区名
                        checkMoji = 20
                End Select

                ' コンボボックスの入力チェック
                If checkMoji <> 0 AndAlso LenB(CType(sender, ComboBox).Text) > checkMoji Then
                    MessageBox.Show("データが大きすぎます。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    ' フォーカスをセットする
                    CType(sender, ComboBox).Focus()
                End If
        End Select
    End Sub


End Class
