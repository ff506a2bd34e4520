' Lists the data files in a configured folder with each file's year, route or river fields and the
' state of its four design documents, and lets the user create, open or delete one of those
' documents. Opening or creating copies a template database to GPath\Tmp.ewj, appends the chosen
' file's dat tables into it, converts older data when needed, and for a new document copies the
' rows of the nearest finished earlier state into the new state. Deleting works on the file in the
' data folder itself. The grid's current row drives every action, and APath, set while the list is
' built, locates each file.
Option Strict Off
Option Explicit On
Imports C1.Win.C1TrueDBGrid

Friend Class frmOpenFile
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Zero while the form is open; set to 1 only around the Close calls made by the buttons, so
    ''' FormClosing can tell a button-driven close from a title-bar close and lets only the former
    ''' through.
    ''' </summary>
    Private FormCloseMode As Integer = 0
    Private SaveMode As Boolean
    ''' <summary>
    ''' Data folder read from option record lID 1 of the system database by OpenFile_Form_Load and
    ''' given a trailing backslash there, so file names can be appended directly; deletion and the
    ''' document buttons build their paths from it.
    ''' </summary>
    Private APath As String
    '====================================================================
    '状態ボタンの配色
    Dim TBackColor(4) As Color
    ''' <summary>
    ''' Colour pairs indexed by state 0 to 3 in button order (当初, 変１, 変２, 精算), filled in Load and
    ''' used by OpenFile_CSCmdBtn_Color; the arrays have five slots but only the first four are set.
    ''' </summary>
    Dim TForeColor(4) As Color
    '====================================================================

    Private Sub frmOpenFile_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A close that did not come through a button (FormCloseMode still 0) and is not an abort
        ' is turned into a Cancel click and itself cancelled, so every user close takes the same
        ' path through button_Click; the Cancel branch then closes the form with FormCloseMode set
        ' to 1, which this handler lets through to the Else branch.
        If (FormCloseMode = 0) AndAlso (isAbort = False) Then       'フォームから直接閉じられようとする場合
            If (Me.Visible = False) Then
                Me.Visible = True
            End If
            btnCancel.PerformClick()
            e.Cancel = True 'フォームを閉じない
        Else
            WindowChenge(Me)        'ウィンドウ→削除へ
        End If
    End Sub

    ''' <summary>
    ''' Runs once when the form loads: captures the state colours, fills the file list and sets
    ''' APath, then positions the window.
    ''' </summary>
    Private Sub frmOpenFile_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        '状態ボタンの配色保存
        Call allStatusGuid(Me, "0")
        ' The four state colours are captured once here so OpenFile_CSCmdBtn_Color can switch each
        ' document button between its state colour and the neutral colour taken from
        ' btnSekkeiDelete.
        TBackColor(0) = COLOR_PLAN0_BACK
        TBackColor(1) = COLOR_PLAN1_BACK
        TBackColor(2) = COLOR_PLAN2_BACK
        TBackColor(3) = COLOR_PLAN3_BACK
        TForeColor(0) = COLOR_PLAN0_FORE
        TForeColor(1) = COLOR_PLAN1_FORE
        TForeColor(2) = COLOR_PLAN2_FORE
        TForeColor(3) = COLOR_PLAN3_FORE

        ' Fills the grid and sets APath before the window is positioned; the wait cursor set above
        ' covers the per-file database reads this performs.
        Call OpenFile_Form_Load()

        Call WindowPOsi(Me)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Single handler for all seven buttons, dispatched by Select Case True on sender identity.
    ''' Every branch ends at LOAD_EXIT_CHECK, which restores the cursor, re-enables the form and
    ''' focuses the grid; the document buttons also jump there directly when a check fails or the
    ''' user cancels. Folder and delete act on the data folder directly, while the four document
    ''' buttons stage the file into Tmp.ewj and hand it to the main menu.
    ''' </summary>
    Private Sub button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFolder.Click, btnCancel.Click, btn_S_Tosho.Click, btn_S_Hen2.Click, btn_S_Hen1.Click, btn_S_Seisan.Click, btnSekkeiDelete.Click
        Select Case True
            'フォルダボタン
            Case (sender Is btnFolder)
                Dim StCn As String
                StCn = ""
                ' Reads the stored data folder (option 1) so the dialog opens on it; StCn is
                ' preset to an empty string before the call.
                Call findOptionValue(1, StCn)
                Using fd As New System.Windows.Forms.FolderBrowserDialog
                    fd.Description = "フォルダを選択して下さい。"
                    fd.RootFolder = Environment.SpecialFolder.Desktop
                    fd.SelectedPath = StCn
                    fd.ShowNewFolderButton = True
                    If fd.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                        'ダイアログボックスの返り値が［OK］ボタンだったとき
                        'DBの更新
                        StCn = fd.SelectedPath
                        ' Stored before OpenFile_Form_Load runs, because that method takes the
                        ' folder from the system database, not from this dialog.
                        Call putOptionValue(1, StCn)
                        'ファイル再表示
                        Call OpenFile_Form_Load()
                    End If
                End Using

                'キャンセルボタン
            Case (sender Is btnCancel)
                ' FormCloseMode is raised only for the duration of Close so FormClosing lets this
                ' close through, then reset to 0 so a later title-bar close is again routed
                ' through this button.
                FormCloseMode = 1
                Me.Close()
                FormCloseMode = 0

                '削除ボタン
            Case (sender Is btnSekkeiDelete)
                Dim nowRow As Integer
                Dim nowFile As String
                Dim isSekkeishoNo As Integer
                Dim sekkeiShudoStr As String
                ' Bookmark is the grid's current row index; -1 means no row is selected, and then
                ' the button does nothing beyond the common exit.
                nowRow = grdFileIchiran.Bookmark
                If nowRow <> -1 Then
                    ' Column 1 holds the file name, which is joined to APath to reach the file in
                    ' the data folder.
                    nowFile = grdFileIchiran.Columns(1).CellText(nowRow)
                    '--- 削除できる設計書がない場合は終了・・・
                    isSekkeishoNo = 9
                    ' Finds the latest document that exists by scanning the state columns from 9
                    ' (精算) down to 6 (当初) and stopping at the first non-empty cell; if all four
                    ' are empty the loop ends with isSekkeishoNo at 5. Example: 当初 shows 済, 変１
                    ' shows 未 and the rest are blank, so the scan stops at 7 and only 第１回変更設計書 is
                    ' offered. Earlier documents can thus be removed only after the later ones.
                    Do
                        If (grdFileIchiran.Columns(isSekkeishoNo).CellText(nowRow) <> "") Then Exit Do
                        isSekkeishoNo = isSekkeishoNo - 1
                    Loop While isSekkeishoNo >= 6
                    If (isSekkeishoNo = 5) Then
                        MessageBox.Show(nowFile & "には削除できる設計書がありません。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                        '--- 消去する設計書を特定
                    Else
                        Select Case isSekkeishoNo
                            Case 6
                                sekkeiShudoStr = "当初設計書"
                            Case 7
                                sekkeiShudoStr = "第１回変更設計書"
                            Case 8
                                sekkeiShudoStr = "第２回変更設計書"
                            Case 9
                                sekkeiShudoStr = "精算設計書"
                        End Select

                        ' The default button is No (Button2), so pressing Enter alone does not
                        ' delete.
                        If MessageBox.Show(nowFile & " の " & sekkeiShudoStr & " を削除します。よろしいですか？" & vbNewLine & vbNewLine & "(★ 設計書は一度削除すると復元できませんので注意してください。)", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                            ' When 当初 is the latest document nothing later exists, so the whole
                            ' file is removed from the data folder and the list is rebuilt instead
                            ' of clearing one state.
                            If (isSekkeishoNo = 6) Then
                                '------------------------------------------------------------------------------
                                'ファイルの消去
                                '------------------------------------------------------------------------------
                                deleteFile(APath & nowFile, True)
                                '------------------------------------------------------------------------------
                                'コマンドボタン
                                Call OpenFile_Form_Load()
                                '------------------------------------------------------------------------------
                            Else
                                '------------------------------------------------------------------------------
                                '設計書データの消去
                                '------------------------------------------------------------------------------
                                Call OpenFile_DataDelete(nowFile, isSekkeishoNo - 6)
                                ' OpenFile_DataDelete only clears tables that have a
                                ' bytSekkeijyotai column, so this file's dat_Init flag for the
                                ' document and its dat_MenuState rows (keyed by intSekkeisyoMode)
                                ' are cleared separately below, both with the state index
                                ' isSekkeishoNo - 6 (0 to 3).
                                Dim StCn As String
                                StCn = makeConnDBStr(nowFile, APath)
                                Using cnnStart As New System.Data.OleDb.OleDbConnection(StCn)
                                    Dim mySQL As String = ""
                                    mySQL = "SELECT dat_Init.* FROM dat_Init;"
                                    Using cmdStart As New System.Data.OleDb.OleDbCommand(mySQL, cnnStart)
                                        cnnStart.Open()
                                        Dim drStart As System.Data.OleDb.OleDbDataReader = cmdStart.ExecuteReader
                                        ' The bytSekkeisyo1 to 4 fields are the codes
                                        ' getProcStateMsg turns into the grid text, so writing 0
                                        ' makes the column blank on the next list load. Example:
                                        ' deleting 精算 (isSekkeishoNo 9) sets bytSekkeisyo4 to 0.
                                        ' The UPDATE has no WHERE, so every dat_Init row gets the
                                        ' flag cleared.
                                        If drStart.HasRows Then
                                            drStart.Read()
                                            Dim SekkeishoNo As String = ""
                                            Select Case isSekkeishoNo
                                                Case 6 : SekkeishoNo = "bytSekkeisyo1" '当初設計書
                                                Case 7 : SekkeishoNo = "bytSekkeisyo2" '１回目変更設計書
                                                Case 8 : SekkeishoNo = "bytSekkeisyo3" '２回目変更設計書
                                                Case 9 : SekkeishoNo = "bytSekkeisyo4" '精算設計書
                                            End Select
                                            mySQL = "UPDATE dat_Init SET dat_Init." & SekkeishoNo & "=0;"
                                            Using cmd As New System.Data.OleDb.OleDbCommand(mySQL, cnnStart)
                                                cmd.ExecuteNonQuery()   'コマンドの実行
                                            End Using
                                        End If
                                        ' Runs whether or not dat_Init had a row; removes the menu
                                        ' state rows of the deleted document, for example mode 3
                                        ' for 精算.
                                        mySQL = "DELETE dat_MenuState.*, dat_MenuState.intSekkeisyoMode From dat_MenuState WHERE (((dat_MenuState.intSekkeisyoMode)=" & (isSekkeishoNo - 6).ToString & "));"
                                        Using cmd As New System.Data.OleDb.OleDbCommand(mySQL, cnnStart)
                                            cmd.ExecuteNonQuery()   'コマンドの実行
                                        End Using
                                    End Using
                                End Using
                                '------------------------------------------------------------------------------
                                'グリッドの表示を消去
                                '------------------------------------------------------------------------------
                                grdFileIchiran.Item(nowRow, isSekkeishoNo) = "" 'データ読込みのため
                                '------------------------------------------------------------------------------
                                'コマンドボタン
                                Select Case isSekkeishoNo
                                    Case 6
                                        btn_S_Tosho.BackColor = btnSekkeiDelete.BackColor
                                        btn_S_Tosho.ForeColor = btnSekkeiDelete.ForeColor
                                    Case 7
                                        btn_S_Hen1.BackColor = btnSekkeiDelete.BackColor
                                        btn_S_Hen1.ForeColor = btnSekkeiDelete.ForeColor
                                    Case 8
                                        btn_S_Hen2.BackColor = btnSekkeiDelete.BackColor
                                        btn_S_Hen2.ForeColor = btnSekkeiDelete.ForeColor
                                    Case 9
                                        btn_S_Seisan.BackColor = btnSekkeiDelete.BackColor
                                        btn_S_Seisan.ForeColor = btnSekkeiDelete.ForeColor
                                End Select
                                ' Only the affected cell and button are updated here instead of
                                ' reloading the list, so the row keeps its place and stays
                                ' selected.
                                grdFileIchiran.Refresh()
                                '------------------------------------------------------------------------------
                            End If
                        End If
                    End If
                End If

                '当初・変１・変２・精算ボタン
            Case (sender Is btn_S_Tosho), (sender Is btn_S_Hen1), (sender Is btn_S_Hen2), (sender Is btn_S_Seisan)
                Dim nowRow As Integer
                Dim nowFile As String
                Dim Syubetu As Short
                Dim isSekkeishoNo As Integer
                Dim sekkeiShudoStr As String
                Dim strBtn As String
                Dim StateChk As String
                Dim n As Integer

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ' Same no-selection guard as in the delete branch.
                nowRow = grdFileIchiran.Bookmark
                If nowRow <> -1 Then
                    nowFile = grdFileIchiran.Columns(1).CellText(nowRow)

                    ' Syubetu is the state index 0 to 3 used throughout the data (bytSekkeijyotai,
                    ' intSekkeisyoMode, planMode); the grid column for it is that index plus 6.
                    Select Case True
                        Case sender Is btn_S_Tosho : Syubetu = 0
                        Case sender Is btn_S_Hen1 : Syubetu = 1
                        Case sender Is btn_S_Hen2 : Syubetu = 2
                        Case sender Is btn_S_Seisan : Syubetu = 3
                    End Select
                    isSekkeishoNo = Syubetu + 6
                    Select Case isSekkeishoNo
                        Case 6
                            sekkeiShudoStr = "当初設計書"
                        Case 7
                            sekkeiShudoStr = "第１回変更設計書"
                        Case 8
                            sekkeiShudoStr = "第２回変更設計書"
                        Case 9
                            sekkeiShudoStr = "精算設計書"
                    End Select
                    '--- 設計書が作成されていない場合、作成する。 
                    If grdFileIchiran.Columns(isSekkeishoNo).Text = "" Then
                        strBtn = "を作成します。"
                        StateChk = "CREATE"
                    Else
                        strBtn = "を読込みます。"
                        StateChk = "READ"
                    End If

                    If MessageBox.Show(nowFile & " の " & sekkeiShudoStr & " " & strBtn & vbNewLine & "よろしいですか？", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                        If (StateChk = "CREATE") Then
                            ' A later document can only be created from an earlier one: the loop
                            ' walks from this state back toward 当初 and stops at the first 済 cell,
                            ' leaving n as the source state for OpenFile_DataCopy. A 未 cell met
                            ' first, or reaching n = -1 with no 済, refuses the create. Example:
                            ' creating 変２ (Syubetu 2) with 変１ blank and 当初 済 gives n = 0, so state
                            ' 0 is copied into state 2; were 変１ 未, the create is refused.
                            If Not Syubetu = 0 Then
                                n = Syubetu
                                Do While n >= 0
                                    If (grdFileIchiran.Columns(n + 6).Value = "未") Then
                                        MessageBox.Show("この設計書種別は作成できません。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                        GoTo LOAD_EXIT_CHECK
                                    ElseIf (grdFileIchiran.Columns(n + 6).Value = "済") Then
                                        Exit Do
                                    End If
                                    n = n - 1
                                Loop
                                If n < 0 Then
                                    MessageBox.Show("この設計書種別は作成できません。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                    GoTo LOAD_EXIT_CHECK
                                End If
                            End If

                            ' FileOpenChk offers to save the work currently open and disables this
                            ' form; -1 means the user cancelled or the save failed, so nothing is
                            ' loaded.
                            If FileOpenChk() = -1 Then GoTo LOAD_EXIT_CHECK
                            ' Builds GPath\Tmp.ewj from the template and the chosen file's dat
                            ' tables; the conversion and copy that follow all work on that working
                            ' copy, not on the file in APath.
                            Call LoadFile(nowFile, APath)
                            ' Only -2 (unsupported version or a declined confirmation) aborts; -1,
                            ' data already current, and 0, converted, both continue. On abort no
                            ' file is left open, so openFlag is cleared before CreateNewFile is
                            ' called.
                            If DataConv1804to1904() = -2 Then
                                'キャンセル
                                openFlag = 0
                                CreateNewFile()
                                GoTo LOAD_EXIT_CHECK
                            End If
                            ' Copies state n into state Syubetu inside Tmp.ewj, n being the source
                            ' found by the check loop above.
                            Call OpenFile_DataCopy(n, Syubetu)
                        Else
                            ' Reading runs the same save check, load and conversion, without
                            ' copying any state.
                            If FileOpenChk() = -1 Then GoTo LOAD_EXIT_CHECK
                            Call LoadFile(nowFile, APath)
                            If DataConv1804to1904() = -2 Then
                                'キャンセル
                                openFlag = 0
                                CreateNewFile()
                                GoTo LOAD_EXIT_CHECK
                            End If
                        End If

                        '--- 設計書読み込み
                        planMode = Syubetu
                        ' These globals tell the rest of the program what is open: planMode holds
                        ' the state index, openFlag 1 is the value FileOpenChk treats as a named
                        ' open file, and gstrFullPath points at the file in the data folder, while
                        ' the data itself now lives in Tmp.ewj.
                        openFlag = 1
                        openFile = nowFile

                        gstrFullPath = APath & nowFile

                        ' Same guard as in the Cancel branch. Mono does not close a disabled form (FileOpenChk disabled it).
                        Me.Enabled = True
                        FormCloseMode = 1
                        Me.Close()
                        FormCloseMode = 0

                        WindowChenge(frmMainmenu) 'ウィンドウ→非表示へ
                        '--- メニューのデータ変換を行うために必要です。 ---
                        EWMainMenuReload = True
                        frmMainmenu.Close()
                        frmMainmenu.Show()
                    End If
                End If
            End Select
' Common exit for every branch, reached by falling out of the Select or by GoTo. Re-enabling the
' form here undoes the disable done by FileOpenChk on paths that return early or never close the
' form.
LOAD_EXIT_CHECK:

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Me.Enabled = True
        grdFileIchiran.Focus()
    End Sub

    '------------------------------------------------------------------------------
    '移行コントロールの色変更
    '------------------------------------------------------------------------------
    Private Sub grdFileIchiran_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles grdFileIchiran.RowColChange
        ' Moving to another row recolours the four document buttons to match that row's state
        ' cells.
        OpenFile_CSCmdBtn_Color()
    End Sub

    '------------------------------------------------------------------------------
    ' 機能      : 工事ステートの文字変換
    ' 返り値    : なし
    ' 機能説明  : 工事ステートの文字変換
    ' 備考      : 
    '------------------------------------------------------------------------------
    '取得した工事ステートをメッセージに変換する
    Friend Function getProcStateMsg(ByVal state As Short) As String
        ' Maps the stored state code to grid text: 1 gives 未, 2 gives 済, and anything else,
        ' including the 0 used for a missing value, gives an empty string. The form relies on
        ' these exact texts: an empty cell means the document does not exist, 未 blocks creating a
        ' later one, and 済 allows it.
        Select Case state
            Case 1      '工事ステート(未)
                getProcStateMsg = "未"
            Case 2      '工事ステート(済)
                getProcStateMsg = "済"
            Case Else   '工事ステート(なし)
                getProcStateMsg = ""
        End Select
    End Function
    '------------------------------------------------------------------------------
    ' 機能      : データファイルのコピー
    ' 返り値    : なし
    ' 機能説明  : データファイルのコピー
    ' 備考      :
    '------------------------------------------------------------------------------
    Private Sub LoadFile(ByVal strFile As String, ByVal path As String)
        ' Copies a template database and fills it with the chosen file's data. The template
        ' depends on dataMode: Road.ewj beside the program for 0, River.ewj for 1. It is copied
        ' over GPath\Tmp.ewj, two tables are emptied, and every dat table of the source file is
        ' appended into it; Tmp.ewj is then what conversion, state copying and the rest of the
        ' program work on.
        Const CstFileName As String = "Tmp.ewj"

        Dim CommonPath As String
        Dim fromfile As String, tofile As String
        Dim stCn As String

        fromfile = ""

        CommonPath = My.Application.Info.DirectoryPath

        '道路、河川データベース選定
        Select Case dataMode
            Case 0
                fromfile = CommonPath & "\" & "Road.ewj"       'ロードデータベース
            Case 1
                fromfile = CommonPath & "\" & "River.ewj"      '河川データベース
        End Select

        tofile = GPath & "\" & CstFileName                  '作業用デ−タベース

        ' Overwrite is True, so each load starts from a fresh template and discards the previous
        ' working copy.
        My.Computer.FileSystem.CopyFile(fromfile, tofile, True)

        '作業用ファイルのデータを削除
        stCn = makeConnDBStr(CstFileName, GPath)
        Using cnnStart As New System.Data.OleDb.OleDbConnection(stCn)
            cnnStart.Open()
            Dim mySQL As String = ""
            ' dat_RyuyoJyun (road only) and dat_SysInfo are emptied before the copy because the
            ' copy appends rather than replaces; otherwise template rows would remain next to the
            ' file's rows.
            If dataMode = 0 Then
                mySQL = "DELETE dat_RyuyoJyun.* FROM dat_RyuyoJyun;"   'ロード流用順（123）
                Using cmd As New System.Data.OleDb.OleDbCommand(mySQL, cnnStart)
                    cmd.ExecuteNonQuery()    '  コマンドの実行
                End Using
            End If

            mySQL = "DELETE dat_SysInfo.* FROM dat_SysInfo;"      'ユーティリティ
            Using cmd As Object = New System.Data.OleDb.OleDbCommand(mySQL, cnnStart)
                cmd.ExecuteNonQuery()    '  コマンドの実行
            End Using
            cnnStart.Close()
        End Using
        stCn = makeConnDBStr(strFile, path)
        Using cnn As New System.Data.OleDb.OleDbConnection(stCn)
            cnn.Open()

            'データファイルのコピー(作業用)
            Using dt As System.Data.DataTable = cnn.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
                Dim n As Integer = 0
                Dim TableName1 As String = ""
                For n = 0 To dt.Rows.Count - 1
                    TableName1 = dt.Rows(n)("TABLE_NAME").ToString()

                    ' Tables are chosen by name: upper-casing makes the DAT* pattern
                    ' case-insensitive, so dat_Init matches while tables with other prefixes stay
                    ' as in the template, and dat_JyudanRyuyo_Tmp is never copied. INSERT ... IN
                    ' 'path' writes into Tmp.ewj through this connection, which is open on the
                    ' source file, so each copied table must already exist in the template with
                    ' matching columns.
                    If UCase(TableName1) Like "DAT*" And TableName1 <> "dat_JyudanRyuyo_Tmp" Then            ' 2013/01/18 重点増１桁対応
                        Dim sql As String = "INSERT INTO " & TableName1 & " IN '" & tofile & "'" & _
                                            " SELECT " & TableName1 & ".*" & _
                                            " FROM " & TableName1 & ";"
                        Using CMD As Object = New System.Data.OleDb.OleDbCommand(sql, cnn)
                            CMD.ExecuteNonQuery()    '  コマンドの実行
                        End Using
                    End If
                Next
            End Using

            cnn.Close()
        End Using
    End Sub

    '*****************************************************************************
    '機能      : フォームロード処理
    '返り値    : なし
    '機能説明  : フォームロード
    '備考      : 
    '*****************************************************************************
    Private Sub OpenFile_Form_Load()
        ' Rebuilds the file list from scratch. It reads the data folder from option lID 1 of
        ' System.ewj into APath, lists *.ewa (road) or *.ewb (river) files there, opens each file
        ' to read its dat_Init row, collects the results in a DataTable, sorts them by last write
        ' time and copies them into the grid in that order. Called on load, after the folder
        ' changes and after a whole file is deleted.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim GenNen As Short, GenYY As String = ""
        Dim GenGetu As Short
        '------------------------------------------------------------------------------
        '情報の読み込み
        '------------------------------------------------------------------------------
        Dim StCn As String, mySQL As String
        With grdFileIchiran
            ' Binding is removed and suspended and all rows cleared so rows can be added one by
            ' one with AddRow; ResumeBinding further down ends that phase.
            .SetDataBinding()
            .SuspendBinding()
            .Rows.Clear()

            StCn = makeConnDBStr("System.ewj", GPath) 'システムDB
            Using cnnStart As New System.Data.OleDb.OleDbConnection(StCn)
                mySQL = ""
                mySQL = "SELECT TOption.* From TOption WHERE (((TOption.lID)=1));"
                Using cmdStart As New System.Data.OleDb.OleDbCommand(mySQL, cnnStart)
                    cnnStart.Open()
                    Dim drStart As System.Data.OleDb.OleDbDataReader = cmdStart.ExecuteReader
                    If drStart.HasRows Then
                        drStart.Read()
                        ' APath changes only when the option row exists; a path without a final
                        ' backslash gets one so APath & name forms a full path.
                        APath = CStr(drStart("memString"))
                        If Strings.Right(APath, 1) <> "\" Then APath = APath & "\"
                    End If
                End Using
            End Using
            Text1.Text = APath
            ToolTip1.SetToolTip(Text1, APath)

            'グリッドの初期化
            Dim SerchPath As String = ""
            ' Columns 3 and 4 change caption with dataMode, which is why they are filled by index
            ' further down, while the DataTable keeps the road column names in both modes.
            If dataMode = 0 Then
                SerchPath = "*.ewa"
                .Columns(3).Caption = "道路種別"
                .Columns(4).Caption = "路線名"
            Else
                SerchPath = "*.ewb"
                .Columns(3).Caption = "河川種別"
                .Columns(4).Caption = "河川名"
            End If

            'ファイルフォルダチェック・・・
            Dim Files As String()

            Try
                ' TopDirectoryOnly keeps subfolders out of the list. Any exception, such as a
                ' missing folder, shows a message and leaves the method with the grid already
                ' cleared.
                Files = System.IO.Directory.GetFiles(APath, SerchPath, System.IO.SearchOption.TopDirectoryOnly)
            Catch ex As Exception
                MessageBox.Show("データフォルダにアクセスできません。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End Try

            ' With no matching files the grid stays empty, but the styling below still runs.
            If (Files.Length > 0) Then
                Dim nFile As String = ""
                ' Rows are gathered in a DataTable first so they can be sorted by date before the
                ' grid is filled.
                Using dtFiles As DataTable = New DataTable()
                    Dim dr As DataRow
                    With dtFiles
                        .Columns.Add("ファイル名", GetType(String))
                        .Columns.Add("年度", GetType(String))
                        .Columns.Add("道路種別", GetType(String))
                        .Columns.Add("路線名", GetType(String))
                        .Columns.Add("工区名", GetType(String))
                        .Columns.Add("当初", GetType(String))
                        .Columns.Add("変１", GetType(String))
                        .Columns.Add("変２", GetType(String))
                        .Columns.Add("清算", GetType(String))
                        ' Typed as Date so the view sorts by time rather than by text.
                        .Columns.Add("更新日", GetType(Date))
                        For Each fileName As String In Files
                            dr = .NewRow
                            ' Refresh rereads the file's attributes so LastWriteTime is current.
                            With New System.IO.FileInfo(fileName)

                                .Refresh()
                                nFile = System.IO.Path.GetFileName(fileName)
                                dr("ファイル名") = nFile
                                ' LastWriteTime is stored as a date in a date column; the grid
                                ' hides it further below.
                                dr("更新日") = .LastWriteTime

                                'データからインホメーション情報を求める・・・
                                StCn = makeConnDBStr(nFile, APath)
                                ' Each listed file is opened as a database to read its dat_Init
                                ' row; there is no Catch around this, so an exception from any one
                                ' file propagates out of OpenFile_Form_Load.
                                Using cnnStart As New System.Data.OleDb.OleDbConnection(StCn)
                                    mySQL = ""
                                    mySQL = "SELECT dat_Init.* FROM dat_Init;"
                                    Using cmdStart As New System.Data.OleDb.OleDbCommand(mySQL, cnnStart)
                                        cnnStart.Open()
                                        Dim drStart As System.Data.OleDb.OleDbDataReader = cmdStart.ExecuteReader
                                        If drStart.HasRows Then
                                            drStart.Read()
                                            ' Files below data version 320 store the construction
                                            ' year as a date, turned into era text and year by
                                            ' Seireki2Wareki; newer ones store era text and year
                                            ' number directly. The version is compared as a
                                            ' string, e.g. "310" < "320" takes the old path. A
                                            ' date whose text is 0:00:00 leaves the year blank.
                                            If (GetDataVersion(APath, nFile, 2) < "320") Then
                                                '旧フォーマット
                                                If (IsDBNull(drStart("dtmKoujiNendo")) = False) AndAlso (drStart("dtmKoujiNendo").ToString <> "0:00:00") Then
                                                    Call Seireki2Wareki(CDate(drStart("dtmKoujiNendo")), GenGetu, GenYY, GenNen)
                                                    dr("年度") = GenYY & GenNen
                                                End If
                                            Else
                                                '新フォーマット
                                                If (IsDBNull(drStart("txtGengoKohji")) = False) Then
                                                    dr("年度") = drStart("txtGengoKohji") & drStart("intNendoKohji").ToString
                                                End If
                                            End If

                                            If (IsDBNull(drStart("strRoadSyubetu")) = False) Then
                                                dr("道路種別") = drStart("strRoadSyubetu")
                                            End If
                                            If (IsDBNull(drStart("strRosen")) = False) Then
                                                dr("路線名") = drStart("strRosen")
                                            End If
                                            If (IsDBNull(drStart("strKoku")) = False) Then
                                                dr("工区名") = drStart("strKoku")
                                            End If
                                            ' Missing state values are passed as 0, which
                                            ' getProcStateMsg turns into an empty cell, the same
                                            ' as a document that does not exist.
                                            dr("当初") = getProcStateMsg(IIf(IsDBNull(drStart("bytSekkeisyo1")), 0, drStart("bytSekkeisyo1")))
                                            dr("変１") = getProcStateMsg(IIf(IsDBNull(drStart("bytSekkeisyo2")), 0, drStart("bytSekkeisyo2")))
                                            dr("変２") = getProcStateMsg(IIf(IsDBNull(drStart("bytSekkeisyo3")), 0, drStart("bytSekkeisyo3")))
                                            dr("清算") = getProcStateMsg(IIf(IsDBNull(drStart("bytSekkeisyo4")), 0, drStart("bytSekkeisyo4")))
                                        Else
                                            ' A file whose dat_Init is empty still gets a row,
                                            ' listed by name and date with blank fields.
                                            dr("年度") = ""
                                            dr(3) = ""
                                            dr(4) = ""
                                            dr("工区名") = ""
                                            dr("当初") = ""
                                            dr("変１") = ""
                                            dr("変２") = ""
                                            dr("清算") = ""
                                        End If
                                    End Using
                                End Using
                                dtFiles.Rows.Add(dr)
                            End With
                        Next

                        '更新日でソーティング・・・
                        Using dvFiles As DataView = New DataView(dtFiles)
                            ' Descending sort on the 更新日 date; the grid rows follow this order.
                            dvFiles.Sort = "更新日 DESC"
                            ' Grid row i (0-based) gets caption i+1 and the i-th row of the sorted
                            ' view, so the newest file comes first and is numbered 1.
                            Dim nCnt As Integer = 0
                            For Each item As System.Data.DataRowView In dvFiles
                                'データをセット・・・
                                grdFileIchiran.AddRow(CStr(nCnt + 1))
                                grdFileIchiran.Item(nCnt, "ファイル名") = item("ファイル名")
                                grdFileIchiran.Item(nCnt, "年度") = item("年度")
                                grdFileIchiran.Item(nCnt, 3) = item("道路種別")
                                grdFileIchiran.Item(nCnt, 4) = item("路線名")
                                grdFileIchiran.Item(nCnt, "工区名") = item("工区名")
                                grdFileIchiran.Item(nCnt, "当初") = item("当初")
                                grdFileIchiran.Item(nCnt, "変１") = item("変１")
                                grdFileIchiran.Item(nCnt, "変２") = item("変２")
                                grdFileIchiran.Item(nCnt, "清算") = item("清算")
                                grdFileIchiran.Item(nCnt, "更新日") = item("更新日")
                                nCnt = nCnt + 1
                            Next
                        End Using
                    End With
                End Using
            End If

            'C1TrueDBGridの行サイズを設定
            .RowHeight = 16

            grdFileIchiran.Splits(0).DisplayColumns("更新日").Visible = False

            'dbGridのプロパティー設定
            Call tdbgSetCommonProperty_referenceGrid(grdFileIchiran, 0)

            grdFileIchiran.Splits(0).DisplayColumns("番号").Style.BackColor = EW_Gray2

            grdFileIchiran.ResumeBinding()

            'セル選択前提条件
            If .Rows.Count > 0 Then
                ' Selecting row 0 gives the buttons a current row to act on and colours them from
                ' it; with no rows the colours are not updated.
                .Row = 0
                'ボタンの色変更
                Call OpenFile_CSCmdBtn_Color()
            End If
            SaveMode = False
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End With
    End Sub

    '*****************************************************************************
    '機能      : 旧データの変換処理
    '返り値    : なし
    '機能説明  : 旧データの変換
    '備考      : 
    '*****************************************************************************
    Private Function DataConv1804to1904() As Integer
        ' Converts the working copy Tmp.ewj in place from data version 1209 or 1804. Returns -1
        ' when the data is already 1904 and nothing is done, -2 when the version is unsupported or
        ' the user declines a confirmation, and 0 after a completed conversion. Steps run in a
        ' fixed order on one connection: list affected work types, rewrite dates in dat_Init,
        ' merge work types in dat_Danmenseki and dat_Kosyu, refresh from the master, reset menu
        ' states, then record the new data version. With no Catch, database errors pass to the
        ' caller.
        Dim GetDatVer As String = ""
        GetDatVer = GetDataVersion(GPath, "Tmp.ewj", 1)
        'Ver.1209orVer.1804チェック・・・
        If (GetDatVer <> "1209") AndAlso (GetDatVer <> "1804") Then
            If GetDatVer = "1904" Then
                Return -1             'データはこのVer.で作成されています。 
            Else
                MessageBox.Show("申し訳ございません。" & vbNewLine & "指定されたデータは Ver." & GetDatVer & " で作成されていますので読み込めません。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return -2            'データはこのVer.で作成されていません。 
            End If
        End If

        ' The default is No, and anything but Yes returns -2 before any data is changed.
        If System.Windows.Forms.DialogResult.Yes <> MessageBox.Show("指定されたデータを本バージョン用に変換します。" & vbNewLine & vbNewLine & _
                                                   "    ※ 変換後上書き保存したデータは元に戻せません。" & vbNewLine & _
                                                   "    ※ 変換されたデータは旧バージョンで読み込めません。" & vbNewLine & vbNewLine & _
                                                  "よろしいですか？", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) Then
            Return -2
        End If

        Dim StCn As String
        StCn = makeConnDBStr("Tmp.ewj", GPath) 'システムDB ' 2013/01/29
        Dim da As System.Data.OleDb.OleDbDataAdapter = Nothing
        Dim ds As DataSet = Nothing
        Dim dt As DataTable = Nothing
        Dim dr As System.Data.OleDb.OleDbDataReader = Nothing
        Dim cmd As System.Data.OleDb.OleDbCommand = Nothing
        Dim cb As System.Data.OleDb.OleDbCommandBuilder = Nothing

        Dim mySQL As String = ""
        Dim n As Integer = 0
        Dim tmpStr As String = ""
        Dim tmpAfterStr As String = ""
        Try
            Using cnn As New System.Data.OleDb.OleDbConnection(StCn)
                ' This is the form's own cursor, reset to Default in Finally.
                Cursor = Cursors.WaitCursor
                cnn.Open()

                '--- 移行工種の一覧 ---
                mySQL = "select intKosyuID, strSCode, strKosyuName from dat_kosyu where intKosyuID in (19, 248, 52, 55, 58, 61, 64, 70, 71, 310, 311, 322, 252, 23, 297, 67, 312, 313, 319, 320, 82, 83, 220, 221, 323) group by intKosyuID, strSCode, strKosyuName"
                da = New System.Data.OleDb.OleDbDataAdapter(mySQL, cnn)
                ds = New DataSet
                da.Fill(ds, "KosyuIkoDel")
                dt = ds.Tables("KosyuIkoDel")
                For n = 0 To dt.Rows.Count - 1
                    ' Each line is fixed width, the ID right-aligned in 8 characters and the code
                    ' padded to 7, matching the dashed header built below. Example: ID 52 becomes
                    ' six spaces followed by 52.
                    tmpStr = tmpStr & Strings.Right(Space(8) & dt.Rows(n)(0).ToString, 8) & " : " & Strings.Left(dt.Rows(n)(1).ToString & Space(7), 7) & " : " & dt.Rows(n)(2).ToString & vbNewLine
                Next

                '--- 削除工種の一覧 ---
                mySQL = "select intKosyuID, strSCode, strKosyuName from dat_kosyu where intKosyuID in ( 18,203,205,256, 74, 75, 76, 77, 89,225,227,229,230,237,239,240, 91,241,243,245,246,247,101,102,103,104,105,106,107,108,109,288,289,290,291,292,293,110,111,112,116,117,118,119,120,121,122,123,124) group by intKosyuID, strSCode, strKosyuName"
                da = New System.Data.OleDb.OleDbDataAdapter(mySQL, cnn)
                ds = New DataSet
                da.Fill(ds, "KosyuDel")
                dt = ds.Tables("KosyuDel")
                For n = 0 To dt.Rows.Count - 1
                    tmpAfterStr = tmpAfterStr & Strings.Right(Space(8) & dt.Rows(n)(0).ToString, 8) & " : " & Strings.Left(dt.Rows(n)(1).ToString & Space(7), 7) & " : " & dt.Rows(n)(2).ToString & vbNewLine
                Next

                ' The confirmation form is shown unless both lists are reported empty; if it
                ' closes with anything but Yes, -2 is returned and nothing has been changed yet.
                If Not (isInputDbNullOrEmpty(tmpStr) And isInputDbNullOrEmpty(tmpAfterStr)) Then
                    Dim frmConf As Form = New frmOpenFileConf()
                    Dim msg As String = ""
                    msg &= "【削除工種】" & vbNewLine
                    msg &= "工種番号   Sコード   工種名称" & vbNewLine
                    msg = msg & StrDup(8, "-"c) & "   " & StrDup(7, "-"c) & "   " & StrDup(50, "-"c) & vbNewLine
                    msg = msg & tmpAfterStr & vbNewLine
                    msg &= vbNewLine
                    msg &= "【移行工種】" & vbNewLine
                    msg &= "工種番号   Sコード   工種名称" & vbNewLine
                    msg = msg & StrDup(8, "-"c) & "   " & StrDup(7, "-"c) & "   " & StrDup(50, "-"c) & vbNewLine
                    msg = msg & tmpStr & vbNewLine
                    ' TextBox1 of frmOpenFileConf is found by control name, so that name must stay
                    ' on that form.
                    frmConf.Controls("TextBox1").Text = msg
                    If System.Windows.Forms.DialogResult.Yes <> frmConf.ShowDialog() Then
                        Return -2
                    End If
                End If

                ' Each date string below is an SQL SET fragment; they are joined into one UPDATE
                ' of dat_Init, which is why all but the last end with a comma.
                Dim NendoGe As Integer = 0
                Dim GengoKouji As String = ""
                Dim NenKouji As Integer = 0
                Dim KoujiDate As String = ""
                Dim Gengo0 As String = ""
                Dim Nen0 As Integer = 0
                Dim Date0 As String = ""
                Dim SakuseiDate0 As String = ""
                Dim Gengo1 As String = ""
                Dim Nen1 As Integer = 0
                Dim Date1 As String = ""
                Dim SakuseiDate1 As String = ""
                Dim Gengo2 As String = ""
                Dim Nen2 As Integer = 0
                Dim Date2 As String = ""
                Dim SakuseiDate2 As String = ""
                Dim Gengo3 As String = ""
                Dim Nen3 As Integer = 0
                Dim Date3 As String = ""
                Dim SakuseiDate3 As String = ""

                '--- 工期の日付処理 ---
                mySQL = "SELECT * FROM dat_Init"
                da = New System.Data.OleDb.OleDbDataAdapter(mySQL, cnn)
                ds = New DataSet
                da.Fill(ds, "Init")
                dt = ds.Tables("Init")

                If dt.Rows.Count > 0 Then
                    '工事年度
                    If (IsDBNull(dt.Rows(0).Item("dtmKoujiNendo")) = False) AndAlso (dt.Rows(0).Item("dtmKoujiNendo").ToString <> "0:00:00") Then
                        ' If the construction year cannot be read, an error is shown but
                        ' conversion goes on; KoujiDate stays empty, so the UPDATE leaves
                        ' txtGengoKohji and intNendoKohji untouched.
                        Call Seireki2Wareki(CDate(dt.Rows(0).Item("dtmKoujiNendo")), NendoGe, GengoKouji, NenKouji)
                        KoujiDate = "txtGengoKohji = '" & GengoKouji & "', intNendoKohji = " & NenKouji & ", "
                    Else
                        MessageBox.Show("工事年度が変換できません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                    ' A creation date becomes era text plus an era-year/month/day string with two
                    ' digits per part, written only when Seireki2Wareki returns 0. Example: era
                    ' year 5, month 4, day 1 gives 05/04/01. Otherwise both target fields are set
                    ' to null. The same pattern maps dtmSakuseiNendo2 to 4 onto txtGengo1 to 3 and
                    ' txtDate1 to 3.
                    If (IsDBNull(dt.Rows(0).Item("dtmSakuseiNendo")) = False) AndAlso (dt.Rows(0).Item("dtmSakuseiNendo").ToString <> "0:00:00") AndAlso (Seireki2Wareki(CDate(dt.Rows(0).Item("dtmSakuseiNendo")), NendoGe, Gengo0, Nen0) = 0) Then
                        Date0 = Nen0.ToString.PadLeft(2, "0"c) & "/" & DirectCast(dt.Rows(0).Item("dtmSakuseiNendo"), Date).Month.ToString.PadLeft(2, "0"c) & "/" & DirectCast(dt.Rows(0).Item("dtmSakuseiNendo"), Date).Day.ToString.PadLeft(2, "0"c)
                        SakuseiDate0 = "txtGengo0 = '" & Gengo0 & "', txtDate0 = '" & Date0 & "', "
                    Else
                        SakuseiDate0 = "txtGengo0 = null, txtDate0 = null, "
                    End If
                    If (IsDBNull(dt.Rows(0).Item("dtmSakuseiNendo2")) = False) AndAlso (dt.Rows(0).Item("dtmSakuseiNendo2").ToString <> "0:00:00") AndAlso (Seireki2Wareki(CDate(dt.Rows(0).Item("dtmSakuseiNendo2")), NendoGe, Gengo1, Nen1) = 0) Then
                        Date1 = Nen1.ToString.PadLeft(2, "0"c) & "/" & DirectCast(dt.Rows(0).Item("dtmSakuseiNendo2"), Date).Month.ToString.PadLeft(2, "0"c) & "/" & DirectCast(dt.Rows(0).Item("dtmSakuseiNendo2"), Date).Day.ToString.PadLeft(2, "0"c)
                        SakuseiDate1 = "txtGengo1 = '" & Gengo1 & "', txtDate1 = '" & Date1 & "', "
                    Else
                        SakuseiDate1 = "txtGengo1 = null, txtDate1 = null, "
                    End If
                    If (IsDBNull(dt.Rows(0).Item("dtmSakuseiNendo3")) = False) AndAlso (dt.Rows(0).Item("dtmSakuseiNendo3").ToString <> "0:00:00") AndAlso (Seireki2Wareki(CDate(dt.Rows(0).Item("dtmSakuseiNendo3")), NendoGe, Gengo2, Nen2) = 0) Then
                        Date2 = Nen2.ToString.PadLeft(2, "0"c) & "/" & DirectCast(dt.Rows(0).Item("dtmSakuseiNendo3"), Date).Month.ToString.PadLeft(2, "0"c) & "/" & DirectCast(dt.Rows(0).Item("dtmSakuseiNendo3"), Date).Day.ToString.PadLeft(2, "0"c)
                        SakuseiDate2 = "txtGengo2 = '" & Gengo2 & "', txtDate2 = '" & Date2 & "', "
                    Else
                        SakuseiDate2 = "txtGengo2 = null, txtDate2 = null, "
                    End If
                    ' This last fragment carries no trailing comma, so it closes the SET list.
                    If (IsDBNull(dt.Rows(0).Item("dtmSakuseiNendo4")) = False) AndAlso (dt.Rows(0).Item("dtmSakuseiNendo4").ToString <> "0:00:00") AndAlso (Seireki2Wareki(CDate(dt.Rows(0).Item("dtmSakuseiNendo4")), NendoGe, Gengo3, Nen3) = 0) Then
                        Date3 = Nen3.ToString.PadLeft(2, "0"c) & "/" & DirectCast(dt.Rows(0).Item("dtmSakuseiNendo4"), Date).Month.ToString.PadLeft(2, "0"c) & "/" & DirectCast(dt.Rows(0).Item("dtmSakuseiNendo4"), Date).Day.ToString.PadLeft(2, "0"c)
                        SakuseiDate3 = "txtGengo3 = '" & Gengo3 & "', txtDate3 = '" & Date3 & "'"
                    Else
                        SakuseiDate3 = "txtGengo3 = null, txtDate3 = null"
                    End If
                End If

                ' No WHERE clause: every dat_Init row receives the same values.
                mySQL = "UPDATE dat_Init Set " & KoujiDate & SakuseiDate0 & SakuseiDate1 & SakuseiDate2 & SakuseiDate3
                cmd = New System.Data.OleDb.OleDbCommand(mySQL, cnn)
                cmd.ExecuteNonQuery()  'SQL実行

                '--- 工種の統合処理 ---
                mySQL = ""
                ' Merges section-area rows of the listed IDs into dat_Danmenseki_tmp. Each old ID
                ' maps to its target (248 and 249 become 249; 70, 71 and 69 become 69), and rows
                ' sharing design state, lngJyunban, target ID and soil are summed via Val and
                ' formatted to two decimals. Example: 248 with "1.5" and 249 with "2.25" in the
                ' same section and soil give one 249 row with "3.75". A previous-data sum of 0 is
                ' stored as an empty string.
                mySQL += "SELECT DM.bytSekkeijyotai, "
                mySQL += "    DM.lngJyunban, "
                mySQL += "    IIf(DM.intKosyuID = 248 Or DM.intKosyuID = 249, 249, "
                mySQL += "    IIf(DM.intKosyuID = 19 Or DM.intKosyuID = 20, 20, "
                mySQL += "    IIf(DM.intKosyuID = 322 Or DM.intKosyuID = 213, 213, "
                mySQL += "    IIf(DM.intKosyuID = 52 Or DM.intKosyuID = 51, 51, "
                mySQL += "    IIf(DM.intKosyuID = 55 Or DM.intKosyuID = 54, 54, "
                mySQL += "    IIf(DM.intKosyuID = 58 Or DM.intKosyuID = 309, 309, "
                mySQL += "    IIf(DM.intKosyuID = 61 Or DM.intKosyuID = 60, 60, "
                mySQL += "    IIf(DM.intKosyuID = 64 Or DM.intKosyuID = 63, 63, "
                mySQL += "    IIf(DM.intKosyuID = 70 Or DM.intKosyuID = 71 Or DM.intKosyuID = 69, 69, "
                mySQL += "    IIf(DM.intKosyuID = 310 Or DM.intKosyuID = 311 Or DM.intKosyuID = 72, 72, 0"
                mySQL += "    )))))))))) AS intKosyuID, "
                mySQL += "    DM.intDoshituID, "
                mySQL += "    Format(Sum(Val(DM.strDanmenseki)), '0.00') AS strDanmenseki, "
                mySQL += "    IIf(Sum(Val(DM.strMaeData)) = 0, '', Format(Sum(Val(DM.strMaeData)), '0.00')) AS strMaeData "
                mySQL += "INTO dat_Danmenseki_tmp "
                mySQL += "FROM dat_Danmenseki as DM "
                mySQL += "WHERE intKosyuID In (19, 248, 52, 55, 58, 61, 64, 70, 71, 310, 311, 322, 20, 249, 51, 54, 309, 60, 63, 69, 72, 213) "
                mySQL += "GROUP BY bytSekkeijyotai, "
                mySQL += "    lngJyunban, "
                mySQL += "    IIf(intKosyuID = 248 Or intKosyuID = 249, 249, "
                mySQL += "    IIf(intKosyuID = 19 Or intKosyuID = 20, 20, "
                mySQL += "    IIf(intKosyuID = 322 Or intKosyuID = 213, 213, "
                mySQL += "    IIf(intKosyuID = 52 Or intKosyuID = 51, 51, "
                mySQL += "    IIf(intKosyuID = 55 Or intKosyuID = 54, 54, "
                mySQL += "    IIf(intKosyuID = 58 Or intKosyuID = 309, 309, "
                mySQL += "    IIf(intKosyuID = 61 Or intKosyuID = 60, 60, "
                mySQL += "    IIf(intKosyuID = 64 Or intKosyuID = 63, 63, "
                mySQL += "    IIf(intKosyuID = 70 Or intKosyuID = 71 Or intKosyuID = 69, 69, "
                mySQL += "    IIf(intKosyuID = 310 Or intKosyuID = 311 Or intKosyuID = 72, 72, 0"
                mySQL += "    )))))))))), "
                mySQL += "    intDoshituID"

                cmd = New System.Data.OleDb.OleDbCommand(mySQL, cnn)
                cmd.ExecuteNonQuery()  'SQL実行

                'コンクリート塊（現場打ちコンクリート基礎用についてはちょっと違うのでデータ作成区分を別に行う）
                mySQL = ""
                ' A second group of mappings goes through a separate INSERT into the same
                ' temporary table, for example 312, 313 and 73 all become 73.
                mySQL += "insert into dat_Danmenseki_tmp "
                mySQL += "SELECT DM.bytSekkeijyotai, "
                mySQL += "    DM.lngJyunban, "
                mySQL += "    IIf(DM.intKosyuID = 312 Or DM.intKosyuID = 313 Or DM.intKosyuID = 73, 73, "
                mySQL += "    IIf(DM.intKosyuID = 252 Or DM.intKosyuID = 253, 253, "
                mySQL += "    IIf(DM.intKosyuID = 297 Or DM.intKosyuID = 298, 298, "
                mySQL += "    IIf(DM.intKosyuID = 67 Or DM.intKosyuID = 66, 66, "
                mySQL += "    IIf(DM.intKosyuID = 319 Or DM.intKosyuID = 320 Or DM.intKosyuID = 80, 80, "
                mySQL += "    IIf(DM.intKosyuID = 82 Or DM.intKosyuID = 83 Or DM.intKosyuID = 81, 81, "
                mySQL += "    IIf(DM.intKosyuID = 220 Or DM.intKosyuID = 221 Or DM.intKosyuID = 321, 321, "
                mySQL += "    IIf(DM.intKosyuID = 23 Or DM.intKosyuID = 24, 24, "
                mySQL += "    IIf(DM.intKosyuID = 323 Or DM.intKosyuID = 224, 224, 0"
                mySQL += "    ))))))))) AS intKosyuID, "
                mySQL += "    DM.intDoshituID, "
                mySQL += "    Format(Sum(Val(DM.strDanmenseki)), '0.00') AS strDanmenseki, "
                mySQL += "    IIf(Sum(Val(DM.strMaeData)) = 0, '', Format(Sum(Val(DM.strMaeData)), '0.00')) AS strMaeData "
                mySQL += "FROM dat_Danmenseki as DM "
                mySQL += "WHERE intKosyuID In (252, 23, 297, 67, 312, 313, 319, 320, 82, 83, 220, 221, 323, 253, 24, 298, 66, 73, 80, 81, 321, 224) "
                mySQL += "GROUP BY bytSekkeijyotai, "
                mySQL += "    lngJyunban, "
                mySQL += "    IIf(intKosyuID = 312 Or intKosyuID = 313 Or intKosyuID = 73, 73, "
                mySQL += "    IIf(intKosyuID = 252 Or intKosyuID = 253, 253, "
                mySQL += "    IIf(intKosyuID = 297 Or intKosyuID = 298, 298, "
                mySQL += "    IIf(intKosyuID = 67 Or intKosyuID = 66, 66, "
                mySQL += "    IIf(intKosyuID = 319 Or intKosyuID = 320 Or intKosyuID = 80, 80, "
                mySQL += "    IIf(intKosyuID = 82 Or intKosyuID = 83 Or intKosyuID = 81, 81, "
                mySQL += "    IIf(intKosyuID = 220 Or intKosyuID = 221 Or intKosyuID = 321, 321, "
                mySQL += "    IIf(intKosyuID = 23 Or intKosyuID = 24, 24, "
                mySQL += "    IIf(intKosyuID = 323 Or intKosyuID = 224, 224, 0"
                mySQL += "    ))))))))), "
                mySQL += "    intDoshituID"

                cmd = New System.Data.OleDb.OleDbCommand(mySQL, cnn)
                cmd.ExecuteNonQuery()  'SQL実行

                ' The originals are removed only after both temporary results exist: the DELETE
                ' covers the old IDs, their targets (already summed into the temporary table) and
                ' the dropped IDs, so reinserting the temporary rows leaves one row per merged
                ' group and none for dropped types.
                mySQL = "delete * from dat_Danmenseki WHERE intKosyuID In (19, 248, 52, 55, 58, 61, 64, 70, 71, 310, 311, 322, 252, 23, 297, 67, 312, 313, 319, 320, 82, 83, 220, 221, 323, 20, 249, 51, 54, 309, 60, 63, 69, 72, 213, 253, 24, 298, 66, 73, 80, 81, 321, 224, " & _
                        " 18,203,205,256, 74, 75, 76, 77, 89,225,227,229,230,237,239,240, 91,241,243,245,246,247,101,102,103,104,105,106,107,108,109,288,289,290,291,292,293,110,111,112,116,117,118,119,120,121,122,123,124)"
                cmd = New System.Data.OleDb.OleDbCommand(mySQL, cnn)
                cmd.ExecuteNonQuery()  'SQL実行

                mySQL = "INSERT INTO dat_Danmenseki SELECT * FROM dat_Danmenseki_tmp"
                cmd = New System.Data.OleDb.OleDbCommand(mySQL, cnn)
                cmd.ExecuteNonQuery()  'SQL実行

                ' Dropping the temporary table lets a later SELECT INTO create it again under the
                ' same name.
                mySQL = "drop table dat_Danmenseki_tmp"
                cmd = New System.Data.OleDb.OleDbCommand(mySQL, cnn)
                cmd.ExecuteNonQuery()  'SQL実行

                '工種 (最小の集計数量工種の工種ＩＤ、集計順序にする）
                mySQL = ""
                ' dat_Kosyu_tmp takes only the old IDs, not their targets, with each ID rewritten
                ' to its target; the second INSERT adds the other group. Unlike the section areas,
                ' nothing is summed here.
                mySQL += "SELECT KS.bytSekkeijyotai, "
                mySQL += "    KS.intKosyuJyun, "
                mySQL += "    IIf(KS.intKosyuID = 248, 249, "
                mySQL += "    IIf(KS.intKosyuID = 19, 20, "
                mySQL += "    IIf(KS.intKosyuID = 322, 213, "
                mySQL += "    IIf(KS.intKosyuID = 52, 51, "
                mySQL += "    IIf(KS.intKosyuID = 55, 54, "
                mySQL += "    IIf(KS.intKosyuID = 58, 309, "
                mySQL += "    IIf(KS.intKosyuID = 61, 60, "
                mySQL += "    IIf(KS.intKosyuID = 64, 63, "
                mySQL += "    IIf(KS.intKosyuID = 70 Or KS.intKosyuID = 71, 69, "
                mySQL += "    IIf(KS.intKosyuID = 310 Or KS.intKosyuID = 311, 72, 0"
                mySQL += "    )))))))))) As intKosyuID, "
                mySQL += "    KS.strSCode, "
                mySQL += "    KS.strKosyuName, "
                mySQL += "    KS.strKosyuShort1, "
                mySQL += "    KS.strKosyuShort2, "
                mySQL += "    KS.strKosyuShort3, "
                mySQL += "    KS.strTanni, "
                mySQL += "    KS.strSeido, "
                mySQL += "    KS.strS1, "
                mySQL += "    KS.strS2, "
                mySQL += "    KS.strS3, "
                mySQL += "    KS.strS4, "
                mySQL += "    KS.strS5, "
                mySQL += "    KS.strS6, "
                mySQL += "    KS.strS7, "
                mySQL += "    KS.intSeqNo, "
                mySQL += "    KS.blnHenshinFlg, "
                mySQL += "    KS.strSekisanBunrui, "
                mySQL += "    KS.strCyoshoBunrui "
                mySQL += "INTO dat_Kosyu_tmp "
                mySQL += "FROM dat_Kosyu As KS "
                mySQL += "WHERE intKosyuID In (19, 248, 52, 55, 58, 61, 64, 70, 71, 310, 311, 322) "

                cmd = New System.Data.OleDb.OleDbCommand(mySQL, cnn)
                cmd.ExecuteNonQuery()  'SQL実行

                mySQL = ""
                mySQL += "insert into dat_Kosyu_tmp "

                mySQL += "Select KS.bytSekkeijyotai, "
                mySQL += "    KS.intKosyuJyun, "
                mySQL += "    IIf(KS.intKosyuID = 312 Or KS.intKosyuID = 313, 73, "
                mySQL += "    IIf(KS.intKosyuID = 252, 253, "
                mySQL += "    IIf(KS.intKosyuID = 297, 298, "
                mySQL += "    IIf(KS.intKosyuID = 67, 66, "
                mySQL += "    IIf(KS.intKosyuID = 319 Or KS.intKosyuID = 320, 80, "
                mySQL += "    IIf(KS.intKosyuID = 82 Or KS.intKosyuID = 83, 81, "
                mySQL += "    IIf(KS.intKosyuID = 220 Or KS.intKosyuID = 221, 321, "
                mySQL += "    IIf(KS.intKosyuID = 23, 24, "
                mySQL += "    IIf(KS.intKosyuID = 323, 224, 0"
                mySQL += "    ))))))))) As intKosyuID, "
                mySQL += "    KS.strSCode, "
                mySQL += "    KS.strKosyuName, "
                mySQL += "    KS.strKosyuShort1, "
                mySQL += "    KS.strKosyuShort2, "
                mySQL += "    KS.strKosyuShort3, "
                mySQL += "    KS.strTanni, "
                mySQL += "    KS.strSeido, "
                mySQL += "    KS.strS1, "
                mySQL += "    KS.strS2, "
                mySQL += "    KS.strS3, "
                mySQL += "    KS.strS4, "
                mySQL += "    KS.strS5, "
                mySQL += "    KS.strS6, "
                mySQL += "    KS.strS7, "
                mySQL += "    KS.intSeqNo, "
                mySQL += "    KS.blnHenshinFlg, "
                mySQL += "    KS.strSekisanBunrui, "
                mySQL += "    KS.strCyoshoBunrui "
                mySQL += "FROM dat_Kosyu As KS "
                mySQL += "WHERE intKosyuID In (252, 23, 297, 67, 312, 313, 319, 320, 82, 83, 220, 221, 323) "

                cmd = New System.Data.OleDb.OleDbCommand(mySQL, cnn)
                cmd.ExecuteNonQuery()  'SQL実行

                ' dat_Kosyu_tmp2 keeps, per design state and target ID, the rows whose
                ' intKosyuJyun equals the largest in that group. Example: old IDs 70 (order 5) and
                ' 71 (order 8) in state 0 both map to 69, and only the row with order 8 survives.
                mySQL = ""
                mySQL += "SELECT"
                mySQL += "    KS.* "
                mySQL += "INTO dat_Kosyu_tmp2 "
                mySQL += "FROM"
                mySQL += "  dat_Kosyu_tmp AS KS "
                mySQL += "  RIGHT JOIN ( "
                mySQL += "    SELECT"
                mySQL += "      KST.bytSekkeijyotai"
                mySQL += "      , Max(KST.intKosyuJyun) AS intKosyuJyun"
                mySQL += "      , KST.intKosyuID "
                mySQL += "    FROM"
                mySQL += "      dat_Kosyu_tmp as KST "
                mySQL += "    GROUP BY"
                mySQL += "      bytSekkeijyotai"
                mySQL += "      , intKosyuID"
                mySQL += "  ) AS KSQ "
                mySQL += "    ON KS.intKosyuID = KSQ.intKosyuID "
                mySQL += "    AND KS.intKosyuJyun = KSQ.intKosyuJyun "
                mySQL += "    AND KS.bytSekkeijyotai = KSQ.bytSekkeijyotai"

                cmd = New System.Data.OleDb.OleDbCommand(mySQL, cnn)
                cmd.ExecuteNonQuery()  'SQL実行

                ' Target IDs are not in this list, so a target row already in dat_Kosyu survives
                ' the delete.
                mySQL = "delete * from dat_Kosyu WHERE intKosyuID In (19, 248, 52, 55, 58, 61, 64, 70, 71, 310, 311, 322, 252, 23, 297, 67, 312, 313, 319, 320, 82, 83, 220, 221, 323, " & _
                        " 18,203,205,256, 74, 75, 76, 77, 89,225,227,229,230,237,239,240, 91,241,243,245,246,247,101,102,103,104,105,106,107,108,109,288,289,290,291,292,293,110,111,112,116,117,118,119,120,121,122,123,124)"
                cmd = New System.Data.OleDb.OleDbCommand(mySQL, cnn)
                cmd.ExecuteNonQuery()  'SQL実行

                ' A tmp2 row is inserted only when dat_Kosyu has no row with the same design state
                ' and ID, so an existing target row takes precedence over the merged old one.
                mySQL = ""
                mySQL += "INSERT "
                mySQL += "INTO dat_Kosyu "
                mySQL += "SELECT"
                mySQL += "  * "
                mySQL += "FROM"
                mySQL += "  dat_Kosyu_tmp2 AS KST2 "
                mySQL += "WHERE"
                mySQL += "  not exists ( "
                mySQL += "    select"
                mySQL += "      1 "
                mySQL += "    from"
                mySQL += "      dat_Kosyu KS "
                mySQL += "    where"
                mySQL += "      KS.bytSekkeijyotai = KST2.bytSekkeijyotai "
                mySQL += "      and KS.intKosyuID = KST2.intKosyuID"
                mySQL += "  ) "
                cmd = New System.Data.OleDb.OleDbCommand(mySQL, cnn)
                cmd.ExecuteNonQuery()  'SQL実行

                mySQL = "drop table dat_Kosyu_tmp"
                cmd = New System.Data.OleDb.OleDbCommand(mySQL, cnn)
                cmd.ExecuteNonQuery()  'SQL実行

                mySQL = "drop table dat_Kosyu_tmp2"
                cmd = New System.Data.OleDb.OleDbCommand(mySQL, cnn)
                cmd.ExecuteNonQuery()  'SQL実行

                '集計順序を再設定
                mySQL = "UPDATE dat_Kosyu SET dat_Kosyu.intKosyuJyun = DCount(""*"",""dat_Kosyu"",""intKosyuJyun<="" & [intKosyuJyun] & "" And bytSekkeijyotai = "" & [bytSekkeijyotai])"
                cmd = New System.Data.OleDb.OleDbCommand(mySQL, cnn)
                cmd.ExecuteNonQuery()  'SQL実行

                '--- マスターからの情報を更新
                mySQL = ""
                ' Refreshes code, names, unit and other descriptive fields of each work type from
                ' mst_Kosyu in the database at GPath\DBSysVer, joined on ID; rows without a master
                ' match keep their values.
                mySQL += "UPDATE dat_Kosyu as DKS"
                mySQL += "  INNER JOIN [" & GPath & "\" & DBSysVer & "].mst_Kosyu as MKS "
                mySQL += "    ON DKS.intKosyuID = MKS.intKosyuID "
                mySQL += "SET"
                mySQL += "  DKS.strSCode = MKS.strSCode"
                mySQL += "  , DKS.strKosyuName = MKS.strKosyuName"
                mySQL += "  , DKS.strKosyuShort1 = MKS.strKosyuShort1"
                mySQL += "  , DKS.strKosyuShort2 = MKS.strKosyuShort2"
                mySQL += "  , DKS.strKosyuShort3 = MKS.strKosyuShort3"
                mySQL += "  , DKS.strTanni = MKS.strTanni"
                mySQL += "  , DKS.strSeido = MKS.strSeido"
                mySQL += "  , DKS.intSeqNo = MKS.intSeqNo"
                mySQL += "  , DKS.blnHenshinFlg = MKS.blnHenshinFlg"
                mySQL += "  , DKS.strSekisanBunrui = MKS.strSekisanBunrui"
                mySQL += "  , DKS.strCyoshoBunrui = MKS.strCyoshoBunrui"

                cmd = New System.Data.OleDb.OleDbCommand(mySQL, cnn)
                cmd.ExecuteNonQuery()  'SQL実行

                '--- メニューの処理状態を初期化
                If (dataMode = 0) Then
                    mySQL = "UPDATE dat_MenuState SET intProcess = 2 WHERE intEnable = 1 and intMenuID >= " & CStr(4)
                Else
                    mySQL = "UPDATE dat_MenuState SET intProcess = 2 WHERE intEnable = 1 and intMenuID >= " & CStr(23)
                End If
                cmd = New System.Data.OleDb.OleDbCommand(mySQL, cnn)
                cmd.ExecuteNonQuery()  'SQL実行
            End Using

            ' Runs after the connection is closed. Options 2 and 6 are read and written through
            ' PutDataVersion into data version slots 1 and 2, the same slot numbers GetDataVersion
            ' reads elsewhere in this form.
            Dim OldVer As String = ""
            Dim NowVer As String = ""
            Call findOptionValue(2, OldVer)   'リソースバージョン
            Call findOptionValue(6, NowVer)   'リソースバージョン
            Call PutDataVersion(1, OldVer)
            Call PutDataVersion(2, NowVer)

            Return 0
        Finally
            ' Finally runs on every exit, including the early Return -2 and exceptions, so the
            ' objects reused across the steps are disposed and the cursor reset; only the last
            ' object held by each variable is disposed here.
            If Not cb Is Nothing Then cb.Dispose()
            If Not cmd Is Nothing Then cmd.Dispose()
            If Not dr Is Nothing Then dr.Dispose()
            If Not dt Is Nothing Then dt.Dispose()
            If Not ds Is Nothing Then ds.Dispose()
            If Not da Is Nothing Then da.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Function

    '*****************************************************************************
    '機能      : 旧データの変換処理
    '返り値    : なし
    '機能説明  : 旧データの変換
    '備考      : 
    '*****************************************************************************
    Private Function DataConv0110to0410() As Short
        ' Converts Tmp.ewj from an older layout in two parts: merging soil 6 into soil 5, then
        ' merging and dropping work types, each behind its own confirmation. Returns 0 on
        ' completion, 1 when the soil merge is declined (nothing changed yet) and 2 when the work
        ' type migration is declined. tableAry lists the six tables whose soil column is renamed
        ' or filtered; indexes 1, 2 and 5 use a byt prefix and the rest an int prefix.
        Dim data1 As Integer = 0
        Dim ordercheck As Integer = 0
        Dim str1 As String = ""
        Dim Doushituid As String = ""
        Dim strS1 As Integer = 0
        Dim strS2 As Integer = 0
        Dim intorder As Integer = 0
        Dim bytorderss As Short = 0
        Dim word As String = ""
        Dim afterKoushu As String = ""
        Dim tableAry() As String = {"dat_Danmenseki", "dat_DosekiCyosyo", "dat_Risseki", "dat_KiridoDokouTotal", "dat_Henshin", "dat_Doshitu"}
        Dim da As System.Data.OleDb.OleDbDataAdapter = Nothing
        Dim ds As DataSet = Nothing
        Dim dt As DataTable = Nothing
        Dim dtk As DataTable = Nothing
        Dim dr As System.Data.OleDb.OleDbDataReader = Nothing
        Dim cmd As System.Data.OleDb.OleDbCommand = Nothing
        Dim cb As System.Data.OleDb.OleDbCommandBuilder = Nothing

        Dim StCn As String
        StCn = makeConnDBStr("Tmp.ewj", GPath)

        Try
            Using cnn As New System.Data.OleDb.OleDbConnection(StCn)
                cnn.Open()
                '土質種類判定
                str1 = "Select dat_Doshitu.bytDoshituID From dat_Doshitu WHERE (dat_Doshitu.bytDoshituID In (5,6)) group by dat_Doshitu.bytDoshituID"
                da = New System.Data.OleDb.OleDbDataAdapter(str1, cnn)
                ds = New DataSet
                da.Fill(ds, "doshitsu")
                dt = ds.Tables("doshitsu")

                ' data1 counts how many of soil IDs 5 and 6 occur in the file: 0, 1 or 2.
                data1 = dt.Rows.Count

                str1 = "Select dat_Doshitu.bytDoshituID From dat_Doshitu WHERE (dat_Doshitu.bytDoshituID=6) group by dat_Doshitu.bytDoshituID"
                cmd = New System.Data.OleDb.OleDbCommand(str1, cnn)
                dr = cmd.ExecuteReader
                If dr.HasRows Then
                    dr.Read()
                    ' Doushituid becomes "6" only when soil 6 is present; with data1 = 1 this
                    ' tells whether the single soil found is 6 or 5.
                    Doushituid = CType(dr.Item(0), String)
                End If

                Select Case data1
                    Case 1
                        ' Only soil 6 present: it is renamed to 5 in all six tables, so no data is
                        ' lost and nothing is asked. Example: ordercheck 1 builds UPDATE
                        ' dat_DosekiCyosyo Set bytDoshituID = 5 WHERE bytDoshituID=6.
                        If Doushituid = "6" Then
                            ordercheck = 0
                            Do
                                str1 = "UPDATE " & tableAry(ordercheck) & " Set " & IIf(ordercheck = 1 Or ordercheck = 2 Or ordercheck = 5, "byt", "int") & "DoshituID = 5 WHERE " & IIf(ordercheck = 1 Or ordercheck = 2 Or ordercheck = 5, "byt", "int") & "DoshituID=6"
                                cmd = New System.Data.OleDb.OleDbCommand(str1, cnn)
                                cmd.ExecuteNonQuery()
                                ordercheck = ordercheck + 1
                            Loop While ordercheck <> 6
                        End If
                    Case 2

                        ' Both soils present: the user must accept losing the soil 6 data; the
                        ' default answer is Yes.
                        If System.Windows.Forms.DialogResult.Yes <> MessageBox.Show("土質 S5:岩玉50未 と S6:岩玉50上 は統合されることになりました。" & vbNewLine & _
                                                                   "S6関連ﾃﾞｰﾀは削除されますので、S5:岩玉混り として再入力してください。" & vbNewLine & _
                                                                   "続行してもよろしいですか？", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) Then
                            Return 1
                        End If

                        '岩玉50未のみにする
                        For bytorderss = 0 To 3
                            ' For each design state 0 to 3 the soils are read in bytDkbn,
                            ' bytDoshituJyun order, and the row index of soil 6 in that order
                            ' picks which strS column of dat_Kosyu is overwritten by shifting the
                            ' later ones left, after which strS7 is set to 0. Example: soil 6 at
                            ' index 2 gives strS3 = strS4, strS4 = strS5, strS5 = strS6, strS6 =
                            ' strS7, then strS7 = 0.
                            str1 = "SELECT dat_Doshitu.* From dat_Doshitu WHERE (bytSekkeijyotai=" & bytorderss.ToString & ") order By bytDkbn,bytDoshituJyun"
                            da = New System.Data.OleDb.OleDbDataAdapter(str1, cnn)
                            ds = New DataSet
                            da.Fill(ds, "doshitsu")
                            dt = ds.Tables("doshitsu")
                            intorder = 0
                            For strS1 = 0 To dt.Rows.Count - 1
                                If dt.Rows(strS1)("bytDoshituID") = 6 Then
                                    If strS1 < 6 Then
                                        For strS2 = strS1 + 1 To 6
                                            str1 = "UPDATE dat_Kosyu SET dat_Kosyu.strS" & strS2.ToString & " = [strS" & (strS2 + 1).ToString & "] WHERE (dat_Kosyu.bytSekkeijyotai=" & bytorderss.ToString & ");"
                                            cmd = New System.Data.OleDb.OleDbCommand(str1, cnn)
                                            cmd.ExecuteNonQuery()
                                        Next strS2
                                    End If
                                    str1 = "UPDATE dat_Kosyu SET dat_Kosyu.strS7=0 WHERE (dat_Kosyu.bytSekkeijyotai=" & bytorderss.ToString & ");"
                                    cmd = New System.Data.OleDb.OleDbCommand(str1, cnn)
                                    cmd.ExecuteNonQuery()
                                ElseIf dt.Rows(strS1)("bytDkbn") = 1 Then
                                    intorder += 1
                                    dt.Rows(strS1)("bytDoshituJyun") = intorder
                                    cb = New System.Data.OleDb.OleDbCommandBuilder(da)
                                    da.Update(dt)
                                End If
                            Next strS1
                        Next bytorderss

                        ' After the shift, every soil 6 row is deleted from the six tables, and
                        ' menu processing states from ID 2 (road) or 22 (river) are set to 0.
                        For ordercheck = 0 To 5
                            str1 = "delete from " & tableAry(ordercheck) & " WHERE (" & tableAry(ordercheck) & IIf(ordercheck = 1 Or ordercheck = 2 Or ordercheck = 5, ".byt", ".int") & "DoshituID=6 )"
                            cmd = New System.Data.OleDb.OleDbCommand(str1, cnn)
                            cmd.ExecuteNonQuery()
                        Next ordercheck

                        If dataMode = 0 Then
                            str1 = "UPDATE dat_MenuState SET intProcess=0  WHERE (dat_MenuState.intMenuID>=" & CStr(2) & ");"
                        Else
                            str1 = "UPDATE dat_MenuState SET intProcess=0  WHERE (dat_MenuState.intMenuID>=" & CStr(22) & ");"
                        End If
                        cmd = New System.Data.OleDb.OleDbCommand(str1, cnn)
                        cmd.ExecuteNonQuery()
                End Select
                ' Whenever soil 5 or 6 was present, soil 5's names are refreshed from mst_Doshitu
                ' in the external database.
                If data1 > 0 Then
                    str1 = "UPDATE dat_Doshitu INNER JOIN [" & GPath & "\" & DBSysVer & "].mst_Doshitu ON dat_Doshitu.bytDoshituID = mst_Doshitu.bytDoshituID SET dat_Doshitu.strDoshituName = [mst_Doshitu].[strDoshituName], dat_Doshitu.strDoshituNameS = [mst_Doshitu].[strDoshituNameS] WHERE (dat_Doshitu.bytDoshituID=5);"
                    cmd = New System.Data.OleDb.OleDbCommand(str1, cnn)
                    cmd.ExecuteNonQuery()
                End If
                '工種チェック
                str1 = "SELECT intKosyuID,strKosyuName From dat_kosyu WHERE (intKosyuID In (33,41,43,44,45,46,282,49,50,212,222,93,96,113,114,115,217,136)) group by intKosyuID,strKosyuName"
                da = New System.Data.OleDb.OleDbDataAdapter(str1, cnn)
                ds = New DataSet
                da.Fill(ds, "koshu")
                dt = ds.Tables("koshu")
                word = ""
                For strS1 = 0 To dt.Rows.Count - 1
                    word = word & Strings.Right(Space(3) & dt.Rows(strS1).Item(0).ToString, 3) & " : " & dt.Rows(strS1).Item(1).ToString & vbNewLine
                Next strS1

                ' afterKoushu lists old IDs found in the file with fixed text naming the work type
                ' each becomes, e.g. 207 shown as becoming 51.
                str1 = "SELECT intKosyuID,IIf([intKosyuID]=11,'  9 : 大型ブレーカ掘削（Ⅰ）',IIf([intKosyuID]=84,'213 : 瀝青安定処理工(車道工：3.0＜b)',IIf([intKosyuID]=207,' 51 : 車道舗装工(3.0＜b)',IIf([intKosyuID]=208,' 54 : 路肩舗装工(3.0＜b)',IIf([intKosyuID]=209,' 60 : 取付道舗装工(3.0＜b)',IIf([intKosyuID]=210,' 63 : 駐車帯舗装工(3.0＜b)',IIf([intKosyuID]=211,' 66 : 耐水舗装工(3.0＜b)',IIf([intKosyuID]=223,'224 : 瀝青安定処理工(路肩工：3.0＜b)',0)))))))) From dat_kosyu WHERE (intKosyuID In (207,208,209,210,211,84,223,11)) group by intKosyuID"
                da = New System.Data.OleDb.OleDbDataAdapter(str1, cnn)
                ds = New DataSet
                da.Fill(ds, "koshu2")

                dt = ds.Tables("koshu2")
                afterKoushu = ""
                For strS1 = 0 To dt.Rows.Count - 1
                    afterKoushu = afterKoushu & Strings.Right(Space(3) & dt.Rows(strS1).Item(0).ToString, 3) & " → " & dt.Rows(strS1).Item(1).ToString & vbNewLine
                Next strS1

                ' The question is asked only if either list has entries; without entries neither
                ' the migration nor the menu reset below runs.
                If word & afterKoushu <> "" Then
                    If MessageBox.Show("            Ver.0410へのデータ変換情報" & vbNewLine & vbNewLine & IIf(afterKoushu <> "", "【移行工種】" & vbNewLine & afterKoushu & vbNewLine, "") & IIf(word <> "", "【削除工種】" & vbNewLine & word & vbNewLine, "") & "（お願い）数量計算総括書にて再確認をお願いします。" & vbNewLine & vbNewLine & "読込みを続行してもよろしいですか？", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                        '機械掘削のコード
                        str1 = "INSERT INTO dat_Danmenseki ( bytSekkeijyotai, lngJyunban, intKosyuID, intDoshituID, strDanmenseki, strMaeData ) SELECT dat_Danmenseki.bytSekkeijyotai, dat_Danmenseki.lngJyunban, dat_Danmenseki.intKosyuID, 0 AS doshitu, Format(Sum(Val([strDanmenseki])),'0.0') AS danmen, IIf(Sum(Val([strMaeData]))=0,'',Format(Sum(Val([strMaeData])),'0.0')) AS maed  From dat_Danmenseki Where (((dat_Danmenseki.intDoshituID) > 0) And ((dat_Danmenseki.intKosyuID) = 36)) GROUP BY dat_Danmenseki.bytSekkeijyotai, dat_Danmenseki.lngJyunban, dat_Danmenseki.intKosyuID"
                        cmd = New System.Data.OleDb.OleDbCommand(str1, cnn)
                        cmd.ExecuteNonQuery()
                        ' Same summing merge as in DataConv1804to1904, but with this version's map
                        ' (11 and 9 become 9, 84 and 213 become 213, and so on) and one decimal.
                        str1 = "SELECT dat_Danmenseki.bytSekkeijyotai, dat_Danmenseki.lngJyunban,  IIf([dat_Danmenseki].[intKosyuID]=11 Or [dat_Danmenseki].[intKosyuID]=9,9,IIf([dat_Danmenseki].[intKosyuID]=84 Or [dat_Danmenseki].[intKosyuID]=213,213,IIf([dat_Danmenseki].[intKosyuID]=207 Or [dat_Danmenseki].[intKosyuID]=51,51,IIf([dat_Danmenseki].[intKosyuID]=208 Or [dat_Danmenseki].[intKosyuID]=54,54,IIf([dat_Danmenseki].[intKosyuID]=209 Or [dat_Danmenseki].[intKosyuID]=60,60,IIf([dat_Danmenseki].[intKosyuID]=210 Or [dat_Danmenseki].[intKosyuID]=63,63,IIf([dat_Danmenseki].[intKosyuID]=211 Or [dat_Danmenseki].[intKosyuID]=66,66,IIf([dat_Danmenseki].[intKosyuID]=223 Or [dat_Danmenseki].[intKosyuID]=224,224,0)))))))) AS intKosyuID, dat_Danmenseki.intDoshituID, Format(Sum(Val([dat_Danmenseki].[strDanmenseki])),'0.0') AS strDanmenseki, IIf(Sum(Val([dat_Danmenseki].[strMaeData]))=0,'',Format(Sum(Val([dat_Danmenseki].[strMaeData])),'0.0')) AS strMaeData INTO dat_Danmenseki_tmp From dat_Danmenseki WHERE (((dat_Danmenseki.intKosyuID) In (11,51,54,60,63,66,213,224,207,208,209,210,211,84,223,9))) GROUP BY dat_Danmenseki.bytSekkeijyotai, dat_Danmenseki.lngJyunban, IIf([intKosyuID]=11 Or [intKosyuID]=9,9,IIf([intKosyuID]=84 Or [intKosyuID]=213,213,IIf([intKosyuID]=207 Or [intKosyuID]=51,51,IIf([intKosyuID]=208 Or [intKosyuID]=54,54,IIf([intKosyuID]=209 Or [intKosyuID]=60,60,IIf([intKosyuID]=210 Or [intKosyuID]=63,63,IIf([intKosyuID]=211 Or [intKosyuID]=66,66,IIf([intKosyuID]=223 Or [intKosyuID]=224,224,0)))))))), dat_Danmenseki.intDoshituID"
                        cmd = New System.Data.OleDb.OleDbCommand(str1, cnn)
                        cmd.ExecuteNonQuery()
                        ' Deletes the old IDs, their targets and the dropped IDs before the merged
                        ' rows are reinserted.
                        str1 = "delete * from dat_Danmenseki  WHERE (dat_Danmenseki.intKosyuID In (11,51,54,60,63,66,213,224,207,208,209,210,211,84,223,9,33,41,43,44,45,46,282,49,50,212,222,93,96,113,114,115,217,136))"
                        cmd = New System.Data.OleDb.OleDbCommand(str1, cnn)
                        cmd.ExecuteNonQuery()
                        str1 = "INSERT INTO dat_Danmenseki SELECT dat_Danmenseki_tmp.* FROM dat_Danmenseki_tmp"
                        cmd = New System.Data.OleDb.OleDbCommand(str1, cnn)
                        cmd.ExecuteNonQuery()
                        str1 = "drop table dat_Danmenseki_tmp"
                        cmd = New System.Data.OleDb.OleDbCommand(str1, cnn)
                        cmd.ExecuteNonQuery()

                        ' Captured before the delete below: for each design state and target ID,
                        ' the smallest existing order, which becomes the order of the row
                        ' recreated from the master.
                        str1 = "SELECT dat_Kosyu.bytSekkeijyotai,min(intKosyuJyun) as jyun, IIf([intKosyuID]=11 Or [intKosyuID]=9,9,IIf([intKosyuID]=84 Or [intKosyuID]=213,213,IIf([intKosyuID]=207 Or [intKosyuID]=51,51,IIf([intKosyuID]=208 Or [intKosyuID]=54,54,IIf([intKosyuID]=209 Or [intKosyuID]=60,60,IIf([intKosyuID]=210 Or [intKosyuID]=63,63,IIf([intKosyuID]=211 Or [intKosyuID]=66,66,IIf([intKosyuID]=223 Or [intKosyuID]=224,224,0)))))))) AS kousyu From dat_Kosyu WHERE (((dat_Kosyu.intKosyuID) In (11,51,54,60,63,66,213,224,207,208,209,210,211,84,223,9))) GROUP BY dat_Kosyu.bytSekkeijyotai,IIf([intKosyuID]=11 Or [intKosyuID]=9,9,IIf([intKosyuID]=84 Or [intKosyuID]=213,213,IIf([intKosyuID]=207 Or [intKosyuID]=51,51,IIf([intKosyuID]=208 Or [intKosyuID]=54,54,IIf([intKosyuID]=209 Or [intKosyuID]=60,60,IIf([intKosyuID]=210 Or [intKosyuID]=63,63,IIf([intKosyuID]=211 Or [intKosyuID]=66,66,IIf([intKosyuID]=223 Or [intKosyuID]=224,224,0))))))))"
                        da = New System.Data.OleDb.OleDbDataAdapter(str1, cnn)
                        ds = New DataSet
                        da.Fill(ds, "koshu3")

                        dtk = ds.Tables("koshu3")

                        str1 = "delete * from dat_Kosyu  WHERE (intKosyuID In (11,51,54,60,63,66,213,224,207,208,209,210,211,84,223,9,33,41,43,44,45,46,282,49,50,212,222,93,96,113,114,115,217,136))"
                        cmd = New System.Data.OleDb.OleDbCommand(str1, cnn)
                        cmd.ExecuteNonQuery()

                        str1 = "SELECT dat_Doshitu.bytDoshituID From dat_Doshitu group by bytDoshituID order By bytDoshituID"
                        da = New System.Data.OleDb.OleDbDataAdapter(str1, cnn)
                        ds = New DataSet
                        da.Fill(ds, "doshitsu")
                        dt = ds.Tables("doshitsu")

                        Doushituid = ""

                        ' Builds the strS part of the INSERT from the distinct soil IDs in
                        ' ascending order: position k (1 to 7) uses mst_Kosyu.strS of the soil at
                        ' row k-1 while k is below the row count, and the constant 2 otherwise.
                        ' Example: soils 1, 2 and 5 give
                        ' ",mst_Kosyu.strS1,mst_Kosyu.strS2,2,2,2,2,2".
                        For strS1 = 1 To 7
                            If dt.Rows.Count = 0 Or strS1 >= dt.Rows.Count Then
                                Doushituid = Doushituid & ",2"
                            Else
                                Doushituid = Doushituid & ",mst_Kosyu.strS" & dt.Rows(strS1 - 1).Item(0).ToString
                            End If
                        Next strS1

                        For strS1 = 0 To dtk.Rows.Count - 1
                            ' Each captured group gets one dat_Kosyu row copied from the master
                            ' row of its target ID, with the design state and order taken from the
                            ' capture.
                            str1 = "INSERT INTO dat_Kosyu ( bytSekkeijyotai, intKosyuJyun, intKosyuID, strSCode, strKosyuName, strKosyuShort1, strKosyuShort2, strKosyuShort3, strTanni, strSeido, strS1, strS2, strS3, strS4, strS5, strS6, strS7, intSeqNo, blnHenshinFlg, strCyoshoBunrui ) SELECT " & dtk.Rows(strS1).Item(0).ToString & " AS sekei, " & dtk.Rows(strS1).Item(1).ToString & " AS jun, mst_Kosyu.intKosyuID, mst_Kosyu.strSCode, mst_Kosyu.strKosyuName, mst_Kosyu.strKosyuShort1, mst_Kosyu.strKosyuShort2, mst_Kosyu.strKosyuShort3, mst_Kosyu.strTanni, mst_Kosyu.strSeido " & Doushituid & ", mst_Kosyu.intSeqNo, mst_Kosyu.blnHenshinFlg, mst_Kosyu.strCyoshoBunrui From [" & GPath & "\" & DBSysVer & "].mst_Kosyu WHERE (((mst_Kosyu.intKosyuID)=" & dtk.Rows(strS1).Item(2).ToString & "));"
                            cmd = New System.Data.OleDb.OleDbCommand(str1, cnn)
                            cmd.ExecuteNonQuery()
                        Next strS1

                        ' Orders are renumbered 1, 2, 3 within each design state in the existing
                        ' order; a new state is detected by comparing with the previous row, and
                        ' bytorderss starting at 0 lets state 0 rows continue from the reset
                        ' above.
                        str1 = "select intKosyuJyun,bytSekkeijyotai from dat_Kosyu Order by bytSekkeijyotai, intKosyuJyun"
                        da = New System.Data.OleDb.OleDbDataAdapter(str1, cnn)
                        ds = New DataSet
                        da.Fill(ds, "koshu")
                        dt = ds.Tables("koshu")

                        intorder = 0
                        bytorderss = 0
                        For strS1 = 0 To dt.Rows.Count - 1
                            If bytorderss <> dt.Rows(strS1).Item(1) Then
                                bytorderss = dt.Rows(strS1).Item(1)
                                intorder = 0
                            End If
                            intorder += 1
                            dt.Rows(strS1).Item(0) = intorder
                            cb = New System.Data.OleDb.OleDbCommandBuilder(da)
                            da.Update(dt)
                        Next strS1
                    Else
                        ' Declining keeps the data as loaded and returns 2, yet the menu reset
                        ' below still runs.
                        DataConv0110to0410 = 2
                    End If

                    If dataMode = 0 Then
                        str1 = "UPDATE dat_MenuState SET intProcess=0  WHERE (dat_MenuState.intMenuID>=" & CStr(4) & ");"
                    Else
                        str1 = "UPDATE dat_MenuState SET intProcess=0  WHERE (dat_MenuState.intMenuID>=" & CStr(23) & ");"
                    End If
                    cmd = New System.Data.OleDb.OleDbCommand(str1, cnn)
                    cmd.ExecuteNonQuery()
                End If
                ' Reached in every case that does not return early, refreshing code, names and
                ' unit of all work types from the master.
                str1 = "UPDATE dat_Kosyu INNER JOIN [" & GPath & "\" & DBSysVer & "].mst_Kosyu ON dat_Kosyu.intKosyuID = mst_Kosyu.intKosyuID SET dat_Kosyu.strSCode = [mst_Kosyu].[strSCode], dat_Kosyu.strKosyuName = [mst_Kosyu].[strKosyuName], dat_Kosyu.strKosyuShort1 = [mst_Kosyu].[strKosyuShort1], dat_Kosyu.strKosyuShort2 = [mst_Kosyu].[strKosyuShort2], dat_Kosyu.strKosyuShort3 = [mst_Kosyu].[strKosyuShort3], dat_Kosyu.strTanni = [mst_Kosyu].[strTanni]"
                cmd = New System.Data.OleDb.OleDbCommand(str1, cnn)
                cmd.ExecuteNonQuery()
            End Using

        Finally
            If Not cb Is Nothing Then cb.Dispose()
            If Not cmd Is Nothing Then cmd.Dispose()
            If Not dr Is Nothing Then dr.Dispose()
            If Not dt Is Nothing Then dt.Dispose()
            If Not dtk Is Nothing Then dt.Dispose()
            If Not ds Is Nothing Then ds.Dispose()
            If Not da Is Nothing Then da.Dispose()
        End Try

    End Function

    '------------------------------------------------------------------------------
    ' 機能      : 既存ファイルの変換
    ' 返り値    : なし
    ' 機能説明  : 一旦作り変換の場合
    ' 備考      : 
    '------------------------------------------------------------------------------
    Private Sub OpenFile_DataCopy(ByRef Syubetu1 As Short, ByRef Syubetu2 As Short)
        '一旦作り変換の場合
        Dim Counter As Integer = 0 'テーブル内でのフィールドを示すカウンタ                           
        ' Copies every row of design state Syubetu1 into state Syubetu2 inside Tmp.ewj. A table
        ' takes part when its first column is bytSekkeijyotai or intSekkeisyoMode; its
        ' source-state rows are reinserted with that first column set to the target state and the
        ' other columns copied. The source document's era and date in dat_Init are copied too, and
        ' in road mode the target's dat_MoridoRyo previous-value fields are set from its current
        ' ones.
        Dim DmyTable As String = ""
        Dim mySQL As String = ""
        Dim rs2 As String = ""
        Dim StCn As String

        StCn = makeConnDBStr("Tmp.ewj", GPath)

        Using cnn As New System.Data.OleDb.OleDbConnection(StCn)
            cnn.Open()

            '-------------------------------------------------------------
            '全てのテーブルにデータをコピーする
            '-------------------------------------------------------------
            Using dt As System.Data.DataTable = cnn.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
                Dim N As Integer = 0
                For N = 0 To dt.Rows.Count - 1
                    DmyTable = dt.Rows(N)("TABLE_NAME").ToString()
                    rs2 = "Select * From " & DmyTable
                    Using da As New System.Data.OleDb.OleDbDataAdapter(rs2, cnn)
                        Using dmy As New DataTable(DmyTable)
                            ' FillSchema reads just the column layout, no rows, and the first
                            ' column's name decides whether and how the table is copied.
                            da.FillSchema(dmy, SchemaType.Source)

                            If dmy.Columns(0).ColumnName = "bytSekkeijyotai" Then
                                'データのコピー
                                mySQL = "INSERT INTO " & DmyTable & " ( " & dmy.Columns(0).ColumnName
                                ' For these three tables the last target column is filled from a
                                ' different source column: after the loops Counter equals
                                ' Columns.Count - 1, so the last target gets the column before it,
                                ' or for dat_Henshin the one two before it. Example: with columns
                                ' 0 to 5, target column 5 is filled from column 4, or from column
                                ' 3 for dat_Henshin.
                                If DmyTable = "dat_Danmenseki" Or DmyTable = "dat_Henshin" Or DmyTable = "dat_MoridoRyo" Then
                                    For Counter = 1 To dmy.Columns.Count - 2
                                        mySQL = mySQL & ", " & dmy.Columns(Counter).ColumnName
                                    Next
                                    mySQL = mySQL & ", " & dmy.Columns(Counter).ColumnName
                                    mySQL = mySQL & " ) SELECT " & Syubetu2.ToString

                                    For Counter = 1 To dmy.Columns.Count - 2
                                        mySQL = mySQL & ", " & DmyTable & "." & dmy.Columns(Counter).ColumnName
                                    Next
                                    If DmyTable = "dat_Henshin" Then
                                        mySQL = mySQL & ", " & DmyTable & "." & dmy.Columns(Counter - 2).ColumnName
                                    Else
                                        mySQL = mySQL & ", " & DmyTable & "." & dmy.Columns(Counter - 1).ColumnName
                                    End If
                                Else
                                    For Counter = 1 To dmy.Columns.Count - 1
                                        mySQL = mySQL & ", " & dmy.Columns(Counter).ColumnName
                                    Next
                                    mySQL = mySQL & " ) SELECT " & Syubetu2.ToString
                                    For Counter = 1 To dmy.Columns.Count - 1
                                        mySQL = mySQL & ", " & DmyTable & "." & dmy.Columns(Counter).ColumnName
                                    Next
                                End If
                                ' Example: Syubetu1 0 and Syubetu2 2 give INSERT INTO t (
                                ' bytSekkeijyotai, a, b ) SELECT 2, t.a, t.b From t WHERE
                                ' (([bytSekkeijyotai]=0));
                                mySQL = mySQL & " From " & DmyTable & " WHERE (([bytSekkeijyotai]=" & Syubetu1.ToString & "));"

                                Using cmd As Object = New System.Data.OleDb.OleDbCommand(mySQL, cnn)
                                    cmd.ExecuteNonQuery() '検測種類コピー
                                End Using
                            End If

                            ' Tables keyed by intSekkeisyoMode are copied the same way, without
                            ' the special last-column handling.
                            If dmy.Columns(0).ColumnName = "intSekkeisyoMode" Then
                                mySQL = "INSERT INTO " & DmyTable & " ( " & dmy.Columns(0).ColumnName
                                For Counter = 1 To dmy.Columns.Count - 1
                                    mySQL = mySQL & ", " & dmy.Columns(Counter).ColumnName
                                Next
                                mySQL = mySQL & " ) SELECT " & Syubetu2.ToString
                                For Counter = 1 To dmy.Columns.Count - 1
                                    mySQL = mySQL & ", " & DmyTable & "." & dmy.Columns(Counter).ColumnName
                                Next
                                mySQL = mySQL & " From " & DmyTable & " WHERE (([intSekkeisyoMode]=" & Syubetu1.ToString & "));"
                                Using cmd As Object = New System.Data.OleDb.OleDbCommand(mySQL, cnn)
                                    cmd.ExecuteNonQuery() '検測種類コピー
                                End Using
                            End If

                        End Using 'dmy table
                    End Using 'da table
                Next N 'テーブルへのloop
            End Using 'dt table
            cnn.Close()

            '-------------------------------------------------------------
            '元号・日付のコピー
            '-------------------------------------------------------------
            mySQL = "SELECT dat_Init.* From dat_Init;"
            Using command As New System.Data.OleDb.OleDbCommand(mySQL, cnn)
                cnn.Open()
                Dim dr As System.Data.OleDb.OleDbDataReader = command.ExecuteReader
                If dr.HasRows Then
                    dr.Read()
                    ' Example: 0 to 2 gives UPDATE dat_Init SET txtGengo2 = txtGengo0, txtdate2 =
                    ' txtdate0; it runs only when dat_Init has a row and applies to every row.
                    mySQL = "UPDATE dat_Init SET txtGengo" & Syubetu2.ToString & " = txtGengo" & Syubetu1.ToString & ", txtdate" & Syubetu2.ToString & " = txtdate" & Syubetu1.ToString & ";"
                    Using System1 As New System.Data.OleDb.OleDbCommand(mySQL, cnn)
                        System1.ExecuteNonQuery() 'SQL実行
                    End Using
                End If

            End Using

            '前回データも初期化しないとまちがっちゃうの・・・
            If dataMode = 0 Then
                ' Road mode only: the target state's Mae fields are set from the Morido, Rotai and
                ' Rotoko values just copied, so the new document's previous data equals the source
                ' document's values.
                mySQL = "UPDATE dat_MoridoRyo SET dat_MoridoRyo.strMaeMorido = [strMorido], dat_MoridoRyo.strMaeRotai1 = [strRotai1], dat_MoridoRyo.strMaeRotai2 = [strRotai2], dat_MoridoRyo.strMaeRotai3 = [strRotai3], dat_MoridoRyo.strMaeRotai4 = [strRotai4], dat_MoridoRyo.strMaeRotoko1 = [strRotoko1], dat_MoridoRyo.strMaeRotoko2 = [strRotoko2], dat_MoridoRyo.strMaeRotoko3 = [strRotoko3], dat_MoridoRyo.strMaeRotoko4 = [strRotoko4], dat_MoridoRyo.strMaeTotal = [strTotal]"
                mySQL = mySQL & " WHERE (((dat_MoridoRyo.bytSekkeijyotai)=" & Syubetu2.ToString & "));"
                Using command As Object = New System.Data.OleDb.OleDbCommand(mySQL, cnn)
                    command.ExecuteNonQuery() 'SQL実行
                End Using
            End If
        End Using

    End Sub

    '------------------------------------------------------------------------------
    ' 機能      : テーブルのデータ消去
    ' 返り値    : なし
    ' 機能説明  : 指定された設計書のデータを消去する。
    ' 備考      : 
    '------------------------------------------------------------------------------
    Private Sub OpenFile_DataDelete(ByVal mdbName As String, ByVal Syubetu As Short)
        ' Deletes design state Syubetu (0 to 3) from the file mdbName in the data folder directly,
        ' not from Tmp.ewj. Every table with a column named bytSekkeijyotai anywhere in its layout
        ' loses its rows of that state, unlike OpenFile_DataCopy, which checks only the first
        ' column; tables keyed by intSekkeisyoMode are left to the caller.
        Dim StCn As String
        StCn = makeConnDBStr(mdbName, APath)

        Dim cmdSysData09 As System.Data.OleDb.OleDbCommand = Nothing
        Try
            Using cnnSysData09 As New System.Data.OleDb.OleDbConnection(StCn)
                cnnSysData09.Open()

                'テーブルの一覧を取得する 
                Dim schemaTable As Object = cnnSysData09.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
                'テーブルをすべてチェックする 
                Dim DelFLD As String = ""
                Dim Counter As Integer = 0
                Dim counter2 As Integer = 0
                Dim DelTbl As String = ""
                For Counter = 0 To schemaTable.Rows.Count - 1
                    DelTbl = schemaTable.Rows(Counter)("TABLE_NAME").ToString

                    Using table As DataTable = cnnSysData09.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, DelTbl, Nothing})

                        For counter2 = 0 To table.Rows.Count - 1
                            ' The column schema restricted to this table has one row per column,
                            ' so the name matches at most once per table.
                            If (table.Rows(counter2)("COLUMN_NAME").ToString() = "bytSekkeijyotai") Then
                                DelFLD = "DELETE " & DelTbl & ".*, " & DelTbl & ".bytSekkeijyotai From " & DelTbl & " WHERE (((" & DelTbl & ".bytSekkeijyotai)=" & Syubetu.ToString & "));"
                                cmdSysData09 = New System.Data.OleDb.OleDbCommand(DelFLD, cnnSysData09)
                                cmdSysData09.ExecuteNonQuery()     'コマンドの実行
                            End If
                        Next
                    End Using

                Next
            End Using
        Finally
            If Not cmdSysData09 Is Nothing Then cmdSysData09.Dispose()  'コマンドの解放
        End Try

    End Sub

#Region "色の設定"
    '****************************************************************************************
    '   機能　　：　設計書作成・変更　＝＞　当初・変１・変２・清算４個のボタンの色を設定する処理
    '   返り値　：　なし
    '   機能説明：
    '   備考　　：
    '****************************************************************************************
    Private Sub OpenFile_CSCmdBtn_Color()
        '----- 当初 -----
        If grdFileIchiran.Columns(6).Text = "" Then
            ' Each of the four buttons takes its state colour when the current row's cell for that
            ' state (columns 6 to 9) has text, and the delete button's colours when empty, so a
            ' coloured button means the document exists and will be read rather than created.
            btn_S_Tosho.BackColor = btnSekkeiDelete.BackColor
            btn_S_Tosho.ForeColor = btnSekkeiDelete.ForeColor
        Else
            btn_S_Tosho.BackColor = TBackColor(0)
            btn_S_Tosho.ForeColor = TForeColor(0)
        End If
        '----- 変１ -----
        If grdFileIchiran.Columns(7).Text = "" Then
            btn_S_Hen1.BackColor = btnSekkeiDelete.BackColor
            btn_S_Hen1.ForeColor = btnSekkeiDelete.ForeColor
        Else
            btn_S_Hen1.BackColor = TBackColor(1)
            btn_S_Hen1.ForeColor = TForeColor(1)
        End If
        '----- 変２ -----
        If grdFileIchiran.Columns(8).Text = "" Then
            btn_S_Hen2.BackColor = btnSekkeiDelete.BackColor
            btn_S_Hen2.ForeColor = btnSekkeiDelete.ForeColor
        Else
            btn_S_Hen2.BackColor = TBackColor(2)
            btn_S_Hen2.ForeColor = TForeColor(2)
        End If
        '----- 清算 -----
        If grdFileIchiran.Columns(9).Text = "" Then
            btn_S_Seisan.BackColor = btnSekkeiDelete.BackColor
            btn_S_Seisan.ForeColor = btnSekkeiDelete.ForeColor
        Else
            btn_S_Seisan.BackColor = TBackColor(3)
            btn_S_Seisan.ForeColor = TForeColor(3)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Asks whether to save the work currently open before another file is loaded, disabling this
    ''' form meanwhile. Returns 0 when nothing needs asking or the user answers No, 1 after a
    ''' successful save, and -1 on Cancel or a failed save; only -1 re-enables the form, so on 0 and
    ''' 1 the caller must. openFlag 1 names the open file in the question, while openFlag 2 shows a
    ''' no-file-name note and saves through nameWrite.
    ''' </summary>
    Private Function FileOpenChk() As Short
        '------------------------------------------------------------------------------
        '入力中のファイルを保存する
        '------------------------------------------------------------------------------
        grdFileIchiran.Focus()
        Me.Enabled = False
        ' openFlag 2 is asked about only when SaveInit is True; any other openFlag value skips the
        ' question and returns 0.
        If openFlag = 1 Or (openFlag = 2 And SaveInit = True) Then
            Dim fes As String
            Dim ab As Object
            If openFlag = 2 Then
                fes = "（※ファイル名は付いていません）"
            Else
                fes = openFile
            End If

            ab = MessageBox.Show("現在入力中のファイル " & fes & " を保存しますか？", My.Application.Info.Title, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            If ab = System.Windows.Forms.DialogResult.Yes Then
                If openFlag = 2 Then
                    ' nameWrite returning 0 counts as saved, as does overWriteEx returning 0 in
                    ' the other branch.
                    If nameWrite(False) = 0 Then GoTo Save
                    Me.Enabled = True
                    Return -1
                Else
                    If overWriteEx() <> 0 Then
                        Me.Enabled = True
                        Return -1
                    End If
                    GoTo Save
                End If
                '----- キャンセルボタンが押されたとき ----------------------------------
            ElseIf ab = System.Windows.Forms.DialogResult.Cancel Then
                Me.Enabled = True
                Return -1
            End If
        End If
        Return 0
Save:
        Return 1
    End Function

    Private Sub frmOpenFile_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Focus is set on Shown because Focus only succeeds once the window is visible.
        grdFileIchiran.Focus()
    End Sub
End Class
