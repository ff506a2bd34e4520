' Holds the program's entry point, its last-resort error handling and the file commands (new, save
' as, overwrite), plus small helpers for Jet connection strings, grid setup, reflection lookups
' and printers. Every file command works on a working database, Tmp.ewj under GPath. CreateNewFile
' refills that copy from a template, while nameWrite and overWriteEx drop temporary tables, write
' system info into it and copy it out to the user's file. Module-level values such as openFlag,
' openFile, gstrFullPath, SaveInit and dataMode carry the open-file state between these commands.
' They decide whether a save goes through the save dialog or straight to the known path.
Option Strict Off
Option Explicit On

Imports C1.Win.C1TrueDBGrid
Imports System.Data.OleDb

Module sdmCommon2

    ''' <summary>
    ''' File name that EW_User joins to the executable's directory before passing the path to
    ''' user.user.EWUser.
    ''' </summary>
    Friend Const XMLName As String = "ewuser.xml"
    Friend Const ElementUserID As String = "ewi"
    Friend Const ElementUserCode As String = "ewc"

    ''' <summary>
    ''' Set to True only by EW_User when its check fails, just before Application.Exit is requested.
    ''' </summary>
    Friend isAbort As Boolean = False

    Friend FormCloseMode As Integer
    ''' <summary>
    ''' Set to True right before frmMainmenu.Close() each time the main menu is closed only to be
    ''' shown again at once.
    ''' </summary>
    Friend EWMainMenuReload As Boolean = False
    Friend EWPrinterDevice As String = ""
    Friend EWPrinterSettings As System.Drawing.Printing.PrinterSettings = Nothing

    Friend jyudanRyuyo_ABORT As Boolean = False

#Region " メイン "
    ''-------------------------------------------------------------------------------
    ''   Main
    ''   引数     ： なし
    ''   戻り値   ： なし
    ''   機能     ： スタートアップオブジェクト
    ''   備考　　 ： 
    ''   履歴     ： V1.0.0  H19.08.02  新規作成
    ''-------------------------------------------------------------------------------
    <STAThread()> _
    Public Sub Main()

        ' スレッド例外のO.S.デフォルトの動作を無効化のため、ユーザー例外ハンドラ登録
        AddHandler Application.ThreadException, AddressOf Application_ThreadException
        '' 未処理例外をThreadExceptionハンドラで処理する
        Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)

        '二重起動防止オブジェクト作成
        Dim mutexObject As New System.Threading.Mutex(False, "mutexName")

        'すでに同名のオブジェクトがあるならアプリケーションを終了
        If mutexObject.WaitOne(0, False) = False Then
            'ミューテックスオブジェクトの解放
            mutexObject = Nothing
            ' WaitOne with a zero timeout does not block. False means another process already owns
            ' the named mutex, so this instance quits before any window is created.
            Exit Sub
        End If

        Windows.Forms.Application.EnableVisualStyles()

        ' Application.Run blocks until frmMother closes, and only then is the mutex released, so
        ' the single-instance guard lasts the whole session. The ThreadException handler and
        ' CatchException mode set above route UI-thread exceptions to Application_ThreadException.
        Application.Run(frmMother)

        'アプリケーション終了時ミューテックスを解放
        mutexObject.ReleaseMutex()

    End Sub

    ''-------------------------------------------------------------------------------
    ''   Application_ThreadException
    ''   引数     ： なし
    ''   戻り値   ： なし
    ''   機能     ： 未処理のスレッド例外をカスタマイズで処理します
    ''   備考　　 ： Windows Forms アプリケーションのスタートアップ オブジェクト
    ''   履歴     ： V1.4.2
    ''-------------------------------------------------------------------------------
    Friend Sub Application_ThreadException(ByVal sender As Object, _
       ByVal e As System.Threading.ThreadExceptionEventArgs)

        ' TRY TO PRESENT THE USER WITH A FRIENDLY MESSAGE
        ' WHEREVER THIS EXCEPTION CAME FROM
        Try

            ' USE AN ALREADY EXISTING, COMMON EXCEPTION DIALOG
            Call ShowThreadExceptionDialog(e.Exception)

        Catch

            ' AN ERROR HANDLER OF LAST RESORT.
            Try
                ' Reached only if building or showing the detailed dialog itself throws. The
                ' button chosen here is ignored, and the Finally exits the application.
                MessageBox.Show("致命的エラーが発生しました。" _
                    , "致命的エラー", MessageBoxButtons.AbortRetryIgnore, MessageBoxIcon.Stop)
            Finally

                ' Because Application.Exit is also called after the outer Try, the application
                ' ends whichever button the user picks in either dialog.
                Application.Exit()
            End Try
        End Try

        ' SOMETHING *STRANGE* HAS HAPPENED-TERMINATE THE APPLICATION
        Application.Exit()
    End Sub

    ''-------------------------------------------------------------------------------
    ''   ShowThreadExceptionDialog
    ''   引数     ： なし
    ''   戻り値   ： なし
    ''   機能     ： スレッド例外ダイアログ表示
    ''   備考　　 ：
    ''   履歴     ： V1.4.2
    ''-------------------------------------------------------------------------------
    Friend Function ShowThreadExceptionDialog(ByVal e As Exception) As DialogResult
        ' Builds the message text, then a blank line, the stack trace heading and the stack trace.
        ' The dialog's result is returned, but Application_ThreadException does not use it.
        Using sw As New IO.StringWriter()
            sw.WriteLine("エラーが発生しました :")
            sw.WriteLine("")
            sw.WriteLine(e.Message)
            sw.WriteLine("")
            sw.WriteLine("スタック トレース :")
            sw.WriteLine(e.StackTrace)

            'ここでは、ダイアログボックスに表示します
            Return MessageBox.Show(sw.ToString(), My.Application.Info.Title, MessageBoxButtons.AbortRetryIgnore, MessageBoxIcon.Stop)
        End Using
    End Function

#End Region

#Region "関数"
    '   グローバルに割り当てるためのプロシージャを絶対に記述しないで下さい。
    '   どうしても必要な場合は担当者に連絡してください。
    '   グローバルはVB側の悪影響も考慮しなければならないため処理を入れるのは良くないこと
    '   です。プロシージャは共有（Sharing）による宣言を行ってください。

    ''-------------------------------------------------------------------------------
    ''   LenB
    ''   引数     ： ByVal str As String
    ''   戻り値   ： As Integer
    ''   機能     ： ＶＢのLenBを再現する
    ''   備考　　 ：
    ''   履歴     ： V1.0.0  H19.08.04  新規作成
    ''-------------------------------------------------------------------------------
    Friend Function LenB(ByVal str As String) As Integer
        ' Counts bytes under Shift_JIS, where ASCII characters take one byte and full-width
        ' characters two. For example, "AB" plus one full-width kana gives 1 + 1 + 2 = 4. A
        ' Nothing argument reaches GetByteCount, which throws ArgumentNullException.
        Return System.Text.Encoding.GetEncoding("shift_jis").GetByteCount(str)
    End Function

    ''-------------------------------------------------------------------------------
    ''   makeConnDBStr
    ''   引数     ： ByVal dbName As String, dbPath As String
    ''   戻り値   ： As String 検索用文字列
    ''   arg      ： 
    ''   機能     ： DB検索用文字列作成
    ''   備考　　 ：
    ''   履歴     ： V1.0.0  H19.08.16  新規作成
    ''-------------------------------------------------------------------------------
    Friend Function makeConnDBStr(ByVal dbName As String, ByVal dbPath As String) As String

        Dim stPath As String = ""
        Dim stRet As String = ""

        ' Or evaluates both checks. An empty name or an empty path gives "" rather than a partial
        ' connection string.
        If String.IsNullOrEmpty(dbName) = True Or _
           String.IsNullOrEmpty(dbPath) = True Then

            Return ""
        End If

        stPath = dbPath

        ' Adds exactly one separator when it is missing. "C:\data" with "Tmp.ewj" gives
        ' "C:\data\Tmp.ewj", and "C:\data\" is left as it is.
        If Right(dbPath, 1) <> "\" Then
            stPath = dbPath + "\"
        End If

        ' Builds a Jet 4.0 OLE DB connection to the file, using user admin and an empty password.
        ' Every database opened in this module goes through this format.
        stRet = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                "Data Source=" + stPath + dbName + ";" & _
                "User Id=admin;" & _
                "Password=;"

        Return stRet

    End Function

    ''-------------------------------------------------------------------------------
    ''   getEWDefDataPath
    ''   引数     ： 
    ''   戻り値   ： As String Path
    ''   arg      ： 
    ''   機能     ： 共通アプリケーションデータのパスを返す
    ''   備考　　 ：
    ''   履歴     ： 20080116
    ''-------------------------------------------------------------------------------
    Friend Function getEWDefDataPath() As String

        ' All-users application data folder, the same for every account on the machine.
        Return System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)

    End Function

    ''-------------------------------------------------------------------------------
    ''   getCmnDocumentPath
    ''   引数     ： 
    ''   戻り値   ： As String Path
    ''   arg      ： 
    ''   機能     ： 共通ドキュメントパスを返す
    ''   備考　　 ：
    ''   履歴     ： 20080128
    ''-------------------------------------------------------------------------------
    Friend Function getCmnDocumentPath() As String

        ' All-users documents folder.
        Return System.Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments)

    End Function

    ''' <summary>
    ''' frmKOSYUSENTAKU2.TDBGrid の列位置(工種一覧)
    ''' </summary>
    Friend Enum tdbgCellCol As Integer
        ''' <summary>
        ''' Each value is a zero-based column index in the grid. Reordering the grid's columns
        ''' without changing these values would read and write the wrong cells.
        ''' </summary>
        Koshu = 0 '工種番号
        cyoshoBunrui = 1 '土積調書
        KoshuName = 2 '工種名
        Short3段1 = 3 '上段名称
        Short3段2 = 4 '中段名称
        Short3段3 = 5 '下段名称
        Tanni = 6 '単位
        Seido = 7 '精度
        Doshitu1 = 8
        Doshitu2 = 9
        Doshitu3 = 10
        Doshitu4 = 11
        Doshitu5 = 12
        Doshitu6 = 13
        Doshitu7 = 14
        JyunNo = 15 '順
        DistFlg = 16 '偏心距離
        SekisanBunrui = 17 '積算分類
        SCode = 18 '施工単価ｺｰﾄﾞ
    End Enum

    ''' <summary>
    ''' frmKOSYUSENTAKU.TDBGrid工種名選択 の列位置(dat_Kosyu の列順)
    ''' </summary>
    Friend Enum tdbgCellColKoshuAddCheckbox As Integer
        ''' <summary>
        ''' Values are positions in the dat_Kosyu column order, so they skip the columns in between.
        ''' They must change if that table's column order changes.
        ''' </summary>
        Koshu = 2 'intKosyuID
        Tanni = 8 'strTanni
        Seido = 9 'strSeido
    End Enum

    ''-------------------------------------------------------------------------------
    ''   参照グリッドプロパティ関数
    ''   Description:    参照グリッドの使用条件に沿ってプロパティを設定する
    ''   Argument:       tdbgrd -
    ''                   split  -
    ''   戻り値   ：     短い整数 - 0 正常終了
    ''   備考　　 ：
    ''   履歴     ：     V1.0.0  H19.08.16  新規作成
    ''                   20080116
    ''-------------------------------------------------------------------------------
    Friend Function tdbgSetCommonProperty_referenceGrid(ByRef tdbgrd As C1TrueDBGrid, ByVal split As Integer) As Short

        'メンバ変数　プロパティ設定
        '全体共通
        tdbgrd.AllowAddNew = False                          '行の追加不可
        ' The settings down to AllowUpdate make the grid read-only for browsing: no new rows, no
        ' column moves, no row resizing, no sorting and no editing.
        tdbgrd.AllowColMove = False                         '並び順固定
        tdbgrd.AllowColSelect = False                       'セルのフォーカス不可
        tdbgrd.AllowDrag = True                             'ドラッグする
        tdbgrd.AllowRowSizing = RowSizingEnum.None          '行高さの変更不可
        tdbgrd.AllowSort = False                            '並び替え不可
        tdbgrd.AllowUpdate = False                          '編集不可
        tdbgrd.BorderStyle = BorderStyle.Fixed3D            '枠線の表示

        tdbgrd.CellTips = CellTipEnum.Floating              'セル内容のツールチップを表示する
        tdbgrd.CellTipsDelay = 1000                         'セル内容のツールチップの表示までの時間
        tdbgrd.EmptyRows = True                             'データのない所も線をひく
        tdbgrd.EvenRowStyle.BackColor = Color.LightGray     '偶数行の色指定
        tdbgrd.ExposeCellMode = ExposeCellModeEnum.ScrollOnEdit
        tdbgrd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular)   'フォント設定
        tdbgrd.FlatStyle = FlatModeEnum.Standard            '枠の表示
        tdbgrd.HeadingStyle.HorizontalAlignment = AlignHorzEnum.Center
        tdbgrd.HeadingStyle.VerticalAlignment = AlignVertEnum.Center
        tdbgrd.HeadingStyle.BackColor = Color.Silver        '見出しの背景色
        tdbgrd.HeadingStyle.ForeColor = Color.Black         '見出しの文字色
        ' The current row is marked by a highlighted row style (MarqueeStyle below) rather than by
        ' record selectors, which are turned off.
        tdbgrd.HighLightRowStyle.BackColor = EW_Yellow      'レコードポインタのデフォルト色
        tdbgrd.HighLightRowStyle.ForeColor = Color.Black
        tdbgrd.HighLightRowStyle.VerticalAlignment = AlignVertEnum.Center
        tdbgrd.MarqueeStyle = MarqueeEnum.HighlightRow      'レコードポインタ
        tdbgrd.MultiSelect = MultiSelectEnum.None           '複数行選択
        tdbgrd.OddRowStyle.BackColor = Color.White          '奇数行の色指定
        tdbgrd.RecordSelectors = False                      'ﾚｺｰﾄﾞｾﾚｸﾀ
        tdbgrd.RowHeight = 16                               '行高さ指定
        tdbgrd.Style.VerticalAlignment = AlignVertEnum.Center
        tdbgrd.WrapCellPointer = True                       'カーソルキーによって 次の行へ・前の行へ移動

        'スプリットごとのプロパティ設定
        tdbgrd.Splits(split).AllowHorizontalSizing = False  '左右の変更不可
        tdbgrd.Splits(split).AllowVerticalSizing = False    '上下行高さの変更不可
        tdbgrd.Splits(split).AlternatingRowStyle = True     'スタイルの交互表示
        Dim clm As C1DisplayColumn
        ' Only the display columns of the given split are locked and aligned. Other splits of the
        ' same grid keep their own settings.
        For Each clm In tdbgrd.Splits(split).DisplayColumns
            clm.AllowSizing = False                         '幅の変更不可
            clm.Style.VerticalAlignment = AlignVertEnum.Center
            clm.EditorStyle.VerticalAlignment = AlignVertEnum.Center
            clm.HeadingStyle.HorizontalAlignment = AlignHorzEnum.Center
            clm.HeadingStyle.VerticalAlignment = AlignVertEnum.Center
        Next clm

        ' Clears the sort direction of every data column. This applies to the grid as a whole, not
        ' only to the split.
        For Each dataClm As C1DataColumn In tdbgrd.Columns
            dataClm.SortDirection = C1.Win.C1TrueDBGrid.SortDirEnum.None
        Next dataClm
        ' Returns the highlight row's horizontal alignment to its default after the style changes
        ' above.
        tdbgrd.HighLightRowStyle.ResetHorizontalAlignment()

        ' The function always returns 0, so callers cannot detect a failure from the result. An
        ' invalid split index throws instead.
        Return 0

    End Function

    ''-------------------------------------------------------------------------------
    ''   GetControlArrayByName
    ''   Description:    フォーム内の連番コントロールを配列で取得する
    ''   備考　　 ：     ControlArrayの取り扱いで使用している
    ''   履歴     ：     V1.4.0
    ''-------------------------------------------------------------------------------
    Friend Function GetControlArrayByName(ByVal frm As Form, ByVal name As String) As Object
        ' Collects frm.name1, frm.name2 and so on, stopping at the first number not found. With
        ' txt1, txt2 and txt4, only txt1 and txt2 are returned.
        Dim list As New ArrayList
        For i As Integer = 1 To Integer.MaxValue
            Dim obj As Object = FindControlByFieldName(frm, name & i.ToString)
            If (Not obj Is Nothing) Then
                list.Add(obj)
            Else
                Exit For
            End If
        Next
        If list.Count = 0 Then
            Return Nothing
        Else
            ' The array's element type is taken from the first item. Nothing is returned when
            ' name1 does not exist.
            Return list.ToArray(list.Item(0).GetType())
        End If
    End Function

    ''' <summary>
    ''' Looks for a property first and then a field with exactly this name, public or not, declared
    ''' on the form's own runtime type. DeclaredOnly excludes members inherited from base classes,
    ''' and the match is case-sensitive.
    ''' </summary>
    Friend Function FindControlByFieldName(ByVal frm As Form, ByVal name As String) As Object
        Dim typ As Type = frm.GetType()
        Dim prop As System.Reflection.PropertyInfo = typ.GetProperty(name, _
                                        System.Reflection.BindingFlags.Instance Or _
                                        System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.NonPublic Or _
                                        System.Reflection.BindingFlags.DeclaredOnly)
        If Not prop Is Nothing Then
            Return prop.GetValue(frm, Nothing)
        Else
            Dim finfo As System.Reflection.FieldInfo = typ.GetField(name, _
                                            System.Reflection.BindingFlags.Instance Or _
                                            System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.NonPublic Or _
                                            System.Reflection.BindingFlags.DeclaredOnly)
            If finfo Is Nothing Then
                Return Nothing
            Else
                Return finfo.GetValue(frm)
            End If
        End If

    End Function

    ''-------------------------------------------------------------------------------
    ''   getPrinterProperty
    ''   Description:    Windowsのインストールプリンタのプロパティを取得する
    ''   Arguments:      printerName - プリンタ名称
    ''                   propertyName -　取得するプロパティ名称
    ''   戻り値  ：      プロパティの値
    ''   備考　　 ：
    ''   履歴     ：     20080128
    ''-------------------------------------------------------------------------------
    Friend Function getPrinterProperty(ByVal printerName As String, ByVal propertyName As String) As String
        Dim value As String = ""
        ' LIKE '%name' matches printers whose name ends with printerName. Backslashes are doubled
        ' and single quotes escaped for the WQL string literal, so "\\srv\P1" is sent as
        ' "\\\\srv\\P1".
        Dim query As String = String.Format("SELECT * from Win32_Printer WHERE Name LIKE '%{0}'", Replace(Replace(printerName, "\", "\\"), "'", "\'"))
        Dim search As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher(query)
        Dim info As System.Management.ManagementObjectCollection
        Try
            info = search.Get()
        Catch ex As NotImplementedException ' Mono has no WMI: the property stays unknown
            Return value
        End Try

        ' Returns as soon as a matching printer has a property with this name, so with several
        ' matches the first one enumerated wins.
        For Each LocalPrinter As System.Management.ManagementObject In info
            Dim data As System.Management.PropertyDataCollection = LocalPrinter.Properties
            For Each prt As System.Management.PropertyData In data
                If prt.Name = propertyName Then
                    value = prt.Value
                    Return value
                End If
            Next
        Next
        ' Reached when no printer matches or none has the property. The caller then gets "".
        Return value
    End Function

    ''-------------------------------------------------------------------------------
    ''   showSelectingPrinterDialog
    ''   Description:    印刷設定表示
    ''   Arguments:      defPn - デフォルトプリンタ名
    ''                   defPs -　デフォルトプリンタ名設定
    ''   戻り値   ：     PrinterSettings
    ''   備考　　 ：
    ''   履歴     ：     20080128
    ''-------------------------------------------------------------------------------
    Friend Function showSelectingPrinterDialog(Optional ByVal defPn As String = "", Optional ByVal defPs As System.Drawing.Printing.PrinterSettings = Nothing) As System.Drawing.Printing.PrinterSettings
        Using pd As PrintDialog = New PrintDialog
            If defPn <> "" Then
                ' The full defPs is reused only when it belongs to defPn. Otherwise only the
                ' printer name is set on the dialog's own settings. An empty defPn leaves the
                ' system default.
                If IsNothing(defPs) = False AndAlso defPn = defPs.PrinterName Then
                    pd.PrinterSettings = defPs
                Else
                    pd.PrinterSettings.PrinterName = defPn
                End If
            End If
            ' OK returns the dialog's settings object. Cancel returns Nothing, so callers must
            ' check for Nothing before using the result.
            If pd.ShowDialog = DialogResult.OK Then
                Return pd.PrinterSettings
            End If
            Return Nothing
        End Using
    End Function
#End Region

#Region "コマンド"
    ''-------------------------------------------------------------------------------
    ''   CreateNewFile
    ''   引数     ： なし
    ''   戻り値   ： As Short
    ''   機能     ： 新規作成処理
    ''   備考　　 ：
    ''   履歴     ： V1.0.0  H19.08.02  新規作成
    ''            ： V1.3.0  H21.06.11  計画モードID対応
    ''-------------------------------------------------------------------------------
    Friend Function CreateNewFile() As Short
        Dim stOrg As String = ""
        Dim stCpy As String = ""
        Dim stFullPath As String = ""

        Dim ret As DialogResult = DialogResult.None
        Dim ver1 As String = ""
        Dim ver2 As String = ""

        Dim defdirPath As String = My.Application.Info.DirectoryPath

        ' Offers to save only when a named file is open (openFlag 1), or when a new file is open
        ' and SaveInit is True.
        If openFlag = 1 Or (openFlag = 2 And SaveInit = True) Then

            ' Focus goes to the initial-settings button of the main menu that matches dataMode, 0
            ' or otherwise.
            If (dataMode = 0) Then

                frmMainmenu.btnShokiSettei.Focus()
            Else

                frmMainmenu.btnShokiSettei_kasen.Focus()
            End If

            ' A new file has no name yet, so placeholder text is shown in the prompt instead of
            ' openFile.
            If openFlag = 2 Then
                stFullPath = "（※ファイル名は付いていません）"
            Else
                stFullPath = openFile
            End If

            ret = MessageBox.Show("現在入力中のファイル " & stFullPath & " を保存しますか？", _
                           My.Application.Info.Title, _
                             MessageBoxButtons.YesNoCancel, _
                             MessageBoxIcon.Question, _
                             MessageBoxDefaultButton.Button1)

            ' Yes on an unnamed file goes through the save-as dialog, and on a named file it
            ' overwrites gstrFullPath. A non-zero result from either stops the new file with -1.
            ' Cancel also returns -1. No continues and discards the changes.
            If ret = DialogResult.Yes Then

                If openFlag = 2 Then

                    If (nameWrite(True) <> 0) Then
                        Return (-1)
                    End If
                Else

                    If (overWriteEx() <> 0) Then
                        Return (-1)
                    End If
                End If
            ElseIf ret = DialogResult.Cancel Then

                Return (-1)
            End If
        End If

        ' dataMode picks the empty template that ships beside the executable: 0 for Road.ewj, 1
        ' for River.ewj.
        Select Case dataMode
            Case 0
                stOrg = defdirPath & "\" & "Road.ewj"
            Case 1
                stOrg = defdirPath & "\" & "River.ewj"
        End Select


        ' The template is copied over Tmp.ewj. Any unsaved work in the working copy is replaced
        ' here, which is why the save prompt comes first.
        stCpy = GPath & "\" & "Tmp.ewj"
        If CopyFile(stOrg, stCpy, True) <> 0 Then
            Return (-1)
        End If

        Dim constr As String = makeConnDBStr("Tmp.ewj", GPath)
        Using cn As OleDbConnection = New OleDbConnection(constr)
            Dim sql As String = "SELECT dat_Init.* From dat_Init;"

            Using da As OleDbDataAdapter = New OleDbDataAdapter(sql, cn)
                Using ds As DataSet = New DataSet

                    ' Loads dat_Init so that the new row below gets the table's schema.
                    da.Fill(ds, "datInit")

                    Dim dt As DataTable = ds.Tables("datInit")
                    '行の追加
                    Dim dr As DataRow = dt.NewRow()
                    ' The new file starts with the first bytSekkeisyo flag set to 1 and the other
                    ' three set to 0.
                    dr("bytSekkeisyo1") = 1
                    dr("bytSekkeisyo2") = 0
                    dr("bytSekkeisyo3") = 0
                    dr("bytSekkeisyo4") = 0
                    ' A row from NewRow stays Detached until it is added, so this adds it once.
                    If dr.RowState = DataRowState.Detached Then
                        dt.Rows.Add(dr)
                    End If
                    ' The command builder gives the adapter its INSERT command, and Update writes
                    ' the new row into Tmp.ewj.
                    Using objCB As New OleDbCommandBuilder(da)
                        da.Update(dt)
                    End Using
                End Using
            End Using
            '閉じる
            cn.Close()
        End Using

        '---------------------------------------------------
        ' version
        findOptionValue(2, ver1)
        ' Option values 2 and 6 are read and then stored as data versions 1 and 2 of the new
        ' working copy.
        findOptionValue(6, ver2)
        ' Version put
        PutDataVersion(1, ver1)
        PutDataVersion(2, ver2)

        DBSysVer = "SysConf320.ewj"

        '-------変数の格納--------
        openFlag = 2                    'データオープン[0：閉,1：新規0データ以外,2:新規,3:新規0データ作成]
        ' openFlag 2 tells the save commands that the file has no name yet, so the next save goes
        ' through nameWrite.
        openFile = ""                   'データオープンファイル名称
        planMode = 0                    '計画モード [0:詳細,1:簡易]
        SaveInit = False                '新規作成時、初期設定を保存していなければTrue

        ' Cleared because overWriteEx copies to gstrFullPath, and a new file has no target yet.
        gstrFullPath = ""

        ' A visible main menu is closed and reopened so that it reloads for the new file. A hidden
        ' one is only shown.
        If frmMainmenu.Visible = True Then
            WindowChenge(frmMainmenu)
            EWMainMenuReload = True
            frmMainmenu.Close()
        End If

        frmMainmenu.Show()

        ' 0 means the new working copy is ready. -1 comes from a cancelled prompt, a failed save
        ' or a failed template copy.
        Return 0

    End Function

    ''-------------------------------------------------------------------------------
    ''   nameWrite
    ''   引数     ： ByVal blnUpdateMenu As Boolean
    ''   戻り値   ： As Short
    ''   機能     ： 名前を付けて書き込み
    ''   備考　　 ：
    ''   履歴     ： V1.0.0  H19.08.02  新規作成
    ''-------------------------------------------------------------------------------
    Friend Function nameWrite(ByVal blnUpdateMenu As Boolean) As Short
        Dim stOrg As String = ""
        Dim stCpy As String = ""
        Dim stPath As String = ""
        Dim stGetOpenFileName As String = ""


        Try

            ' The dialog opens in the folder saved as option 1. If that option can't be read or is
            ' blank, GPath is used.
            If findOptionValue(1, stPath) = 0 Then

                If Len(Trim(stPath)) = 0 Then

                    stPath = GPath
                End If
            Else

                stPath = GPath
            End If

            Using sfg As SaveFileDialog = New SaveFileDialog

                With sfg

                    If dataMode = 0 Then

                        ' Mid from position 2 strips the dot, so DefaultExt is "ewa".
                        .DefaultExt = Mid(".ewa", 2)
                        .Filter = "道路土工ﾃﾞｰﾀ (*." & .DefaultExt & ")|*."
                    Else

                        .DefaultExt = Mid(".ewb", 2)
                        .Filter = "河川土工ﾃﾞｰﾀ (*." & .DefaultExt & ")|*."
                    End If

                    ' Gives, for example, "道路土工ﾃﾞｰﾀ (*.ewa)|*.ewa|すべてのﾌｧｲﾙ (*.*)|*.*".
                    .Filter = .Filter & .DefaultExt & "|すべてのﾌｧｲﾙ (*.*)|*.*"
                    .FilterIndex = 0

                    .Title = "名前を付けて保存"

                    .InitialDirectory = stPath
                    .OverwritePrompt = True
                    ' The dialog starts with the current file name. For a new file this is "".
                    .FileName = openFile

                    If .ShowDialog() = DialogResult.OK Then
                        ' System info is written into Tmp.ewj before anything is copied. If that
                        ' fails, the user's file is not touched and -1 is returned.
                        If editDataSysinfo(makeConnDBStr("Tmp.ewj", sdmCommon.GPath), 2, 3, strBufIdC) <> 0 Then
                            MessageBox.Show("ﾃﾞｰﾀを書き込めません。", My.Application.Info.Title, _
                  MessageBoxButtons.OK, _
                  MessageBoxIcon.Exclamation, _
                  MessageBoxDefaultButton.Button1)

                            Return -1
                        End If

                        mouseCursorWait()

                        stGetOpenFileName = .FileName

                        ' Adds the data extension when the chosen name lacks it. "plan" and
                        ' "plan.txt" become "plan.ewa" and "plan.txt.ewa".
                        If System.IO.Path.GetExtension(stGetOpenFileName) <> "." & .DefaultExt Then
                            stGetOpenFileName = stGetOpenFileName & "." & .DefaultExt
                        End If

                        ' The working copy is the source. The temporary tables are dropped from it
                        ' below before the copy.
                        stOrg = GPath & "\" & "Tmp.ewj"


                        '' DB Delete Connflictしてしまうため
                        TableDefs_Del("dat_Doshitu_Tmp")
                        TableDefs_Del("dat_Kosyu_Tmp")
                        TableDefs_Del("dat_RyuyoJyun_Tmp")
                        TableDefs_Del("dat_MoridoRyo_tmp")
                        TableDefs_Del("dat_Henshin_tmp") '2009.02.16 追加
                        TableDefs_Del("dat_JyudanRyuyo_Tmp")

                        Try
                            ' Overwrite is True because the dialog's OverwritePrompt has already
                            ' asked the user.
                            My.Computer.FileSystem.CopyFile(stOrg, stGetOpenFileName, True)

                        Catch ex As System.Exception

                            MessageBox.Show("ファイルコピーでエラーが発生しました。", My.Application.Info.Title, _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Stop, _
                                            MessageBoxDefaultButton.Button1)
                            Return (-1)
                        End Try

                        ' Only when blnUpdateMenu is True does the saved file become the open file
                        ' and the menu reload. With False, the file is written but the state is
                        ' left alone.
                        If blnUpdateMenu = True Then


                            '------------変数の格納-----------'
                            openFlag = 1                        'データオープン[0：閉,1：新規0データ以外,2:新規,3:新規0データ作成]
                            ' openFile keeps only the file name, with the extension added the same
                            ' way as above. gstrFullPath keeps the full path that later overwrites
                            ' copy to.
                            openFile = System.IO.Path.GetFileName(.FileName)                 'データオープンファイル名称

                            If System.IO.Path.GetExtension(openFile) <> "." & .DefaultExt Then
                                openFile = openFile & "." & .DefaultExt
                            End If

                            gstrFullPath = stGetOpenFileName    '2009.02.16 追加
                            Dim strPath As String = gstrFullPath
                            ' Dir returns non-empty when the file exists. Its folder is then
                            ' remembered as option 1 for the next dialog, so "D:\work\a.ewa"
                            ' stores "D:\work".
                            If Dir(gstrFullPath) <> "" Then
                                If System.IO.Path.GetDirectoryName(gstrFullPath) = Nothing Then
                                    'パスを取得できない場合カレントドライブをパスにする
                                    strPath = System.IO.Path.GetPathRoot(gstrFullPath)
                                Else
                                    strPath = System.IO.Path.GetDirectoryName(gstrFullPath)
                                End If
                            End If

                            putOptionValue(1, strPath)

                            WindowChenge(frmMainmenu)
                            EWMainMenuReload = True
                            frmMainmenu.Close()
                            frmMainmenu.Show()
                        End If
                        ' 0 means saved, 1 means the dialog was cancelled, and -1 means system
                        ' info or the copy failed.
                        Return (0)
                    Else
                        Return (1)
                    End If
                End With
            End Using
        Finally
            ' Runs on every exit, including the early returns, so the wait cursor set before the
            ' copy is always reset.
            mouseCursorDefault()
        End Try
    End Function

    ''-------------------------------------------------------------------------------
    ''   overWrite
    ''   引数     ： なし
    ''   戻り値   ： As Short
    ''   機能     ： 上書きする
    ''   備考　　 ：
    ''   履歴     ： V1.0.0  H19.08.02  新規作成
    ''-------------------------------------------------------------------------------
    Friend Function overWrite() As Short
        Dim ret As Short


        ' Answering No returns 0 without writing anything.
        If MessageBox.Show("上書き保存 を実行しますか？", _
                    My.Application.Info.Title, _
                     MessageBoxButtons.YesNo, _
                     MessageBoxIcon.Question, _
                     MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then

            Return (0)
        End If

        If overWriteEx() <> 0 Then
            Return (ret)
        Else

            ' Shown only when overWriteEx returned 0.
            MessageBox.Show("ファイルが上書き保存されました。", _
                   My.Application.Info.Title, _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Information, _
                    MessageBoxDefaultButton.Button1)
        End If
    End Function

    ''-------------------------------------------------------------------------------
    ''   overWriteEx
    ''   引数     ： なし
    ''   戻り値   ： As Short
    ''   機能     ： 上書きのサブ処理
    ''   備考　　 ：
    ''   履歴     ： V1.0.0  H19.08.02  新規作成
    ''-------------------------------------------------------------------------------
    Friend Function overWriteEx() As Short

        ' The wait cursor stays until the cursor is changed again or the application resets it.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        '' DB Delete Connflictしてしまうため
        TableDefs_Del("dat_Doshitu_Tmp")
        ' The temporary tables are dropped first, then system info is written, then Tmp.ewj is
        ' copied. The copy must come last so that the saved file holds both changes.
        TableDefs_Del("dat_Kosyu_Tmp")
        TableDefs_Del("dat_RyuyoJyun_Tmp")
        TableDefs_Del("dat_MoridoRyo_tmp")
        TableDefs_Del("dat_Henshin_tmp") '2009.02.16 追加
        TableDefs_Del("dat_JyudanRyuyo_Tmp")

        If editDataSysinfo(makeConnDBStr("Tmp.ewj", sdmCommon.GPath), 2, 3, strBufIdC) <> 0 Then

            MessageBox.Show("データを書き込めません。", My.Application.Info.Title, _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Exclamation, _
                MessageBoxDefaultButton.Button1)
            Return -1

        End If

        ' Overwrites gstrFullPath, so that path must already name the saved file. In CreateNewFile
        ' this path is taken only when openFlag is not 2.
        Return CopyFile(GPath & "\" & "Tmp.ewj", gstrFullPath, True)
    End Function

#End Region

#Region " 入力項目チェック関数 "
    '-------------------------------------------------------------------------------
    '   isInputNumeric
    '   機能：    データセッターのIsXxxxxxメソッドの設定に使用
    '   引数　    Objext - 値
    '   戻り値：  入力可能な場合にTrue
    '-------------------------------------------------------------------------------
    Friend Function isInputNumeric(ByVal obj As Object) As Boolean

        ' Each If compares True with the check's result, so it is the same as testing the check
        ' directly.
        Const obj_IsType_contain As Boolean = True

        If (obj_IsType_contain = IsDBNull(obj)) Then
            Return True
        End If

        ' With Option Strict Off the Object is converted to String, so Nothing and "" both count
        ' as allowed input.
        If (obj_IsType_contain = String.IsNullOrEmpty(obj)) Then
            Return True
        End If

        ' Examples: DBNull gives True, "" gives True, "12.5" gives True, "abc" gives False.
        If (obj_IsType_contain = IsNumeric(obj)) Then
            Return True
        Else
            Return False
        End If

    End Function

    '-------------------------------------------------------------------------------
    '   isInputDbNullOrEmpty
    '   機能：    データセッターのIsXxxxxxメソッドの設定に使用
    '   引数　    Objext - 値
    '   戻り値：  入力可能な場合にTrue
    '-------------------------------------------------------------------------------
    Friend Function isInputDbNullOrEmpty(ByVal obj As Object) As Boolean

        ' Same as the first two checks of isInputNumeric, without the numeric test.
        If IsDBNull(obj) = True OrElse String.IsNullOrEmpty(obj) Then
            Return True
        Else
            Return False
        End If

    End Function

    '-------------------------------------------------------------------------------
    '   cvNullToString
    '   機能：    NULLを文字列に変換する
    '   引数　    Objext - 値
    '   戻り値：  文字列
    '-------------------------------------------------------------------------------
    Friend Function cvNullToString(ByVal obj As Object) As String

        ' DBNull, Nothing and "" become "". Any other value is returned through a late conversion
        ' to String, so 5 gives "5".
        If IsDBNull(obj) = True OrElse String.IsNullOrEmpty(obj) Then
            Return ""
        Else
            Return obj
        End If

    End Function


    'マウスカーソルを砂時計にする
    Friend Sub mouseCursorWait()
        ' Sets the cursor for the current thread's windows until something sets it back.
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
    End Sub

    'マウスカーソルをデフォルトに
    Friend Sub mouseCursorDefault()
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
    End Sub


#End Region

#Region "ユーザ"

    ''-------------------------------------------------------------------------------
    ''   EW_User - ユーザライブラリ呼び出し
    ''   Description:    ユーザライブラリを呼び出し、利用可否を確認する
    ''   Arguments:      
    ''   備考　　 ：
    ''   履歴     ：      V1.4.0
    ''-------------------------------------------------------------------------------
    Friend Sub EW_User()
        ' The XML file is looked for in the executable's directory. A False result blocks the
        ' program.
        If Not user.user.EWUser(My.Application.Info.DirectoryPath + "\" + XMLName) Then
            isAbort = True
            Dim msg As String = ""
            ' The message text is option value 5, followed by a fixed line saying the program
            ' cannot continue.
            findOptionValue(5, msg)
            MessageBox.Show(msg & vbCrLf & "（プログラムは続行できません）", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Application.Exit only asks the message loop to close the forms, so the caller's code
            ' still runs afterward. isAbort lets callers find out that the check failed.
            System.Windows.Forms.Application.Exit()
        End If
    End Sub

#End Region

#Region "プリンタ"
    '-------------------------------------------------------------------------------
    '   PrinterSetting - プリンター設定
    '   Arguments:   
    '   Return Value:Boolean
    '   備考　　 ：
    '   履歴     ：     V1.0．0
    '-------------------------------------------------------------------------------
    Friend Function PrinterSetting() As Boolean

        ' Shown modally. Disposing it afterward means a later reference to the default form
        ' instance creates a new form.
        frmPrinterSetup.ShowDialog()
        frmPrinterSetup.Dispose()

    End Function

#End Region

End Module
