' Runs the mass-curve print settings dialog, loading and saving its state in the temporary
' database that sdmCommon2.makeConnDBStr builds, filtered by the current sdmCommon.planMode. On
' load, FormInitialize fills the distance and soil totals and the two station combo boxes, and
' FormInitialize_Printer then restores the saved range, scale and page. Picking a start or end
' station looks up its cumulative distance, and a valid range recomputes the reference width
' (ChangeRituX2). PageCount divides that width by the horizontal scale to get the page total.
' Print and preview first save the settings through SaveMprn, then print the document from
' PrintMascurb or open frmPrint.
Option Strict Off
Option Explicit On

Imports C1.C1Preview
Imports C1.C1Report

Friend Class frmMascurbPrn
	
	''' <summary>
	''' Set by the first Activated event so the scale and page setup after loading runs only once;
	''' Load resets it to False.
	''' </summary>
	Dim runOnce As Boolean
	
	'帳票描画位置用定数
	Private Const MarginX As Short = 3969 '印刷時の余白 (0.07インチ 178μmを1440で割ったもの)
	Private Const MarginY As Short = 10773 '印刷時の余白 (0.19インチ 178μmを1440で割ったもの)
	
	Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShuryo.Click, btnPreview.Click, btnInsatsu.Click
		' The settings are saved only when the range is valid; with an invalid range only the exit
		' button gets past this check.
		If Check_CalcScope = True Then
			'マスカーブ印刷設定値保存
			SaveMprn()
        Else
            If sender Is btnShuryo Then
                '終了ボタンは印刷設定チェックをスルー
            Else
                MessageBox.Show("印刷範囲の指定が正しくありません", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        End If
		
		
		
		' Each case compares sender with one button, so exactly one branch runs per click.
		Select Case True
			Case sender Is btnInsatsu
				
				'プリンタの設定（デフォルト）
				Dim objPs As System.Drawing.Printing.PrinterSettings
                ' The dialog opens with the stored device and settings; a Nothing result stops the
                ' print with a warning, and nothing is saved.
                objPs = sdmCommon2.showSelectingPrinterDialog(sdmCommon2.EWPrinterDevice, sdmCommon2.EWPrinterSettings)
                If IsNothing(objPs) = False Then
                    sdmCommon2.EWPrinterDevice = objPs.PrinterName
                    sdmCommon2.EWPrinterSettings = objPs
                    ' The chosen printer name is written to option slot 3 so later sessions start
                    ' with the same device.
                    sdmCommon.putOptionValue(3, sdmCommon2.EWPrinterDevice) 'オプションテーブル書き込み
                Else
                    MessageBox.Show("プリンタが設定されていません。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                '印刷
                Using Report As C1PrintDocument = PrintMascurb()
                    ' PrintMascurb can return Nothing, and then the click prints nothing.
                    If Not Report Is Nothing Then
                        Report.Print(sdmCommon2.EWPrinterSettings, True)
                    End If
                End Using
				
			Case sender Is btnPreview
				
				Dim Buf2 As String
				'印刷メニュー      '依頼書
				Buf2 = "マスカーブ印刷"
				
				' PrintID tells frmPrint which report to preview; the Using block disposes the
				' form once its modal dialog closes.
				Using frmPrint2 = frmPrint

                    With frmPrint2
                        .PrintID = Buf2

                        .ShowDialog()
                    End With

                End Using
				
				  
			Case sender Is btnShuryo
				Me.Close()
				
		End Select
	End Sub
	
	
	Private Sub ComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CSComboBox1_0.SelectedIndexChanged, CSComboBox1_1.SelectedIndexChanged
        Select Case True
            Case sender Is CSComboBox1_0
                If Not String.IsNullOrEmpty(CSComboBox1_0.SelectedItem.ToString) Then
                    ' setRuikakyori returns Nothing when the station has no row, which leaves the
                    ' text box empty.
                    txt_L_ruikaKaishi.Text = setRuikakyori(CSComboBox1_0.SelectedItem.ToString)
                Else
                    txt_L_ruikaKaishi.Text = ""
                End If
            Case sender Is CSComboBox1_1
                If Not String.IsNullOrEmpty(CSComboBox1_1.SelectedItem.ToString) Then
                    txt_L_ruikaShuryo.Text = setRuikakyori(CSComboBox1_1.SelectedItem.ToString)
                Else
                    txt_L_ruikaShuryo.Text = ""
                End If
        End Select

        ' A new scale is computed only when both ends are chosen and the start is before the end;
        ' otherwise the old scale stays.
        If Check_CalcScope() = True Then
            ChangeRituX2()
        End If
    End Sub

    ''' <summary>
    ''' This runs only on the first activation. With no saved scale it recomputes the scale from
    ''' the selected range; a saved scale and page are kept.
    ''' </summary>
    Private Sub frmMascurbPrn_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        If Me.runOnce = False Then
            'マスカーブ印刷設定値があればそれで
            Me.runOnce = True
            If Check_CalcScope() = True Then
                If String.IsNullOrEmpty(Me.txtYoko.Text) Then
                    ChangeRituX2()
                Else
                    ' PageCount clears txtPage whenever the page total changes, so the saved page
                    ' number is kept here and put back afterwards.
                    Dim strPage As String = Me.txtPage.Text
                    PageCount()
                    Me.txtPage.Text = strPage
                End If
            End If
        End If
    End Sub

    Private Sub frmMascurbPrn_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        sdmCommon.WindowChenge(Me)
    End Sub

    Private Sub txtYoko_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtYoko.KeyDown
        If e.KeyCode = Keys.Enter Then
            'ページ数計算と表示
            PageCount()
        End If
    End Sub

    Private Sub txtYoko_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtYoko.Validating
        'ページ数計算と表示
        PageCount()
    End Sub

    Private Sub txtPage_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPage.Validating
        If Not String.IsNullOrEmpty(txtPage.Text) Then
            ' A page number above the computed total is cleared, which means no single page is
            ' chosen.
            If Val(txtPage.Text) > Val(txt_L_Page.Text) Then
                txtPage.Text = ""
            End If
        End If

    End Sub

    ''' <summary>
    ''' Must run before FormInitialize_Printer, because that method finds the saved stations among
    ''' the combo items added here.
    ''' </summary>
    Public Sub FormInitialize()
        '標題設定
        sdmCommon.drowPlanMode(lblSekkeisho)

        '印刷開始点と終了点の設定
        Dim connStr = sdmCommon2.makeConnDBStr("Tmp.ewj", GPath)

        '全体距離　・　最大土量　・　最小土量
        Using objConn As New System.Data.OleDb.OleDbConnection(connStr), _
         objCom As New OleDb.OleDbCommand()
            Dim objDr As OleDb.OleDbDataReader

            Dim sqlstr = ""

            'MAXとMINを一つのSQLで取得する
            sqlstr = "SELECT Max(" & "dat_JyudanRyuyo.sngRuikakyori" & ")" & " AS MAX" & "sngRuikakyori, " & _
                     "Max(" & "dat_JyudanRyuyo.sngRuikaDoryo" & ")" & " AS MAX" & "sngRuikaDoryo, " & _
                     "Min(" & "dat_JyudanRyuyo.sngRuikaDoryo" & ")" & " AS MIN" & "sngRuikaDoryo"
            sqlstr += " From dat_JyudanRyuyo"
            sqlstr += " WHERE (((dat_JyudanRyuyo.bytSekkeijyotai)=" & sdmCommon.planMode.ToString & "));"
            objCom.CommandText = sqlstr
            objCom.Connection = objConn
            objConn.Open()
            objDr = objCom.ExecuteReader()
            ' An empty table still returns one row of NULL aggregates, so the NULL test on the
            ' maximum distance leaves the labels unchanged.
            If objDr.Read() = True AndAlso IsDBNull(objDr.Item("MAXsngRuikakyori")) = False Then

                Me.txt_L_zentai.Text = CType(objDr.Item("MAXsngRuikakyori"), Single).ToString("#0.00")
                Me.txt_L_PSaidai.Text = CType(objDr.Item("MAXsngRuikaDoryo"), Single).ToString("#0.0 ")
                ' The minimum cumulative soil is shown negated, and the range is max minus min;
                ' for max 1200.0 and min -300.0 the labels show 300.0 and 1500.0.
                Me.txt_L_MSaidai.Text = (0 - CType(objDr.Item("MINsngRuikaDoryo"), Single)).ToString("#0.0 ")
                Me.txt_L_Doryo.Text = (CType(objDr.Item("MAXsngRuikaDoryo"), Single) - CType(objDr.Item("MINsngRuikaDoryo"), Single)).ToString("#0.0 ")


            End If
        End Using

        '累加距離コンボボックス
        Using objConn As New System.Data.OleDb.OleDbConnection(connStr), _
                objCom As New OleDb.OleDbCommand()
            Dim objDr As OleDb.OleDbDataReader

            Dim sqlstr = ""
            sqlstr = "SELECT dat_Sokuten.strSokutenmei, dat_Sokuten.lngJyunban"
            ' The inner join lists only stations that have a matching dat_JyudanRyuyo row for the
            ' same plan mode.
            sqlstr += " FROM dat_Sokuten INNER JOIN dat_JyudanRyuyo ON (dat_Sokuten.lngJyunban = dat_JyudanRyuyo.lngJyunban) AND (dat_Sokuten.bytSekkeijyotai = dat_JyudanRyuyo.bytSekkeijyotai)"
            sqlstr += " WHERE (((dat_Sokuten.bytSekkeijyotai)=" & sdmCommon.planMode.ToString & "))"
            ' Ordering by lngJyunban makes a combo index follow route order, which Check_CalcScope
            ' relies on when it compares indexes.
            sqlstr += " order by dat_Sokuten.lngJyunban"

            objCom.CommandText = sqlstr
            objCom.Connection = objConn
            objConn.Open()
            objDr = objCom.ExecuteReader()

            If objDr.HasRows = True Then
                Me.CSComboBox1_0.BeginUpdate()
                Me.CSComboBox1_1.BeginUpdate()

                While objDr.Read = True
                    ' Both combo boxes get identical lists, so one index means the same station in
                    ' either box.
                    Me.CSComboBox1_0.Items.Add(New sdmCommon3.gb_ComboItem("" & objDr.Item("strSokutenmei"), CType(objDr.Item("lngJyunban"), Integer)))
                    Me.CSComboBox1_1.Items.Add(New sdmCommon3.gb_ComboItem("" & objDr.Item("strSokutenmei"), CType(objDr.Item("lngJyunban"), Integer)))
                End While

                Me.CSComboBox1_0.EndUpdate()
                Me.CSComboBox1_1.EndUpdate()

            End If
        End Using

    End Sub

    ''' <summary>
    ''' Each SelectedIndex set below fires ComboBox_SelectedIndexChanged, which may run ChangeRituX2
    ''' and overwrite txtYoko and txtPage; the saved values are assigned afterwards so they win.
    ''' </summary>
    Public Sub FormInitialize_Printer()
        '保存されている印刷開始点と終了点の設定
        Dim connStr = sdmCommon2.makeConnDBStr("Tmp.ewj", GPath)

        Using objConn As New System.Data.OleDb.OleDbConnection(connStr), _
         objCom As New OleDb.OleDbCommand()
            Dim objDr As OleDb.OleDbDataReader

            Dim sqlstr = ""

            sqlstr = "SELECT dat_MPrn.*"
            sqlstr += " From dat_MPrn"
            sqlstr += " WHERE (((dat_MPrn.bytSekkeijyotai)=" & sdmCommon.planMode.ToString & "));"
            objCom.CommandText = sqlstr
            objCom.Connection = objConn
            objConn.Open()
            objDr = objCom.ExecuteReader()
            If objDr.HasRows = True Then
                ' There is at most one settings row per plan mode (SaveMprn writes just one), so
                ' only the first row is read.
                objDr.Read()

                '印刷開始時点の設定
                If IsDBNull(objDr.Item("lngStartJyunban")) = False Then
                    For iEx = 0 To Me.CSComboBox1_0.Items.Count - 1
                        ' A saved station that is no longer in the list leaves that combo box
                        ' unselected.
                        If CType(Me.CSComboBox1_0.Items(iEx), sdmCommon3.gb_ComboItem).Number = objDr.Item("lngStartJyunban") Then
                            Me.CSComboBox1_0.SelectedIndex = iEx
                            Exit For
                        End If
                    Next iEx
                End If

                '印刷終了時点の設定
                If IsDBNull(objDr.Item("lngEndJyunban")) = False Then
                    For iEx = 0 To Me.CSComboBox1_1.Items.Count - 1
                        If CType(Me.CSComboBox1_1.Items(iEx), sdmCommon3.gb_ComboItem).Number = objDr.Item("lngEndJyunban") Then
                            Me.CSComboBox1_1.SelectedIndex = iEx
                            Exit For
                        End If
                    Next iEx
                End If

                Me.txtYoko.Text = "" & objDr.Item("lngYOKO2")
                Me.txtPage.Text = "" & objDr.Item("intPage")

            End If

        End Using

    End Sub

    ''' <summary>
    ''' Updates the single row for the current plan mode, or inserts it if missing. Callers run it
    ''' only after Check_CalcScope passes, so both combo boxes have a selection.
    ''' </summary>
    Private Sub SaveMprn()
        '印刷開始点と終了点の時の設定
        Dim connStr = sdmCommon2.makeConnDBStr("Tmp.ewj", GPath)

        Using objConn As New System.Data.OleDb.OleDbConnection(connStr)
            Dim sqlstr = ""
            sqlstr = "SELECT dat_Mprn.*"
            sqlstr += " From dat_Mprn"
            sqlstr += " WHERE (((dat_Mprn.bytSekkeijyotai)=" & sdmCommon.planMode.ToString & "));"

            Using da As New OleDb.OleDbDataAdapter(sqlstr, objConn), _
                  ds As New DataSet()
                da.Fill(ds, "masPrn")
                Dim tBL As DataTable = ds.Tables("masPrn")
                Dim dRW As DataRow = Nothing
                If tBL.Rows.Count = 0 Then
                    dRW = tBL.NewRow
                    dRW.Item("bytSekkeijyotai") = sdmCommon.planMode
                Else
                    dRW = tBL.Rows(0)
                End If
                
                If Not String.IsNullOrEmpty(Me.txtYoko.Text) Then
                    dRW.Item("lngYOKO2") = CInt(Me.txtYoko.Text)
                Else
                    ' An empty scale is stored as NULL, but an empty page is stored as 0 below;
                    ' FormInitialize_Printer turns the NULL back into empty text.
                    dRW.Item("lngYOKO2") = DBNull.Value
                End If

                If Not String.IsNullOrEmpty(Me.txtPage.Text) Then
                    dRW.Item("intPage") = CShort(Me.txtPage.Text)
                Else
                    dRW.Item("intPage") = 0
                End If

                dRW.Item("strStartSokutenmei") = Me.CSComboBox1_0.SelectedItem.ToString
                dRW.Item("lngStartJyunban") = CType(Me.CSComboBox1_0.SelectedItem, sdmCommon3.gb_ComboItem).Number
               
                dRW.Item("strEndSokutenmei") = Me.CSComboBox1_1.SelectedItem.ToString
                dRW.Item("lngEndJyunban") = CType(Me.CSComboBox1_1.SelectedItem, sdmCommon3.gb_ComboItem).Number

                ' A row from NewRow stays Detached until it is added, so this test tells an insert
                ' from an update.
                If dRW.RowState = DataRowState.Detached Then '追加の場合
                    tBL.Rows.Add(dRW)
                End If

                ' The command builder creates the INSERT and UPDATE commands that da.Update needs
                ' for the SELECT above.
                Using c As New OleDb.OleDbCommandBuilder(da)
                    da.Update(tBL)
                End Using
            End Using
        End Using

    End Sub

    ''' <summary>
    ''' Gets the cumulative distance of the named station in the current plan mode as text with two
    ''' decimals, for example 120.00, or Nothing when no row matches.
    ''' </summary>
    Private Function setRuikakyori(ByVal strFind As String) As String
        Dim connStr = sdmCommon2.makeConnDBStr("Tmp.ewj", GPath)

        Using objConn As New System.Data.OleDb.OleDbConnection(connStr), _
         objCom As New OleDb.OleDbCommand()
            Dim objDr As OleDb.OleDbDataReader

            Dim sqlstr = ""

            sqlstr = "SELECT dat_JyudanRyuyo.strSokutenmei, dat_JyudanRyuyo.sngRuikakyori"
            sqlstr += " From dat_JyudanRyuyo"
            sqlstr += " Where (dat_JyudanRyuyo.bytSekkeijyotai = " & sdmCommon.planMode.ToString & ") AND (dat_JyudanRyuyo.strSokutenmei = ?)"
            sqlstr += " ORDER BY dat_JyudanRyuyo.strSokutenmei;"
            objCom.CommandText = sqlstr
            objCom.Connection = objConn
            ' OleDb binds parameters by position to the ?, so the name given here does not matter.
            objCom.Parameters.AddWithValue("@strSokutenmei", If(strFind, ""))
            objConn.Open()
            objDr = objCom.ExecuteReader()
            If objDr.HasRows = True Then
                objDr.Read()

                setRuikakyori = CType(objDr.Item("sngruikakyori"), Single).ToString("#0.00")
            Else
                setRuikakyori = Nothing
            End If

        End Using


    End Function

    ''' <summary>
    ''' True only when both ends have a non-empty selection and the start index is strictly below
    ''' the end index; choosing the same station for both ends fails.
    ''' </summary>
    Private Function Check_CalcScope() As Boolean
        If IsNothing(Me.CSComboBox1_0.SelectedItem) Then
            Return False
        Else
            If Me.CSComboBox1_0.SelectedItem.ToString = "" Then
                Return False
            End If
        End If

        If IsNothing(Me.CSComboBox1_1.SelectedItem) Then
            Return False
        Else
            If String.IsNullOrEmpty(Me.CSComboBox1_1.SelectedItem.ToString) Then
                Return False
            End If
        End If

        If Me.CSComboBox1_0.SelectedIndex >= Me.CSComboBox1_1.SelectedIndex Then
            Return False
        End If


        Return True
    End Function

    Private Sub ChangeRituX2()
        'かなり無理矢理
        Dim intOneMeter As Integer = 567 * 24 '300DPIの場合は"2844"100DPIの場合は"947" "567" = 0.001 * 1440 / 2.54 * 100 (2.54cm = 1 inches)
        Dim intkyori As Integer '印刷開始点と終了点の累加距離差

        ' The difference is in hundredths of the distance unit and rounded to Integer. With a
        ' start of 0.00 and an end of 120.00 it is 12000, times 567 gives 6804000, and divided by
        ' 13608 gives 500.
        intkyori = CDbl(Val(Me.txt_L_ruikaShuryo.Text)) * 100
        intkyori = intkyori - CDbl(Val(Me.txt_L_ruikaKaishi.Text)) * 100

        ' The product must fit in an Integer, which holds only for differences up to about 3787449
        ' hundredths.
        intkyori = intkyori * 567

        ' The 567 factors cancel, so the result is the hundredths difference divided by 24 and
        ' rounded to an Integer.
        intkyori = intkyori / intOneMeter

        ' The same value becomes both the reference width and the default scale, so the range fits
        ' on one page.
        Me.txt_L_sansho.Text = intkyori

        Me.txtYoko.Text = intkyori

        Me.txt_L_Page.Text = "1"
        Me.txtPage.Text = ""
    End Sub

	''' <summary>
	''' Sets the page total to the ceiling of the reference width over the scale. With a width of
	''' 500 and a scale of 120, Int gives 4, and the remainder 20 adds one page, so the total is 5.
	''' </summary>
	Private Sub PageCount()
		
		Dim intpage As Object
		
		
		If Not String.IsNullOrEmpty(Me.txtYoko.Text) AndAlso Val(Me.txtYoko.Text) <> 0 Then
			'空白にしないとラベルの設定から再表示するため
			
			intpage = Int(Val(Me.txt_L_sansho.Text) / Val(Me.txtYoko.Text))
			
			If Val(Me.txt_L_sansho.Text) Mod Val(Me.txtYoko.Text) > 0 Then
				intpage = intpage + 1
			End If
			
			' The chosen page is cleared only when the total really changes, so a chosen page
			' survives a recalculation that gives the same total.
			If Me.txt_L_Page.Text <> CStr(intpage) Then
				
				Me.txt_L_Page.Text = CStr(intpage)
				Me.txtPage.Text = ""
				
			End If
		Else
			' An empty or zero scale falls back to the reference value, which always fits on one page.
			Me.txtYoko.Text = Me.txt_L_sansho.Text
			Me.txt_L_Page.Text = "1"
		End If
		
	End Sub
	
	Private Sub frmMascurbPrn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		FormInitialize()
        ' Runs after FormInitialize so that the saved stations can be matched to combo items.
        FormInitialize_Printer()
        sdmCommon.WindowPOsi(Me)
		' Cleared here so the first Activated event runs the scale and page setup once the saved
		' values are in place.
		runOnce = False
		
        sdmCommon3.gb_SetHandler(Me.txtYoko, sdmCommon3.Con_Enum_Control_Ptn.Text_Code_N, 7)
		sdmCommon3.gb_SetHandler(Me.txtPage, sdmCommon3.Con_Enum_Control_Ptn.Text_Code_N, 3)

		
	End Sub
End Class
