''' <summary>
''' Main form that starts and ends the program. On load it works out the data folder, shows the
''' splash dialog, and on first run creates a documents folder with sample files. It then stores the
''' data path and printer name as options through findOptionValue and putOptionValue, and opens
''' frmSubMain once the form is shown. Closing the form ends the whole process, and the timer calls
''' EW_User on each tick.
''' </summary>
Friend Class frmMother

    Private Sub frmMother_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' End follows Application.Exit so the process stops at once, taking frmSubMain and any
        ' other open form with it.
        System.Windows.Forms.Application.Exit()
        End
    End Sub

    Private Sub frmMother_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' After the licence check (isAbort) Application.Exit must end the program through FormClosed
        ' above; Mono's Application.Exit raises only FormClosing, so the program ends here.
        If eventArgs.CloseReason = CloseReason.ApplicationExitCall AndAlso isAbort Then
            ' Hiding the form and pumping messages lets the window vanish from the screen before
            ' End stops the process.
            Me.Hide()
            Application.DoEvents()
            End
        End If
    End Sub


    Private Sub mnuAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAbout.Click

        frmSplash.ShowDialog()
        ' A dialog opened with ShowDialog is not disposed when it closes, so it is disposed here;
        ' the default instance is created again the next time it is used.
        frmSplash.Dispose()

    End Sub


    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        Call EW_User()
    End Sub


    ' ロード時の設定

    Private Sub frmMother_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim wwPrintDevice As String = ""
        Dim sKey As String

        Dim fname As String
        Dim sGPath As String

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        sGPath = getEWDefDataPath()
        ' Drop a trailing backslash so the appended subfolder has exactly one separator;
        ' "C:\Data\" and "C:\Data" both become "C:\Data\OBVATRA\The Earth Works 1904".
        If sGPath.Substring(sGPath.Length - 1, 1) <> "\" Then
            GPath = sGPath
        Else
            GPath = sGPath.Substring(0, sGPath.Length - 1)
        End If
        GPath = GPath & "\OBVATRA\The Earth Works 1904"

        ' The splash is modal, so loading pauses here until the user closes it.
        frmSplash.ShowDialog()
        frmSplash.Dispose()

        Dim sAppPath As String = System.Windows.Forms.Application.StartupPath & "\"

        fname = getCmnDocumentPath()
        fname = fname & "\The Earth Works 1904"

        '2013/06/11 追加
        If (existsFolder(fname) = False) Then
            Call createFolder(fname)

            'サンプルをコピーする
            Call CopyFile(sAppPath & "さんぷる.ewa", fname & "\さんぷる.ewa", False)

            Call CopyFile(sAppPath & "さんぷる.ewb", fname & "\さんぷる.ewb", False)

        End If

        Dim sDataPath As String = ""
        ' The stored path is kept only when the lookup returns 0 and the value is not blank. In
        ' any other case the documents folder is used, and either way the result is written back
        ' as option 1.
        If findOptionValue(1, sDataPath) = 0 Then
            If Len(Trim(sDataPath)) = 0 Then
                sDataPath = fname
            End If
        Else
            sDataPath = fname
        End If

        Call putOptionValue(1, sDataPath)
        Call allStatusGuid(Me, "0")

        '<検査追加>
        ' メニュー項目の順番を検査と他を分けるために10番台を使用する。
        ' 検査メニューは10番台である。
        mnuWinlist.MergeIndex = 10
        mnuAbout.MergeIndex = 11
        '</検査追加>

        If findOptionValue(3, wwPrintDevice) = 0 Then
            '印刷デバイスを探す
            If findPrinter(wwPrintDevice) = True Then
                EWPrinterDevice = wwPrintDevice
            Else
                sKey = getDefaultPrinterName()
                If Not String.IsNullOrEmpty(sKey) Then
                    EWPrinterDevice = sKey
                    Call putOptionValue(3, sKey)
                Else
                    EWPrinterDevice = ""
                    Call putOptionValue(3, "")
                    MessageBox.Show("プリンターがインストールされていません。インストールしてください。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' With no printer at all, the program ends here while still loading.
                    Application.Exit()
                    End
                End If
            End If
        End If

        Call WindowPOsi(Me)

        Cursor.Current = System.Windows.Forms.Cursors.Default

        Call MentMaster()

    End Sub

    Private Sub frmMother_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Shown is raised after Load finishes, so frmSubMain opens only once this form is visible.
        frmSubMain.Show()

    End Sub


End Class
