' Edits, for each station (測点) of the current plan mode, an area (断面積) value and an eccentric
' distance (偏心距離) value for every work type and Doshitu column. These values are stored in
' dat_Danmenseki and dat_Henshin of the Tmp.ewj database. Load reads the Doshitu entries, the work
' types and the stations into arrays and the grid, and keeps every station's values in two
' in-memory DataTables, while the grid shows only one station at a time. Changing station or mode
' first writes the grid back into the table of the mode being left (loDataMerge) and then redraws
' from a table (loDispGrid), so that order must hold. Cell locking comes from per-work-type flags
' in area mode and from which area cells hold values in eccentric mode. Saving deletes and
' rewrites every row of the plan mode in both tables, restoring strMaeData from the rows loaded at
' start.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Friend Class frmSokutenD
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One Doshitu entry of StrDoshitu. ID is bytDoshituID, or 0 for the leading entry added when
    ''' PFlag is set. The array index plus 4 is the entry's grid column, and Names is that column's
    ''' caption.
    ''' </summary>
    Private Structure PStr
        Dim Jyun As Integer
        Dim ID As Integer
        Dim Names As String
    End Structure


    ''' <summary>
    ''' One dat_Sokuten row. Jyun (lngJyunban) is the key under which the value tables store this
    ''' station's values. Hankei is copied into the 曲線半径 column in eccentric mode.
    ''' </summary>
    Private Structure SStr
        Dim Jyun As Long
        Dim Names As String
        Dim Tankyo As String
        Dim Hankei As String
    End Structure

    ''' <summary>
    ''' True when at least one Doshitu row exists and some dat_Kosyu row of the plan mode has every
    ''' strS1..strSn equal to '2'. It adds a leading StrDoshitu entry, which shifts every real
    ''' Doshitu entry up by one index.
    ''' </summary>
    Private PFlag As Boolean
    ''' <summary>
    ''' 0 shows and edits loDT_Dan (area) values; 1 shows and edits loDT_Hen (eccentric) values.
    ''' </summary>
    Private PSwitch As Short
    ''' <summary>
    ''' While 0, FormClosing cancels the close and reroutes it to the cancel button. The save and
    ''' cancel handlers set it to 1 around their own Close call.
    ''' </summary>
    Private FormCloseMode As Integer = 0
    ''' <summary>
    ''' Set by any grid edit. While False, cancel closes without asking.
    ''' </summary>
    Private isUpdate As Boolean = False
    Private StrDoshitu() As PStr
    Private StrSokuten() As SStr
    Private loKoushuCnt As Integer
    Private loDosituCnt As Integer
    ''' <summary>
    ''' Working tables holding every station's values. Only the shown station is also in the grid,
    ''' and it reaches these tables through loDataMerge.
    ''' </summary>
    Private loDT_Dan As DataTable
    Private loDT_Hen As DataTable
    ''' <summary>
    ''' Snapshots of strMaeData taken at load. They are used for red highlighting and are copied
    ''' back into the working tables on save.
    ''' </summary>
    Private loDT_DanMae As DataTable
    Private loDT_HenMae As DataTable
    Private loFlg As Boolean = False
    ''' <summary>
    ''' Lock flags in grid row order. Column k+2 gates grid column k+4 in area mode, and only "1"
    ''' leaves a cell editable.
    ''' </summary>
    Private loDT_DLock As DataTable
    Private loDT_HLock As DataTable
    ''' <summary>
    ''' Built for one station by loDanDT_Lock. It holds "1" where an area value exists and gates the
    ''' eccentric cells.
    ''' </summary>
    Private loDT_DanCeck As DataTable

    ''' <summary>
    ''' A close from the title bar (FormCloseMode 0) is cancelled and replaced by a click on the
    ''' cancel button. That handler closes again with FormCloseMode 1, which lands in the Else
    ''' branch. When isAbort is True the close goes straight through.
    ''' </summary>
    Private Sub frmSokutenD_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If FormCloseMode = 0 AndAlso isAbort = False Then
            If Me.Visible = False Then Me.Visible = True
            Me.btnキャンセル.PerformClick()
            e.Cancel = True
        Else
            WindowChenge(Me)
        End If
    End Sub

    ''' <summary>
    ''' Order matters here. StrDoshitu must exist before the captions and the lock table are made,
    ''' and the grid rows must exist before the first station's values are placed. Binding stays
    ''' suspended while rows are added one by one.
    ''' </summary>
    Private Sub frmSokutenD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call drowPlanMode(Me.lblMode)

        TDBGrid1.SetDataBinding()
        TDBGrid2.SetDataBinding()
        TDBGrid1.SuspendBinding()
        TDBGrid2.SuspendBinding()

        ' The form starts in area mode.
        PSwitch = 0

        Dim wkCn1 As New OleDbConnection
        Dim wkCm1 As New OleDbCommand
        Dim wkDr1 As OleDbDataReader
        Dim wkSQLstr As String
        Dim wkDosituCnt As Short
        Dim wkKoushuCnt As Short
        Dim wkCount As Short
        wkCn1 = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        wkCn1.Open()
        wkCm1 = wkCn1.CreateCommand()
        ' This first pass over dat_Doshitu only counts rows. The count decides how many strS
        ' columns the later queries name.
        wkSQLstr = "SELECT dat_Doshitu.* From dat_Doshitu Where (((dat_Doshitu.bytSekkeijyotai) = " & planMode & ")) ORDER BY dat_Doshitu.bytDkbn , dat_Doshitu.bytDoshituJyun;"
        wkCm1.CommandText = wkSQLstr
        wkDr1 = wkCm1.ExecuteReader(CommandBehavior.SingleResult)
        If wkDr1.HasRows Then
            Do While wkDr1.Read()
                wkDosituCnt += 1
            Loop
        Else
            wkDosituCnt = 0
        End If
        wkDr1.Close()

        loDosituCnt = wkDosituCnt

        ' Builds the all-'2' filter. With 3 Doshitu rows it appends AND ((dat_Kosyu.strS1)='2')
        ' AND ((dat_Kosyu.strS2)='2') AND ((dat_Kosyu.strS3)='2'). With 0 rows only the plan mode
        ' filters, which is why PFlag also requires a nonzero count.
        wkSQLstr = "SELECT dat_Kosyu.* From dat_Kosyu WHERE (((dat_Kosyu.bytSekkeijyotai)=" & planMode & ")"
        For wkCount = 1 To wkDosituCnt
            wkSQLstr = wkSQLstr & " AND ((dat_Kosyu.strS" & wkCount & ")='2')"
        Next
        wkSQLstr = wkSQLstr & ");"
        wkCm1.CommandText = wkSQLstr
        wkDr1 = wkCm1.ExecuteReader(CommandBehavior.SingleResult)
        If wkDosituCnt <> 0 And wkDr1.HasRows = True Then
            PFlag = True
        End If
        wkDr1.Close()

        wkSQLstr = "SELECT dat_KeisanJyoken.* From dat_KeisanJyoken WHERE dat_KeisanJyoken.bytSekkeijyotai=" & planMode.ToString & ";"
        wkCm1.CommandText = wkSQLstr
        wkDr1 = wkCm1.ExecuteReader(CommandBehavior.SingleResult)
        ' Only the first dat_KeisanJyoken row is read. blnHenshin False disables the eccentric
        ' button, and with no row the button keeps its designed state.
        If wkDr1.HasRows Then
            wkDr1.Read()
            If wkDr1("blnHenshin") = False Then
                btn偏心距離.Enabled = False
            End If
        End If
        wkDr1.Close()

        wkCn1.Close()
        wkCn1.Dispose()

        wkCn1 = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        wkCn1.Open()
        wkCm1 = wkCn1.CreateCommand()
        wkSQLstr = "SELECT dat_Doshitu.* From dat_Doshitu Where (((dat_Doshitu.bytSekkeijyotai) = " & planMode & ")) ORDER BY dat_Doshitu.bytDkbn , dat_Doshitu.bytDoshituJyun;"
        wkCm1.CommandText = wkSQLstr
        wkDr1 = wkCm1.ExecuteReader(CommandBehavior.SingleResult)

        ' The second pass fills StrDoshitu in dat_Doshitu order. Example: with PFlag True and two
        ' Doshitu rows, index 0 is the fixed entry with ID 0 and indices 1 and 2 hold the rows,
        ' each with Jyun equal to its index.
        If wkDr1.HasRows Then
            If wkDosituCnt = 0 Then
                ReDim StrDoshitu(0)
            Else
                wkCount = 0
                If PFlag = True Then
                    ReDim StrDoshitu(0)
                    StrDoshitu(wkCount).Jyun = 0
                    StrDoshitu(wkCount).ID = 0
                    StrDoshitu(wkCount).Names = "数値"
                    wkCount = wkCount + 1
                End If
                Do While wkDr1.Read()
                    ReDim Preserve StrDoshitu(wkCount)
                    StrDoshitu(wkCount).Jyun = wkCount
                    StrDoshitu(wkCount).ID = wkDr1("bytDoshituID")
                    StrDoshitu(wkCount).Names = wkDr1("strDoshituNameS")
                    wkCount = wkCount + 1
                Loop
                wkDr1.Close()

            End If

            wkDr1.Close()
        End If
        wkCn1.Close()
        wkCn1.Dispose()

        ' TDBGrid2 gets a single row of Doshitu names. TDBGrid1 value column i+4 gets the same
        ' name as caption, and later code addresses value cells by that name.
        TDBGrid2.Rows.Add()
        For i As Integer = 0 To UBound(StrDoshitu)
            TDBGrid2(0, i) = StrDoshitu(i).Names
            TDBGrid1.Columns(i + 4).Caption = StrDoshitu(i).Names
        Next

        wkCn1 = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        wkCn1.Open()
        wkCm1 = wkCn1.CreateCommand()
        wkSQLstr = "SELECT dat_Kosyu.* From dat_Kosyu Where (((dat_Kosyu.bytSekkeijyotai) = " & planMode & ")) ORDER BY dat_Kosyu.intKosyuJyun, dat_Kosyu.intKosyuID;"
        wkCm1.CommandText = wkSQLstr
        wkDr1 = wkCm1.ExecuteReader(CommandBehavior.SingleResult)

        If wkDr1.HasRows Then
            wkKoushuCnt = 0
            Do While wkDr1.Read()
                wkKoushuCnt += 1
            Loop
        Else
            wkKoushuCnt = 0
        End If
        wkDr1.Close()

        Dim wkSokutenCount As Integer = 0

        wkSQLstr = "SELECT dat_Sokuten.* From dat_Sokuten Where (((dat_Sokuten.bytSekkeijyotai) = " & planMode & ")) ORDER BY dat_Sokuten.lngJyunban , dat_Sokuten.strSokutenmei;"
        wkCm1.CommandText = wkSQLstr
        wkDr1 = wkCm1.ExecuteReader(CommandBehavior.SingleResult)
        ' Stations are sorted by lngJyunban, then by name. The scroll bar Value indexes
        ' StrSokuten, and Tag holds the lngJyunban of the station that the next merge writes back,
        ' here the first station.
        If wkDr1.HasRows Then
            Do While wkDr1.Read()
                ReDim Preserve StrSokuten(wkSokutenCount)
                StrSokuten(wkSokutenCount).Jyun = wkDr1("lngJyunban")
                StrSokuten(wkSokutenCount).Names = wkDr1("strSokutenmei")
                StrSokuten(wkSokutenCount).Tankyo = wkDr1("strTankyo")
                StrSokuten(wkSokutenCount).Hankei = wkDr1("intHankei")
                wkSokutenCount += 1
            Loop
            wkDr1.Close()

            '設定
            lbl全測点数.Text = wkSokutenCount
            Scr測点移動.Maximum = wkSokutenCount + 2
            'ラベルに配列の番号を格納
            Scr測点移動.Tag = CInt(StrSokuten(0).Jyun)
            lbl現測点順番.Text = StrSokuten(0).Jyun
            lbl現測点名.Text = StrSokuten(0).Names
            ' The name turns red unless, after trimming, uppercasing and narrowing, it begins with
            ' "NO.". A name such as no.5 therefore stays black.
            If InStr(1, StrConv(Trim(StrSokuten(0).Names), VbStrConv.Uppercase Or VbStrConv.Narrow), "NO.", CompareMethod.Text) <> 1 Then
                lbl現測点名.ForeColor = Color.Red
            Else
                lbl現測点名.ForeColor = Color.Black
            End If
        End If
        wkCn1.Close()
        wkCn1.Dispose()

        wkCn1 = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        wkCn1.Open()
        wkCm1 = wkCn1.CreateCommand()
        wkSQLstr = "SELECT dat_Kosyu.* From dat_Kosyu Where (((dat_Kosyu.bytSekkeijyotai) = " & planMode & ")) ORDER BY dat_Kosyu.intKosyuJyun, dat_Kosyu.intKosyuID;"
        wkCm1.CommandText = wkSQLstr
        wkDr1 = wkCm1.ExecuteReader(CommandBehavior.SingleResult)
        ' Grid rows follow intKosyuJyun, then intKosyuID, the same order used by
        ' loMakeDataTabale_DM. Grid row n and lock-table row n therefore describe the same work
        ' type.
        If wkDr1.HasRows = True Then
            wkCount = 0
            Do While wkDr1.Read()
                TDBGrid1.Rows.Add()
                TDBGrid1(wkCount, "順番") = CStr(wkDr1("intKosyuJyun"))
                TDBGrid1(wkCount, "工種番号") = wkDr1("intKosyuID")
                TDBGrid1(wkCount, "精度") = wkDr1("strSeido")
                TDBGrid1(wkCount, "工種名") = wkDr1("strKosyuName")
                wkCount = wkCount + 1
            Loop
            loKoushuCnt = wkCount
        End If
        wkDr1.Close()

        Dim loDT_DanWork As DataTable = New DataTable
        Dim loDT_HenWork As DataTable = New DataTable

        Call lo_Danmenseki(loDT_DanWork)
        Call lo_Hensinkyori(loDT_HenWork)

        Dim loDosituID As Integer = 0
        Dim loKoushu2 As Integer = 0

        ' Places the first station's area values. The Doshitu index comes from intDoshituID and
        ' the grid row from intKosyuID, and the cell is addressed by the Doshitu name used as
        ' column caption.
        For loCount As Integer = 0 To loDT_DanWork.Rows.Count - 1
            If StrSokuten(0).Jyun = loDT_DanWork.Rows(loCount)("lngJyunban") Then
                For ctrSokusyu As Integer = 0 To UBound(StrDoshitu)
                    If StrDoshitu(ctrSokusyu).ID = loDT_DanWork.Rows(loCount)("intDoshituID") Then
                        loDosituID = ctrSokusyu
                        Exit For
                    End If
                Next

                For ctrKousyu As Integer = 0 To TDBGrid1.RowCount - 1
                    If TDBGrid1(ctrKousyu, "工種番号") = loDT_DanWork.Rows(loCount)("intKosyuID") Then
                        loKoushu2 = ctrKousyu
                        Exit For
                    End If
                Next

                TDBGrid1(loKoushu2, StrDoshitu(loDosituID).Names) = loDT_DanWork.Rows(loCount)("strDanmenseki")

            End If
        Next

        
        wkCm1.Dispose()
        wkCn1.Close()
        wkCn1.Dispose()


        'データテーブルコピー
        loDT_Dan = loDT_DanWork.Copy
        loDT_Hen = loDT_HenWork.Copy

        'DataBinding再開
        TDBGrid1.ResumeBinding()
        TDBGrid2.ResumeBinding()

        'tdbgridの詳細設定を行う（共通）
        Call tdbgSetCommonProperty_referenceGrid(TDBGrid1, 0)
        TDBGrid1.AllowUpdate = True
        TDBGrid1.Splits(0).DisplayColumns(0).Style.BackColor = EW_Gray2
        '工種グリッドのカラムを非表示
        For Position As Short = UBound(StrDoshitu) + 1 To 7
            TDBGrid1.Splits(0).DisplayColumns(Position + 4).Visible = False
            TDBGrid2.Splits(0).DisplayColumns(Position).Visible = False
        Next
        TDBGrid1.Splits(0).DisplayColumns("精度").Visible = False
        TDBGrid1.Splits(0).DisplayColumns("工種番号").Visible = False
        TDBGrid1.Splits(0).DisplayColumns("曲線半径").Visible = False
        '並べ替えをNG
        TDBGrid1.AllowSort = False
        TDBGrid2.AllowSort = False

        TDBGrid1.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRowRaiseCell

        'TDBGrid移動制御
        TDBGrid1.DirectionAfterEnter = 1
        TDBGrid1.WrapCellPointer = True

        ' Runs after StrDoshitu and the grid rows are final, because loMakeDataTabale_DM names its
        ' columns after StrDoshitu and its rows must line up with the grid rows.
        Call lo_DanMaedata()
        Call lo_HenMaedata()
        Call loMakeDataTabale_DM()

        Call WindowPOsi(Me)

    End Sub

    ''' <summary>
    ''' Clicking 断面積 applies the area-mode styling and redraw. Its merge writes the first station's
    ''' grid values, as just loaded, back into loDT_Dan.
    ''' </summary>
    Private Sub frmSokutenD_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ''メニューバーを再表示
        frmMother.MainMenu1.Visible = False
        frmMother.MainMenu1.Visible = True

        btn断面積.PerformClick()

        Scr測点移動.Focus()

        Me.TDBGrid1.Col = 4
        Me.TDBGrid1.Focus()
    End Sub
    ''' <summary>
    ''' Fills the caller's table with every dat_Danmenseki row of the plan mode for all stations,
    ''' plus intKosyuJyun from the join. Rows whose work type has no dat_Kosyu row are dropped by
    ''' the inner join. The columns filled here are the ones loDataMerge writes.
    ''' </summary>
    Private Sub lo_Danmenseki(ByRef wkDT As DataTable)
        Dim l_db_cn As New OleDbConnection
        Dim l_db_cm As New OleDbCommand
        Dim l_db_da As New OleDbDataAdapter
        Dim l_sql_str As String

        l_db_cn = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        l_db_cn.Open()
        l_db_cm = l_db_cn.CreateCommand()
        l_sql_str = "SELECT dat_Danmenseki.*, dat_Kosyu.intKosyuJyun FROM dat_Kosyu INNER JOIN dat_Danmenseki ON (dat_Kosyu.bytSekkeijyotai = dat_Danmenseki.bytSekkeijyotai) AND (dat_Kosyu.intKosyuID = dat_Danmenseki.intKosyuID) Where (((dat_Danmenseki.bytSekkeijyotai) = " & planMode & ")) ORDER BY dat_Kosyu.intKosyuJyun;"
        l_db_cm.CommandText = l_sql_str
        l_db_da = New OleDbDataAdapter(l_db_cm)
        wkDT.Clear()

        l_db_da.Fill(wkDT)

        l_db_da.Dispose()
        l_db_cm.Dispose()

        l_db_cn.Close()
        l_db_cn.Dispose()

    End Sub

    ''' <summary>
    ''' Uses the same join as lo_Danmenseki but keeps only the key columns and strMaeData. The
    ''' result is stored in loDT_DanMae and is not changed afterwards.
    ''' </summary>
    Private Sub lo_DanMaedata()
        Dim loDB_cn As New OleDbConnection
        Dim loDB_cm As New OleDbCommand
        Dim loDB_Da As New OleDbDataAdapter
        Dim loSQL_Str As String
        Dim wkDT As New DataTable

        loDB_cn = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        loDB_cn.Open()
        loDB_cm = loDB_cn.CreateCommand()
        loSQL_Str = "SELECT dat_Danmenseki.bytSekkeijyotai ,dat_Danmenseki.lngJyunban ,dat_Danmenseki.intKosyuID ,dat_Danmenseki.intDoshituID ,dat_Danmenseki.strMaeData ,dat_Kosyu.intKosyuJyun FROM dat_Kosyu INNER JOIN dat_Danmenseki ON (dat_Kosyu.bytSekkeijyotai = dat_Danmenseki.bytSekkeijyotai) AND (dat_Kosyu.intKosyuID = dat_Danmenseki.intKosyuID) Where (((dat_Danmenseki.bytSekkeijyotai) = " & planMode & ")) ORDER BY dat_Kosyu.intKosyuJyun;"
        loDB_cm.CommandText = loSQL_Str
        loDB_Da = New OleDbDataAdapter(loDB_cm)
        wkDT.Clear()

        loDB_Da.Fill(wkDT)
        loDB_Da.Dispose()

        loDT_DanMae = wkDT.Copy

        loDB_cm.Dispose()

        loDB_cn.Close()
        loDB_cn.Dispose()

    End Sub
    ''' <summary>
    ''' The dat_Henshin counterpart of lo_Danmenseki, filling the caller's table for all stations of
    ''' the plan mode.
    ''' </summary>
    Private Sub lo_Hensinkyori(ByRef wkDT As DataTable)
        Dim l_db_cn As New OleDbConnection
        Dim l_db_cm As New OleDbCommand
        Dim l_db_da As New OleDbDataAdapter
        Dim l_sql_str As String

        l_db_cn = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        l_db_cn.Open()
        l_db_cm = l_db_cn.CreateCommand()
        l_sql_str = "SELECT dat_Henshin.*, dat_Kosyu.intKosyuJyun FROM dat_Kosyu INNER JOIN dat_Henshin ON (dat_Kosyu.intKosyuID = dat_Henshin.intKosyuID) AND (dat_Kosyu.bytSekkeijyotai = dat_Henshin.bytSekkeijyotai) Where (((dat_Henshin.bytSekkeijyotai) = " & planMode & ")) ORDER BY dat_Kosyu.intKosyuJyun;"
        l_db_cm.CommandText = l_sql_str
        l_db_da = New OleDbDataAdapter(l_db_cm)
        wkDT.Clear()

        l_db_da.Fill(wkDT)
        l_db_da.Dispose()

        l_db_cm.Dispose()

        l_db_cn.Close()
        l_db_cn.Dispose()

    End Sub

    ''' <summary>
    ''' The dat_Henshin counterpart of lo_DanMaedata, stored in loDT_HenMae.
    ''' </summary>
    Private Sub lo_HenMaedata()
        Dim loDB_cn As New OleDbConnection
        Dim loDB_cm As New OleDbCommand
        Dim loDB_Da As New OleDbDataAdapter
        Dim loSQL_Str As String
        Dim wkDT As New DataTable

        loDB_cn = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        loDB_cn.Open()
        loDB_cm = loDB_cn.CreateCommand()
        loSQL_Str = "SELECT dat_Henshin.bytSekkeijyotai ,dat_Henshin.lngJyunban ,dat_Henshin.intKosyuID ,dat_Henshin.intDoshituID ,dat_Henshin.strMaeData ,dat_Kosyu.intKosyuJyun FROM dat_Kosyu INNER JOIN dat_Henshin ON (dat_Kosyu.intKosyuID = dat_Henshin.intKosyuID) AND (dat_Kosyu.bytSekkeijyotai = dat_Henshin.bytSekkeijyotai) Where (((dat_Henshin.bytSekkeijyotai) = " & planMode & ")) ORDER BY dat_Kosyu.intKosyuJyun;"
        loDB_cm.CommandText = loSQL_Str
        loDB_Da = New OleDbDataAdapter(loDB_cm)
        wkDT.Clear()

        loDB_Da.Fill(wkDT)
        loDB_Da.Dispose()

        loDT_HenMae = wkDT.Copy

        loDB_cm.Dispose()

        loDB_cn.Close()
        loDB_cn.Dispose()

    End Sub

    ''' <summary>
    ''' Both option buttons share this handler, and sender decides the Enter direction.
    ''' </summary>
    Private Sub opt横_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opt縦.Click, opt横.Click

        Select Case True
            Case sender Is Me.opt横
                Me.TDBGrid1.DirectionAfterEnter = 1     '次の列へ
            Case sender Is Me.opt縦
                Me.TDBGrid1.DirectionAfterEnter = 2     '次の行へ
        End Select
        Me.TDBGrid1.Focus()
    End Sub


	''' <summary>
	''' Value is the 0-based index into StrSokuten, and the shown number is Value+1. The steps run
	''' in this order: update the labels, save the station being left, redraw the new one, refresh
	''' the eccentric lock table, then move Tag.
	''' </summary>
	Private Sub Scr測点移動_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Scr測点移動.Scroll

        lbl現測点名.Text = StrSokuten(Scr測点移動.Value).Names
        If InStr(1, StrConv(Trim(StrSokuten(Scr測点移動.Value).Names), VbStrConv.Uppercase Or VbStrConv.Narrow), "NO.", CompareMethod.Text) <> 1 Then
            lbl現測点名.ForeColor = Color.Red
        Else
            lbl現測点名.ForeColor = Color.Black
        End If
        lbl現測点順番.Text = Scr測点移動.Value + 1

        'データマージ
        Call loDataMerge(Scr測点移動.Tag)

        '再表示
        Call loDispGrid()

        ' In eccentric mode the area-availability table is rebuilt for the new station when row 0
        ' has a nonzero radius. loDispGrid copies the same Hankei into every row, so row 0 stands
        ' for all rows.
        If PSwitch = 1 Then

            If Not IsDBNull(TDBGrid1(0, "曲線半径")) Then
                If TDBGrid1(0, "曲線半径").ToString <> "" Then
                    If Not TDBGrid1(0, "曲線半径") = 0 Then
                        Call loDanDT_Lock(Scr測点移動.Value + 1)
                    End If
                End If
            End If

        End If
        'カレント測点
        Scr測点移動.Tag = Scr測点移動.Value + 1
    End Sub

    ''' <summary>
    ''' Replaces every row of one station in the table of the current mode with the grid's non-empty
    ''' value cells. wkDT refers to the working table itself, not a copy, so the removals act on
    ''' loDT_Dan or loDT_Hen directly.
    ''' </summary>
    Private Sub loDataMerge(ByVal wkSokuJun As Integer)
        Dim wkDT As DataTable = New DataTable

        If PSwitch = 0 Then
            wkDT = loDT_Dan
        Else
            wkDT = loDT_Hen
        End If

        ' The For bound is fixed at entry, so after a removal ctr is stepped back and the loop
        ' exits once the last remaining row is checked. Example: with 3 rows where rows 0 and 2
        ' match, row 0 is removed (ctr -1), old row 1 is kept (ctr 0), old row 2 is removed (ctr 0
        ' = last index), and the loop exits.
        For ctr As Integer = 0 To wkDT.Rows.Count - 1
            If wkSokuJun = CLng(wkDT.Rows(ctr)("lngJyunban")) Then
                wkDT.Rows.RemoveAt(ctr)
                ctr = ctr - 1
            End If

            If ctr = wkDT.Rows.Count - 1 Then
                Exit For
            End If
        Next

        ' Each non-empty value cell becomes one row, and empty cells add nothing. Clearing a cell
        ' therefore removes that value from the table, and from the database on save.
        For i As Integer = 0 To Me.TDBGrid1.RowCount - 1
            For j As Integer = 4 To UBound(StrDoshitu) + 4
                If IsDBNull(Me.TDBGrid1(i, j)) = False AndAlso Not Me.TDBGrid1(i, j).ToString = "" Then
                    wkDT.Rows.Add()
                    wkDT.Rows(wkDT.Rows.Count - 1)("bytSekkeijyotai") = planMode
                    wkDT.Rows(wkDT.Rows.Count - 1)("lngJyunban") = wkSokuJun
                    wkDT.Rows(wkDT.Rows.Count - 1)("intKosyuID") = Me.TDBGrid1(i, "工種番号")
                    wkDT.Rows(wkDT.Rows.Count - 1)("intDoshituID") = StrDoshitu(j - 4).ID
                    If PSwitch = 0 Then
                        wkDT.Rows(wkDT.Rows.Count - 1)("strDanmenseki") = Me.TDBGrid1(i, StrDoshitu(j - 4).Names)
                    Else
                        wkDT.Rows(wkDT.Rows.Count - 1)("ｓtrHenshin") = Me.TDBGrid1(i, StrDoshitu(j - 4).Names)
                    End If
                    wkDT.Rows(wkDT.Rows.Count - 1)("intKosyuJyun") = Me.TDBGrid1(i, "順番")
                End If
            Next
        Next

        ' The copy is taken before Clear. wkDT still refers to the previous table object, so
        ' clearing it leaves the new working table intact.
        If PSwitch = 0 Then
            loDT_Dan = wkDT.Copy
        Else
            loDT_Hen = wkDT.Copy
        End If

        wkDT.Rows.Clear()

    End Sub

    ''' <summary>
    ''' Redraws the grid for the station at the scroll position. It blanks every value cell and the
    ''' radius, sets the radius to the station's Hankei in eccentric mode, then fills the cells from
    ''' the mode's table.
    ''' </summary>
    Private Sub loDispGrid()
        Dim wkDT As DataTable = New DataTable
        Dim wkDosituPos As Integer = 0
        Dim wkKoushuPos As Integer = 0

        If PSwitch = 0 Then
            wkDT = loDT_Dan
        Else
            wkDT = loDT_Hen
        End If


        For i As Integer = 0 To Me.TDBGrid1.RowCount - 1
            For j As Integer = 4 To UBound(StrDoshitu) + 4
                If IsDBNull(Me.TDBGrid1(i, j)) = False AndAlso Me.TDBGrid1(i, j).ToString <> "" Then
                    Me.TDBGrid1(i, j) = ""
                End If
            Next

            Me.TDBGrid1(i, "曲線半径") = ""

            If PSwitch = 1 Then
                Me.TDBGrid1(i, "曲線半径") = StrSokuten(Scr測点移動.Value).Hankei
            End If

        Next

        ' Rows of other stations are skipped. Matching rows are placed by Doshitu ID and work-type
        ' ID, as in Load.
        For ctr As Integer = 0 To wkDT.Rows.Count - 1
            If StrSokuten(Scr測点移動.Value).Jyun = wkDT.Rows(ctr)("lngJyunban") Then
                For ctrSokusyu As Integer = 0 To UBound(StrDoshitu)
                    If StrDoshitu(ctrSokusyu).ID = wkDT.Rows(ctr)("intDoshituID") Then
                        wkDosituPos = ctrSokusyu
                        Exit For
                    End If
                Next
                For ctrKousyu As Integer = 0 To Me.TDBGrid1.RowCount - 1
                    If Me.TDBGrid1(ctrKousyu, "工種番号") = wkDT.Rows(ctr)("intKosyuID") Then
                        wkKoushuPos = ctrKousyu
                        Exit For
                    End If
                Next
                If PSwitch = 0 Then
                    Me.TDBGrid1(wkKoushuPos, StrDoshitu(wkDosituPos).Names) = wkDT.Rows(ctr)("strDanmenseki")
                Else
                    Me.TDBGrid1(wkKoushuPos, StrDoshitu(wkDosituPos).Names) = wkDT.Rows(ctr)("ｓtrHenshin")
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' The merge runs while PSwitch still names the mode being left, so the grid values go into
    ''' that mode's table before the switch and redraw.
    ''' </summary>
    Private Sub btn断面積_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn断面積.Click

        '断面積表示
        '変更切替用データのマージ
        Call loDataMerge(Scr測点移動.Tag)

        PSwitch = 0

        lbl断面積.Visible = True
        lbl偏心距離.Visible = False

        btn断面積.BackColor = Color.Yellow
        btn偏心距離.BackColor = Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))

        Call loDispGrid()

        Me.TDBGrid1.Focus()

    End Sub

    ''' <summary>
    ''' Merges into the table of the mode being left before switching, as in btn断面積_Click.
    ''' </summary>
    Private Sub btn偏心距離_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn偏心距離.Click

        '偏心距離表示
        '変更切替用データのマージ
        Call loDataMerge(Scr測点移動.Tag)

        PSwitch = 1

        lbl断面積.Visible = False
        lbl偏心距離.Visible = True

        btn断面積.BackColor = Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        btn偏心距離.BackColor = Color.Yellow

        Call loDispGrid()

        ' Rebuilds loDT_DanCeck for the current station from loDT_DanMae's sibling loDT_Dan, which
        ' the merge above has just updated. FetchCellStyle only builds it when it is still
        ' Nothing, so this call is what refreshes it.
        If IsDBNull(TDBGrid1(0, "曲線半径")) = False Then
            If TDBGrid1(0, "曲線半径").ToString <> "" Then
                If Not TDBGrid1(0, "曲線半径") = 0 Then
                    Call loDanDT_Lock(Scr測点移動.Value + 1)
                End If
            End If
        End If

        Me.TDBGrid1.Focus()

    End Sub

	Private Sub btn終了_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn終了.Click
        Dim l_sql_str As String

        ' Nothing is written unless Yes is chosen.
        If MsgBoxResult.Yes = MsgBox("測点毎断面積入力を（更新）保存し終了します。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) Then
            Dim l_db_cn As New OleDbConnection
            Dim l_db_cm As New OleDbCommand

            Cursor.Current = Windows.Forms.Cursors.WaitCursor
            ' The label text is the shown station number (Value+1) and is converted to Integer
            ' implicitly, so the grid is saved under that number.
            Call loDataMerge(lbl現測点順番.Text)

            '----  変更前データのクリア
            For ctr As Integer = 0 To loDT_Dan.Rows.Count - 1
                If IsDBNull(loDT_Dan.Rows(ctr)("strMaeData")) = False Then
                    If Not loDT_Dan.Rows(ctr)("strMaeData") = "" Then
                        loDT_Dan.Rows(ctr)("strMaeData") = ""
                    End If
                End If
            Next

            For ctr2 As Integer = 0 To loDT_Hen.Rows.Count - 1
                If IsDBNull(loDT_Hen.Rows(ctr2)("strMaeData")) = False Then
                    If Not loDT_Hen.Rows(ctr2)("strMaeData") = "" Then
                        loDT_Hen.Rows(ctr2)("strMaeData") = ""
                    End If
                End If
            Next


            For ctr As Integer = 0 To loDT_Dan.Rows.Count - 1
                For ctr2 As Integer = 0 To loDT_DanMae.Rows.Count - 1
                    If loDT_Dan.Rows(ctr)("lngJyunban") = loDT_DanMae.Rows(ctr2)("lngJyunban") Then
                        If loDT_Dan.Rows(ctr)("intKosyuID") = loDT_DanMae.Rows(ctr2)("intKosyuID") Then
                            If loDT_Dan.Rows(ctr)("intDoshituID") = loDT_DanMae.Rows(ctr2)("intDoshituID") Then
                                loDT_Dan.Rows(ctr)("strMaeData") = loDT_DanMae.Rows(ctr2)("strMaeData")
                            End If
                        End If
                    End If
                Next
            Next
            For ctr As Integer = 0 To loDT_Hen.Rows.Count - 1
                For ctr2 As Integer = 0 To loDT_HenMae.Rows.Count - 1
                    If loDT_Hen.Rows(ctr)("lngJyunban") = loDT_HenMae.Rows(ctr2)("lngJyunban") Then
                        If loDT_Hen.Rows(ctr)("intKosyuID") = loDT_HenMae.Rows(ctr2)("intKosyuID") Then
                            If loDT_Hen.Rows(ctr)("intDoshituID") = loDT_HenMae.Rows(ctr2)("intDoshituID") Then
                                loDT_Hen.Rows(ctr)("strMaeData") = loDT_HenMae.Rows(ctr2)("strMaeData")
                            End If
                        End If
                    End If
                Next
            Next

            '---------------------------------------------------------------------------------------------------
            ' 更新用データが出来たので，既存のテーブルを削除(DELETE)してから，新データにてINSERTする。
            l_db_cn = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
            l_db_cn.Open()
            l_db_cm = l_db_cn.CreateCommand()

            '----  断面積
            l_sql_str = "DELETE dat_Danmenseki.*, dat_Danmenseki.bytSekkeijyotai From dat_Danmenseki WHERE (((dat_Danmenseki.bytSekkeijyotai)=" & planMode & "));"
            l_db_cm.CommandText = l_sql_str
            l_db_cm.ExecuteNonQuery()
            For ctr As Integer = 0 To loDT_Dan.Rows.Count - 1
                ' The numeric keys are concatenated into the SQL. The two text values go as
                ' positional ? parameters, so the AddWithValue order must match the column order
                ' (value, then strMaeData); OleDb ignores the parameter names.
                l_sql_str = _
                      "INSERT INTO dat_Danmenseki ( bytSekkeijyotai, lngJyunban, intKosyuID, intDoshituID, strDanmenseki, strMaeData ) " & _
                      "SELECT DISTINCTROW " & planMode & "," & _
                             loDT_Dan.Rows(ctr)("lngJyunban") & "," & _
                             loDT_Dan.Rows(ctr)("intKosyuID") & "," & _
                             loDT_Dan.Rows(ctr)("intDoshituID") & ", ?, ?;"
                l_db_cm.CommandText = l_sql_str
                l_db_cm.Parameters.Clear()
                l_db_cm.Parameters.AddWithValue("@strDanmenseki", CStr(loDT_Dan.Rows(ctr)("strDanmenseki") & ""))
                l_db_cm.Parameters.AddWithValue("@strMaeData", CStr(loDT_Dan.Rows(ctr)("strMaeData") & ""))
                l_db_cm.ExecuteNonQuery()
            Next
            l_db_cm.Parameters.Clear()
            '----  偏心距離
            l_sql_str = "DELETE dat_Henshin.*, dat_Henshin.bytSekkeijyotai From dat_Henshin WHERE (((dat_Henshin.bytSekkeijyotai)=" & planMode & "));"
            l_db_cm.CommandText = l_sql_str
            l_db_cm.ExecuteNonQuery()
            For ctr As Integer = 0 To loDT_Hen.Rows.Count - 1
                l_sql_str = _
                      "INSERT INTO dat_Henshin ( bytSekkeijyotai, lngJyunban, intKosyuID, intDoshituID, strHenshin, strMaeData ) " & _
                      "SELECT DISTINCTROW " & planMode & "," & _
                             loDT_Hen.Rows(ctr)("lngJyunban") & "," & _
                             loDT_Hen.Rows(ctr)("intKosyuID") & "," & _
                             loDT_Hen.Rows(ctr)("intDoshituID") & ", ?, ?;"
                l_db_cm.CommandText = l_sql_str
                l_db_cm.Parameters.Clear()
                l_db_cm.Parameters.AddWithValue("@strHenshin", CStr(loDT_Hen.Rows(ctr)("strHenshin") & ""))
                l_db_cm.Parameters.AddWithValue("@strMaeData", CStr(loDT_Hen.Rows(ctr)("strMaeData") & ""))
                l_db_cm.ExecuteNonQuery()
            Next

            l_db_cn.Close()
            l_db_cn.Dispose()

            l_db_cn = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
            l_db_cn.Open()
            l_db_cm = l_db_cn.CreateCommand()

            ' Marks the menu step complete only if at least one area row exists after the save.
            ' With no rows the state is left unchanged.
            l_sql_str = "SELECT dat_Danmenseki.* From dat_Danmenseki WHERE (((dat_Danmenseki.bytSekkeijyotai)=" & planMode & "));"
            l_db_cm.CommandText = l_sql_str
            If l_db_cm.ExecuteReader(CommandBehavior.SingleResult).HasRows Then
                setProcState(planMode, MNU_SOKUDANMEN, ProcStateMode.Complete)
            End If

            l_db_cm.Dispose()
            l_db_cn.Close()
            l_db_cn.Dispose()

            Call WindowChenge(Me)

            ' FormCloseMode 1 lets FormClosing pass without rerouting, and it is reset to 0 right
            ' after.
            FormCloseMode = 1
            Call Me.Close()
            FormCloseMode = 0

            Call frmMainmenu.Show()

        End If

    End Sub

	Private Sub btnキャンセル_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnキャンセル.Click

        ' OrElse skips the question when nothing was edited. The working tables are simply
        ' discarded, and nothing is written.
        If isUpdate = False OrElse MsgBoxResult.Yes = MsgBox("測点毎断面積入力の変更をキャンセルします。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) Then

            Cursor.Current = Windows.Forms.Cursors.WaitCursor

            FormCloseMode = 1
            Me.Close()
            FormCloseMode = 0

            frmMainmenu.Show()

        End If

    End Sub

    ''' <summary>
    ''' Any committed cell edit marks the form as changed for the cancel prompt.
    ''' </summary>
    Private Sub TDBGrid1_AfterColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles TDBGrid1.AfterColUpdate
        isUpdate = True
    End Sub

    ''' <summary>
    ''' A committed row edit also marks the form as changed.
    ''' </summary>
    Private Sub TDBGrid1_AfterUpdate(ByVal sender As Object, ByVal e As System.EventArgs) Handles TDBGrid1.AfterUpdate
        isUpdate = True
    End Sub

    ''' <summary>
    ''' Validates a value cell before it is committed. A rejected entry clears the cell and sets
    ''' e.Cancel, while an accepted one is reformatted to the row's 精度.
    ''' </summary>
    Private Sub TDBGrid1_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles TDBGrid1.BeforeColUpdate
        Dim loSeidi As Single
        Dim loHenshin As Single

        Dim loGridRow As Integer
        Dim loGridCol As Integer

        loGridRow = TDBGrid1.Row
        loGridCol = TDBGrid1.Col

        ' Columns 0..3 are not value columns and are not checked.
        If loGridCol < 4 Then
            Exit Sub
        End If

        '数値チェック
        If IsDBNull(TDBGrid1.Columns(loGridCol).Text) = False Then
            If TDBGrid1.Columns(loGridCol).Text <> "" Then

                Dim loRet As Object
                loRet = Check_IsNumeric(TDBGrid1.Columns(loGridCol).Text)
                ' Both checks must pass. "+" passes Check_IsNumeric but fails IsNumeric, and
                ' "1,000" passes IsNumeric but fails Check_IsNumeric.
                If loRet = False OrElse Not IsNumeric(TDBGrid1.Columns(loGridCol).Text) Then
                    MsgBox("入力データに誤りがあります。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    TDBGrid1.Columns(loGridCol).Text = ""
                    e.Cancel = True

                    Exit Sub
                End If
                If PSwitch = 0 Then

                    If IsDBNull(TDBGrid1.Columns(loGridCol).Text) = False Then
                        If TDBGrid1.Columns(loGridCol).Text <> "" Then
                            ' Zero counts as no entry and is cleared without a message.
                            If CDec(TDBGrid1.Columns(loGridCol).Text) = 0 Then
                                TDBGrid1.Columns(loGridCol).Text = ""
                                e.Cancel = True
                                Exit Sub
                            End If

                            Dim datCHK As Decimal = CDec(TDBGrid1.Columns(loGridCol).Text)
                            ' Accepted area range: above -1,000,000 and below 10,000,000.
                            ' Eccentric mode lowers the upper limit to 1,000,000.
                            If datCHK >= 10000000 Then
                                MsgBox("入力データが大き過ぎます。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                TDBGrid1.Columns(loGridCol).Text = ""
                                e.Cancel = True
                                Exit Sub
                            End If

                            If datCHK <= -1000000 Then
                                MsgBox("入力データが小さ過ぎます。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                TDBGrid1.Columns(loGridCol).Text = ""
                                e.Cancel = True
                                Exit Sub
                            End If

                            ' 精度 2 gives two decimals and any other value gives one. For example,
                            ' 12.3 becomes "12.30" or "12.3", and 5 becomes "5.00" or "5.0".
                            If Val(TDBGrid1(loGridRow, "精度").ToString) = 2 Then
                                TDBGrid1.Columns(loGridCol).Text = Format(CDec(TDBGrid1.Columns(loGridCol).Text), "#0.00")
                            Else
                                TDBGrid1.Columns(loGridCol).Text = Format(CDec(TDBGrid1.Columns(loGridCol).Text), "#0.0")
                            End If

                        End If
                    End If

                Else

                    If IsDBNull(TDBGrid1.Columns(loGridCol).Text) = False Then
                        If TDBGrid1.Columns(loGridCol).Text <> "" Then
                            If CDec(TDBGrid1.Columns(loGridCol).Text) = 0 Then
                                TDBGrid1.Columns(loGridCol).Text = ""
                                e.Cancel = True
                                Exit Sub
                            End If

                            Dim datCHK As Decimal = CDec(TDBGrid1.Columns(loGridCol).Text)
                            If datCHK >= 1000000 Then
                                MsgBox("入力データが大き過ぎます。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                TDBGrid1.Columns(loGridCol).Text = ""
                                e.Cancel = True
                                Exit Sub
                            End If

                            If datCHK <= -1000000 Then
                                MsgBox("入力データが小さ過ぎます。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                TDBGrid1.Columns(loGridCol).Text = ""
                                e.Cancel = True
                                Exit Sub
                            End If

                            ' The absolute value must be at least the row's radius / 20. With
                            ' radius 400 the limit is 20, so 15 is rejected and -25 is kept as
                            ' "-25.0" when 精度 is not 2. FetchCellStyle locks rows whose radius is
                            ' blank or 0, so the division has a radius to use.
                            loSeidi = CSng(CDec(TDBGrid1(loGridRow, "曲線半径")) / 20)
                            loHenshin = CSng(Math.Abs(CDec(TDBGrid1.Columns(loGridCol).Text)))
                            If loSeidi <= loHenshin Then
                                If Val(TDBGrid1(loGridRow, "精度").ToString) = 2 Then
                                    TDBGrid1.Columns(loGridCol).Text = Format(CDec(TDBGrid1.Columns(loGridCol).Text), "#0.00")
                                Else
                                    TDBGrid1.Columns(loGridCol).Text = Format(CDec(TDBGrid1.Columns(loGridCol).Text), "#0.0")
                                End If
                            Else
                                MsgBox("偏心距離が間違っています。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                TDBGrid1.Columns(loGridCol).Text = ""
                                e.Cancel = True
                            End If


                        End If
                    End If

                End If
            End If
        End If


    End Sub


    '***************************
    '半角数値チェックファンクション
    '***************************
    Function Check_IsNumeric(ByRef KeyStr As String) As Object
        ' ファンクション名  : Check_IsNumeric
        ' 機能      : 半角ファンクション(数値チェック用)
        '             全角チェック及びNumeric判定
        ' 注意事項    : なし
        ' 戻り値     : True  : 数値
        '              False : 数値以外

        Dim sLen As Short
        ' Scans the text one character at a time: digits pass, + or - only as the first character,
        ' and at most one '.'; any other character returns False. An empty string skips the loop
        ' and returns True. For example, "-1.5" gives True, while "1-2" and "1.2.3" give False.
        Dim sCount As Short
        Dim sPointCount As Short
        Dim chk_flag As Boolean

        'キーコードチェック
        sLen = Len(KeyStr)
        sPointCount = 0
        chk_flag = True

        For sCount = 1 To sLen
            Select Case Asc(Mid(KeyStr, sCount, 1))
                Case 48 To 57     '0～9の範囲

                ' A sign anywhere but position 1 fails, so "-5" passes and "5-" does not.
                Case 43, 45      '+ -の場合(最初にあるかの判定)
                    '負の値のときのためにマイナスも判定に入れている。
                    If sCount <> 1 Then
                        chk_flag = False
                        Exit For
                    End If
                Case 46 '.の場合
                    sPointCount = sPointCount + 1
                    If sPointCount <= 1 Then

                    Else
                        '小数点が２つ以上
                        chk_flag = False
                        Exit For
                    End If
                Case Else
                    chk_flag = False
                    Exit For

            End Select
        Next sCount

        Check_IsNumeric = chk_flag
    End Function


    ''' <summary>
    ''' Builds loDT_DLock, with one row per work type in grid order and one column per StrDoshitu
    ''' entry, from the strS1..strSn flags of dat_Kosyu. FetchCellStyle reads it in area mode.
    ''' </summary>
    Private Sub loMakeDataTabale_DM()
        Dim wkDT As DataTable = New DataTable
        Dim l_db_cn As New OleDbConnection
        Dim l_db_cm As New OleDbCommand
        Dim l_db_da As New OleDbDataAdapter
        Dim l_sql_str As String
        Dim wkCount As Integer
        Dim wkRow As DataRow
        Dim wkLockDT As DataTable
        Dim wkFlag As Boolean

        l_db_cn = New OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        l_db_cn.Open()
        l_db_cm = l_db_cn.CreateCommand()

        l_sql_str = ""
        l_sql_str &= "SELECT"
        l_sql_str &= "     dat_Kosyu.intKosyuJyun "
        l_sql_str &= "    ,dat_Kosyu.intKosyuID "
        ' Selects strS1..strSn, where n is loDosituCnt counted in Load.
        For wkCount = 1 To loDosituCnt
            l_sql_str = l_sql_str & "    ,dat_Kosyu.strS" & wkCount
        Next
        l_sql_str &= vbCr
        l_sql_str &= "FROM"
        l_sql_str &= "     dat_Kosyu"
        l_sql_str &= vbCr
        l_sql_str &= "WHERE"
        l_sql_str = l_sql_str & "     dat_Kosyu.bytSekkeijyotai = " & planMode
        l_sql_str &= vbCr
        l_sql_str &= "ORDER BY dat_Kosyu.intKosyuJyun, dat_Kosyu.intKosyuID;"
        l_db_cm.CommandText = l_sql_str
        l_db_da = New OleDbDataAdapter(l_db_cm)
        wkDT.Clear()
        l_db_da.Fill(wkDT)

        l_db_da.Dispose()
        l_db_cm.Dispose()

        l_db_cn.Close()
        l_db_cn.Dispose()

        'ロック判定用テーブル作成
        wkLockDT = New DataTable
        wkFlag = False

        wkLockDT.Select("")

        wkLockDT.Columns.Add("工種順番", System.Type.GetType("System.String"))              '工種順番
        wkLockDT.Columns.Add("工種番号", System.Type.GetType("System.String"))              '工種番号

        ' With PFlag there are loDosituCnt+1 Doshitu columns (including the leading entry),
        ' otherwise loDosituCnt, the same count as StrDoshitu.
        If PFlag Then
            For wkCount = 0 To loDosituCnt
                wkLockDT.Columns.Add(StrDoshitu(wkCount).Names, System.Type.GetType("System.String"))
            Next
        Else
            For wkCount = 0 To loDosituCnt - 1
                wkLockDT.Columns.Add(StrDoshitu(wkCount).Names, System.Type.GetType("System.String"))
            Next
        End If

        For ctr As Integer = 0 To wkDT.Rows.Count - 1
            wkRow = wkLockDT.NewRow
            wkRow("工種順番") = wkDT.Rows(ctr)("intKosyuJyun")
            wkRow("工種番号") = wkDT.Rows(ctr)("intKosyuID")

            ' Work types 30 and 31 get 0 in every column, which FetchCellStyle treats as locked.
            If wkDT.Rows(ctr)("intKosyuID") = 30 Or wkDT.Rows(ctr)("intKosyuID") = 31 Then
                If PFlag Then
                    For wkCount = 0 To loDosituCnt
                        wkRow(StrDoshitu(wkCount).Names) = 0
                    Next
                Else
                    For wkCount = 0 To loDosituCnt - 1
                        wkRow(StrDoshitu(wkCount).Names) = 0
                    Next
                End If
            ElseIf PFlag Then
                For wkCount = 1 To loDosituCnt
                    If wkDT.Rows(ctr)("strS" & wkCount) = 2 Then
                        wkFlag = True
                    Else
                        wkFlag = False
                        Exit For
                    End If
                Next
                If wkFlag Then
                    wkRow(StrDoshitu(0).Names) = 1
                Else
                    wkRow(StrDoshitu(0).Names) = 0
                End If
                For wkCount = 1 To loDosituCnt
                    wkRow(StrDoshitu(wkCount).Names) = wkDT.Rows(ctr)("strS" & wkCount)
                Next
            Else
                ' Without PFlag, strS k fills entry k-1, since there is no leading entry.
                For wkCount = 1 To loDosituCnt
                    wkRow(StrDoshitu(wkCount - 1).Names) = wkDT.Rows(ctr)("strS" & wkCount)
                Next
            End If

            wkLockDT.Rows.Add(wkRow)
        Next

        loDT_DLock = wkLockDT.Copy

        ' Unlocks the current column at split level; per-cell locking is applied in
        ' FetchCellStyle.
        TDBGrid1.Splits(0).DisplayColumns(TDBGrid1.Col).Locked = False
    End Sub


    ''' <summary>
    ''' Styles each cell as it is drawn. Grid column c of a value column maps to lock-table column
    ''' c-2, because the lock tables start with two key columns while the grid's values start at
    ''' column 4.
    ''' </summary>
    Private Sub TDBGrid1_FetchCellStyle(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.FetchCellStyleEventArgs) Handles TDBGrid1.FetchCellStyle

        Dim wkRow As Integer = e.Row
        Dim wkCol As Integer = e.Col

        Select Case wkCol
            Case Is > 3
                e.CellStyle.ForeColor = EW_Black

                If PSwitch = 0 Then
                    ' DBNull is replaced with "" in the lock table so the comparison works. Any
                    ' value other than "1", including the 0 given to work types 30 and 31, locks
                    ' and shades the cell.
                    If IsDBNull(loDT_DLock.Rows(wkRow)(wkCol - 2)) Then
                        loDT_DLock.Rows(wkRow)(wkCol - 2) = ""
                    End If
                    If loDT_DLock.Rows(wkRow)(wkCol - 2).ToString <> "1" Then
                        e.CellStyle.Locked = True
                        e.CellStyle.BackColor = Color.LightSteelBlue
                    End If

                    ' In plan modes other than 0, a non-empty value that differs from the loaded
                    ' strMaeData of the same station, Doshitu and work type is drawn red. The
                    ' search stops at the first such difference.
                    If planMode <> 0 AndAlso cvNullToString(TDBGrid1(e.Row, e.Col)) <> "" Then
                        For ctr As Integer = 0 To loDT_DanMae.Rows.Count - 1
                            If StrSokuten(Scr測点移動.Value).Jyun = loDT_DanMae.Rows(ctr)("lngJyunban") Then
                                If StrDoshitu(e.Col - 4).ID = loDT_DanMae.Rows(ctr)("intDoshituID") Then
                                    If TDBGrid1(e.Row, "工種番号") = loDT_DanMae.Rows(ctr)("intKosyuID") Then
                                        If cvNullToString(TDBGrid1(e.Row, e.Col)) <> cvNullToString(loDT_DanMae.Rows(ctr)("strMaeData")) Then
                                            e.CellStyle.ForeColor = EW_Red
                                            Exit Sub
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                Else
                    ' In eccentric mode, rows without a nonzero radius are locked.
                    If IsDBNull(TDBGrid1(wkRow, "曲線半径")) OrElse TDBGrid1(wkRow, "曲線半径").ToString = "" OrElse TDBGrid1(wkRow, "曲線半径") = 0 Then
                        e.CellStyle.Locked = True
                        e.CellStyle.BackColor = Color.LightSteelBlue
                        Exit Sub
                    End If

                    ' The table is built lazily on first use. Scroll and btn偏心距離 rebuild it when
                    ' the station or mode changes.
                    If loDT_DanCeck Is Nothing Then
                        Call loDanDT_Lock(Scr測点移動.Value + 1)
                    End If

                    ' Cells whose work type and Doshitu have no area value at the current station
                    ' stay locked, so an eccentric value can only be entered beside an existing
                    ' area value.
                    If IsDBNull(loDT_DanCeck.Rows(wkRow)(wkCol - 2)) OrElse loDT_DanCeck.Rows(wkRow)(wkCol - 2).ToString = "" Then
                        e.CellStyle.Locked = True
                        e.CellStyle.BackColor = Color.LightSteelBlue
                        Exit Sub
                    End If
                End If

            ' Column 3 is always locked and is shaded for work types 30 and 31.
            Case 3
                e.CellStyle.Locked = True
                If TDBGrid1(wkRow, "工種番号") = 30 Or TDBGrid1(wkRow, "工種番号") = 31 Then
                    e.CellStyle.BackColor = Color.LightSteelBlue
                End If
            Case 0
                e.CellStyle.Locked = True
        End Select

    End Sub

    ''' <summary>
    ''' Enter at the grid edge wraps instead of following DirectionAfterEnter. Vertical mode goes
    ''' from the last row to row 0 of the next column, and horizontal mode goes from the last value
    ''' column to column 4 of the next row.
    ''' </summary>
    Private Sub TDBGrid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TDBGrid1.KeyPress

        '改行コードならば
        If (e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return)) Then

            Dim intRow As Integer = Me.TDBGrid1.Row
            Dim intCol As Integer = Me.TDBGrid1.Col
            If opt縦.Checked Then
                If intRow = Me.TDBGrid1.RowCount - 1 Then
                    Me.TDBGrid1.EditActive = False
                    Me.TDBGrid1.Row = 0
                    Me.TDBGrid1.Col = intCol + 1
                    e.Handled = True
                End If
            Else
                If intCol = UBound(StrDoshitu) + 4 Then
                    Me.TDBGrid1.EditActive = False
                    Me.TDBGrid1.Row = intRow + 1
                    Me.TDBGrid1.Col = 4
                    e.Handled = True
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Columns 0 and 3 can never become current, and the cursor is put back on the previous column.
    ''' The static array is created once and shared by all calls.
    ''' </summary>
    Private Sub TDBGrid1_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles TDBGrid1.RowColChange
        Static sEvent() As Integer = {0, 3}
        If Array.IndexOf(sEvent, Me.TDBGrid1.Col) <> -1 Then
            Me.TDBGrid1.Col = e.LastCol
        End If
    End Sub

    ''' <summary>
    ''' Builds loDT_DanCeck for the given station number. It has the same columns as loDT_DLock and
    ''' one row per grid row, with "1" wherever loDT_Dan holds an area value for that work type and
    ''' Doshitu, and it reads the working table rather than the grid.
    ''' </summary>
    Private Sub loDanDT_Lock(ByVal wkSokuten As Long)

        Dim wkDT As DataTable = New DataTable
        Dim wkRow As DataRow
        Dim wkDosituPos As Integer = 0

        wkDT.Select("")

        wkDT.Columns.Add("工種順番", System.Type.GetType("System.String"))              '工種順番
        wkDT.Columns.Add("工種番号", System.Type.GetType("System.String"))              '工種番号

        If PFlag = True Then
            For wkDosituPos = 0 To loDosituCnt
                '測点の情報１行分移し変える
                wkDT.Columns.Add(StrDoshitu(wkDosituPos).Names, System.Type.GetType("System.String"))
            Next
        Else
            For wkDosituPos = 0 To loDosituCnt - 1
                '測点の情報１行分移し変える
                wkDT.Columns.Add(StrDoshitu(wkDosituPos).Names, System.Type.GetType("System.String"))
            Next
        End If

        For ctr As Integer = 0 To Me.TDBGrid1.RowCount - 1
            wkRow = wkDT.NewRow
            wkRow("工種順番") = Me.TDBGrid1(ctr, "順番")
            wkRow("工種番号") = Me.TDBGrid1(ctr, "工種番号")
            wkDT.Rows.Add(wkRow)
        Next


        For ctr As Integer = 0 To loDT_Dan.Rows.Count - 1

            If CLng(loDT_Dan.Rows(ctr)("lngJyunban")) = wkSokuten Then
                '工種の算出
                For ctr2 As Integer = 0 To wkDT.Rows.Count - 1

                    If loDT_Dan.Rows(ctr)("intKosyuID") = wkDT.Rows(ctr2)("工種番号") Then
                        ' Work types 30 and 31 never get a mark, so their eccentric cells stay
                        ' locked.
                        If CInt(wkDT.Rows(ctr2)("工種番号")) = 30 Or CInt(wkDT.Rows(ctr2)("工種番号")) = 31 Then
                            Exit For
                        Else
                            If PFlag Then
                                For ctr3 As Integer = 0 To loDosituCnt
                                    If StrDoshitu(ctr3).ID = loDT_Dan.Rows(ctr)("intDoshituID") Then
                                        ' The +2 skips the two key columns, keeping the
                                        ' FetchCellStyle mapping (grid column minus 2) valid.
                                        wkDT.Rows(ctr2)(ctr3 + 2) = 1
                                        Exit For
                                    End If
                                Next
                            Else
                                For ctr3 As Integer = 0 To loDosituCnt - 1
                                    If StrDoshitu(ctr3).ID = loDT_Dan.Rows(ctr)("intDoshituID") Then
                                        wkDT.Rows(ctr2)(ctr3 + 2) = 1
                                        Exit For
                                    End If
                                Next

                            End If
                        End If
                        ' Each area row matches at most one grid row, so the search ends once it
                        ' is found.
                        Exit For
                    End If

                Next
            End If

        Next

        loDT_DanCeck = wkDT.Copy

    End Sub

End Class
