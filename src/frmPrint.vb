Imports C1.C1Preview
''' <summary>
''' 帳票の画面表示。PrintID の文字列で帳票を選んで作成し、プレビューして印刷できる。
''' </summary>
Friend Class frmPrint

    ''' <summary>
    ''' 表示する帳票の名前(呼び出し元が ShowDialog の前に設定する)
    ''' </summary>
    Friend PrintID As String = ""

    ''' <summary>
    ''' Built in Load, printed by btnPrint and disposed in FormClosed.
    ''' </summary>
    Private objDoc As C1PrintDocument

    ''' <summary>
    ''' PrintID の帳票を作成する。該当する帳票がなければ Nothing。
    ''' </summary>
    Friend Function MakeDocument() As C1PrintDocument
        ' False for the blank data-entry sheet and True for the one with actual values, as the two
        ' cases below choose.
        Dim blnMode As Boolean
        ' PrintID must match a case name exactly; any other text falls through to Nothing, which
        ' makes Load close the form.
        Select Case PrintID
            Case "登録土質名一覧"
                Return sdmRptDoshitsu.PrintDoshituItiran()
            Case "登録自治体名一覧"
                Return sdmRptJichitai.PrintJitaiIchiran()
            Case "登録工種名一覧"
                Return sdmRptKoshu.PrintKosyuIchiran()
            Case "登録路線名一覧"
                Return sdmRptRosen.PrintRosen()
            Case "数量計算総括書"
                Return ModPrt.PrintSuryo()
            Case "切土・盛土土工総括表"
                Return ModPrt.PrintKiridoSokatu1904(True, 0)
            Case "敷均し転圧総括表"
                Return sdmRptShikinarashi.PrintShikinarashi1904()
            Case "縦断流用関係一覧表"
                Return sdmRptJudanryuyo.PrintJudanryuyo()
            Case "全体数量計算チェック表"
                Return ModPrt.PrintAllSuryoChk()
            Case "本工事費内訳書"
                Return ModPrt.PrintHonkojiuchiwake0410(True)
            Case "マスカーブ印刷"
                Return ModPrt.PrintMascurb()
            Case "データ入力(白表)"
                blnMode = False
                Return sdmRptNyuryoku.PrintDataNyuryoku(blnMode)
            Case "データ入力(実数)"
                blnMode = True
                Return sdmRptNyuryoku.PrintDataNyuryoku(blnMode)
        End Select
        Return Nothing
    End Function

    Private Sub frmPrint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = PrintID
        ' The report is built during Load, so it exists before the form is first shown.
        objDoc = MakeDocument()
        ' 作成できなかった帳票(データなし等)は何も表示せずに閉じる。
        If objDoc Is Nothing Then
            Me.Close()
            Exit Sub
        End If
        C1PrintPreviewControl1.Document = objDoc

    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click

        ' 帳票印刷(frmLetsPrintSel)と同じく、選んだプリンタをオプション 3 に保存してから印刷する。
        Dim prn As Printing.PrinterSettings = sdmCommon2.showSelectingPrinterDialog(EWPrinterDevice, EWPrinterSettings)
        ' Cancelling the printer dialog returns Nothing, so the saved printer is left unchanged
        ' and nothing prints.
        If IsNothing(prn) Then Exit Sub
        EWPrinterDevice = prn.PrinterName
        EWPrinterSettings = prn
        Call putOptionValue(3, EWPrinterDevice)
        ' The chosen settings are stored in EWPrinterSettings first, so later prints start from
        ' this printer.
        objDoc.Print(EWPrinterSettings, True)

    End Sub

    Private Sub frmPrint_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' objDoc is Nothing when Load closed the form without a report, so the check is needed
        ' before Dispose.
        If objDoc IsNot Nothing Then objDoc.Dispose()
        objDoc = Nothing

    End Sub

End Class
