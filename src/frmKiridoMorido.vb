' Lets the user edit the cut (切土) and fill (盛土) quantities for each station of the current
' planMode, in two C1TrueDBGrid grids that hold one row per station in the same order; the two
' toggle buttons switch between them. Load reads soil names from dat_Doshitu and stations from
' dat_Sokuten, fills the cells from dat_Danmenseki and dat_MoridoRyo, and computes row totals. It
' also snapshots the stored rows and their previous (strMae) values into loDT_Kiri and loDT_Mori,
' reshaped into loDT_MK and loDT_MM. While the user edits, BeforeColUpdate checks each entry and
' AfterColUpdate reformats it, refreshes the row total and sets DataChange; FetchCellStyle paints
' cells red when they differ from the previous value. The save button deletes and rewrites the cut
' and fill rows for planMode, writes each station's 工種名 back to dat_Sokuten and can mark the step
' complete. A close request closes the form only while FormCloseMode is 1 or isAbort is set;
' otherwise it runs the cancel flow.
Imports System.Data.OleDb
Imports C1.Win.C1TrueDBGrid
Imports System.Drawing.Color

''' <summary>
''' Grid layout relied on throughout: in the cut grid, columns 3 to 9 are the seven soil slots and
''' column 10 is their total. In the fill grid, column 3 is the fill-generation quantity that is
''' subtracted, columns 4 to 7 are roadbed (路体) 1 to 4, columns 8 to 11 are subgrade (路床) 1 to 4,
''' and column 12 is the total. In both grids, column 2 is where the cursor goes when a work type is
''' missing, and the hidden 順番 column holds the station order.
''' </summary>
Friend Class frmKiridoMorido

    '既知の仮定：この画面は処理モードを有する
    Dim FormCloseMode As Integer = 0 '画面を閉じるモードは保存して閉じる場合、１、何もしないで閉じる場合は０を取る

    ''' <summary>
    ''' One soil entry: ID is the bytDoshituID from dat_Doshitu, and Names is the short name, which
    ''' Load also uses to address the cut grid column by name; Jyun is set to the slot counter at
    ''' the time the entry is filled.
    ''' </summary>
    Private Structure StrDanmen1
        Dim Jyun As Short '順番
        Dim ID As Short '土質ID
        Dim Names As String '土質名
    End Structure
    ''' <summary>
    ''' Every dat_Doshitu row for planMode, in read order, grown by one element per row at load;
    ''' Load searches it by ID to find which grid column a stored cut value belongs to.
    ''' </summary>
    Private StrDoshitu() As StrDanmen1

    ''' <summary>
    ''' Seven slots; slot n goes with cut grid column n+3 and with column MaeData(n+1) of loDT_MK.
    ''' Soils with an ID below 7 fill slots from 0 upward and all other soils fill slots from 4
    ''' upward. A slot whose Names is never set is locked and greyed, and each slot's ID is what the
    ''' save writes as intDoshituID.
    ''' </summary>
    Private Up_Doshitu(6) As StrDanmen1
    ''' <summary>
    ''' Snapshot of the cut rows (intKosyuID 30) as stored at load. The save reads strMaeData from
    ''' it after the table rows have already been deleted.
    ''' </summary>
    Dim loDT_Kiri As DataTable 'データテーブル
    ''' <summary>
    ''' Snapshot of the previous-value columns of dat_MoridoRyo: column 0 is lngJyunban and columns
    ''' 1 to 10 run from strMaeMorido to strMaeTotal, the positional layout the save indexes with j
    ''' + 1.
    ''' </summary>
    Dim loDT_Mori As DataTable 'データテーブル

    ''' <summary>
    ''' Previous cut values, one row per grid row: column 0 is the station order and columns 1 to 7
    ''' are the soil slots, so grid column c is compared with column c - 2.
    ''' </summary>
    Dim loDT_MK As DataTable 'データテーブル
    ''' <summary>
    ''' Previous fill values, one row per grid row: column 1 is the generation quantity, 2 to 5 are
    ''' roadbed and 6 to 9 are subgrade, so grid column c again maps to column c - 2.
    ''' </summary>
    Dim loDT_MM As DataTable 'データテーブル

    ''' <summary>
    ''' Read by loKousyuNM_Update to choose which grid supplies the work type names.
    ''' </summary>
    Dim PSwitch As Short '表示のスイッチ切土を"0"盛土を"1"

    ''' <summary>
    ''' Set by either grid's AfterColUpdate and cleared at the end of Load; the cancel button asks
    ''' for confirmation only while it is True.
    ''' </summary>
    Dim DataChange As Boolean = False  '入力データに変更があるかどうかを調べるフラグ

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.MdiParent = frmMother
        frmMother.Show()
    End Sub

    ''' <summary>
    ''' Builds both grids in a fixed order: soil columns first, then one row per station, then cut
    ''' values and totals, then fill values and totals, then the snapshots. Rows must exist before
    ''' any value pass, because every value is placed by matching its lngJyunban against the hidden
    ''' 順番 column.
    ''' </summary>
    Private Sub frmKiridoMorido_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim loConnect As New OleDbConnection

        Dim loCommand As New OleDbCommand

        Dim loReader As OleDbDataReader
        Dim lsSQL As String
        Dim i As Short '土質情報カウンタ
        Dim K As Short '経過観察と土質
        Dim J As Short
        Dim Ws As String '測点名保存変数
        ' These locals shadow the form fields of the same name; they are filled here and copied
        ' into the fields near the end of Load.
        Dim loDT_Kiri As New DataTable 'データテーブル
        Dim loDT_Mori As New DataTable 'データテーブル

        Dim loDA_Kiri As New OleDbDataAdapter 'データアダプター--切土用
        Dim loDA_Mori As OleDbDataAdapter '--盛土用

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Mono scales the form's controls to its font but leaves the splitter: the grid's headings
        ' start again just above the labels laid over them (lbl土質名 at 116, the splitter at 114).
        SplitContainer1.SplitterDistance = lbl土質名.Top - 2
        Call drowPlanMode(Me.lblMode)
        Call allStatusGuid(Me, "0")

        '２００４／１１／１１－－１０工区より追加－－
        lbl項目.Text = "盛土発生（－）数量とは、構造物等によって" & vbCrLf & "盛土量を減じる必要のある数量である。"

        Me.TDBGrid_切土.SetDataBinding()
        Me.TDBGrid_盛土.SetDataBinding()

        '切土情報の読込み
        Me.TDBGrid_切土.SuspendBinding()
        ' Binding stays suspended while rows and cells are added one by one, and is resumed once
        ' both grids hold all loaded values and totals.
        Me.TDBGrid_盛土.SuspendBinding()

        ' Each step of Load and of the save opens its own connection to Tmp.ewj under GPath and
        ' closes it when the step ends.
        loConnect = New OleDbConnection(sdmCommon2.makeConnDBStr("Tmp.ewj", GPath))
        loConnect.Open()
        loCommand = loConnect.CreateCommand()
        'ExecuteReaderのSQL
        '土質は確定しているのでDkbnは不要
        lsSQL = "SELECT dat_Doshitu.* From dat_Doshitu Where (((dat_Doshitu.bytSekkeijyotai) = " & planMode & ")) ORDER BY dat_Doshitu.bytDkbn , dat_Doshitu.bytDoshituJyun;"

        ' Rows come ordered by bytDkbn and then bytDoshituJyun, and that order alone decides which
        ' slot, and so which grid column, each soil takes.
        loCommand.CommandText = lsSQL
        loReader = loCommand.ExecuteReader(CommandBehavior.SingleResult)

        '切土データの読込み
        Me.TDBGrid_切土.Columns(10).Caption = "合計" & Chr(13) & "(m3)"
        ' The total captions get a carriage return between the word and the unit so that they show
        ' on two lines.
        Me.TDBGrid_盛土.Columns(12).Caption = "合計" & Chr(13) & "(m3)"
        If loReader.HasRows = True Then
            ' K counts soils with an ID below 7 (slots from 0), i counts the others starting at
            ' slot 4, and J indexes StrDoshitu for every row whatever its ID.
            K = 0
            i = 4
            J = 0
            While loReader.Read()
                'ウィンドウが変わればどこかで初期化する必要がある
                'ここは条件文の外で実行したほうが建設的

                ReDim Preserve StrDoshitu(J)
                StrDoshitu(J).Jyun = K
                StrDoshitu(J).ID = loReader("bytDoshituID")
                StrDoshitu(J).Names = loReader("strDoshituNameS")

                ' Example: IDs read in the order 1, 3, 8, 2 take slots 0, 1, 4, 2, so grid columns
                ' 3, 4, 7 and 5 receive their names as captions.
                If loReader("bytDoshituID") < 7 Then
                    ' Heading labels exist only for slots 0 to 3 on this branch; other values of K
                    ' change no label.
                    Select Case K
                        Case 0
                            lbl土質_0.Text = loReader("strDoshituNameS")
                        Case 1
                            lbl土質_1.Text = loReader("strDoshituNameS")
                        Case 2
                            lbl土質_2.Text = loReader("strDoshituNameS")
                        Case 3
                            lbl土質_3.Text = loReader("strDoshituNameS")
                    End Select

                    Me.TDBGrid_切土.Columns(K + 3).Caption = loReader("strDoshituNameS")

                    Up_Doshitu(K).Jyun = K
                    Up_Doshitu(K).ID = loReader("bytDoshituID")

                    Up_Doshitu(K).Names = loReader("strDoshituNameS")
                    K = K + 1
                Else
                    ' Heading labels on this branch cover slots 4 to 6.
                    Select Case i
                        Case 4
                            lbl土質_4.Text = loReader("strDoshituNameS")
                        Case 5
                            lbl土質_5.Text = loReader("strDoshituNameS")
                        Case 6
                            lbl土質_6.Text = loReader("strDoshituNameS")
                    End Select

                    Me.TDBGrid_切土.Columns(i + 3).Caption = loReader("strDoshituNameS")

                    Up_Doshitu(i).Jyun = i
                    Up_Doshitu(i).ID = loReader("bytDoshituID")

                    Up_Doshitu(i).Names = loReader("strDoshituNameS")

                    i = i + 1
                End If
                J = J + 1
            End While
        End If
        loReader.Close()


        'SQL文
        '排搬測点順で測点順を上書きしてしまうので測点順に書き換える
        lsSQL = "SELECT dat_Sokuten.* From dat_Sokuten Where (((dat_Sokuten.bytSekkeijyotai) = " & planMode & ")) ORDER BY dat_Sokuten.lngJyunban , dat_Sokuten.strSokutenmei;"

        ' Stations come ordered by lngJyunban, and row K of both grids receives the K-th station.
        ' Both grids therefore have the same rows in the same order, which every later cross-grid
        ' copy by row index relies on.
        loCommand.CommandText = lsSQL
        loReader = loCommand.ExecuteReader(CommandBehavior.SingleResult)

        '追加測点情報の読込み
        If loReader.HasRows = True Then

            K = 0
            While loReader.Read()
                Me.TDBGrid_切土.Rows.Add() 'データ配列へ配列数を増やす
                Me.TDBGrid_盛土.Rows.Add() 'データ配列へ配列数を増やす

                Me.TDBGrid_切土.Item(K, "順番") = loReader("lngJyunban") '割り込む用の基本点の測点番号
                Me.TDBGrid_盛土.Item(K, "順番") = loReader("lngJyunban") '割り込む用の基本点の測点番号
                Ws = loReader("strSokutenmei")

                ' A name longer than six characters loses its first six characters; names of six
                ' characters or fewer are shown unchanged. When the remainder starts with a sign,
                ' it is shown as six spaces, the sign, a space and the rest. Example: "NO.1
                ' +20.5" becomes "      + 20.5", while "ABCDEFGH" becomes "GH".
                If Len(Ws) > 6 Then
                    If InStr(1, Trim(Mid(Ws, 7)), "+", CompareMethod.Text) = 1 Or InStr(1, Trim(Mid(Ws, 7)), "-", CompareMethod.Text) = 1 Then
                        Ws = Space(6) & Strings.Left(Mid(Ws, 7), 1) & " " & Trim(Mid(Ws, 8))
                    Else
                        Ws = Trim(Mid(Trim(Ws), 7))
                    End If
                End If

                Me.TDBGrid_切土.Item(K, "測点名") = Ws
                Me.TDBGrid_盛土.Item(K, "測点名") = Ws

                ' A NULL work type is shown as an empty string, which the entry checks and the
                ' save both treat as not entered.
                If IsDBNull(loReader("strKosyumei")) Then
                    Me.TDBGrid_切土.Item(K, "工種名") = ""
                    Me.TDBGrid_盛土.Item(K, "工種名") = ""
                Else
                    Me.TDBGrid_切土.Item(K, "工種名") = loReader("strKosyumei")
                    Me.TDBGrid_盛土.Item(K, "工種名") = loReader("strKosyumei")
                End If
                K = K + 1
            End While
            loReader.Close()
        End If

        loConnect.Close()
        loConnect.Dispose()

        loConnect = New OleDbConnection(sdmCommon2.makeConnDBStr("Tmp.ewj", GPath))
        loConnect.Open()
        loCommand = loConnect.CreateCommand()

        'SQL文
        '一旦盛土を先に読み込む（途中で読まなくてもいいように）
        lsSQL = "SELECT dat_Danmenseki.* From dat_Danmenseki " & _
                "Where (((dat_Danmenseki.bytSekkeijyotai) = " & planMode & ") And ((dat_Danmenseki.intKosyuID) = 30)) Or " & _
                "(((dat_Danmenseki.bytSekkeijyotai) = " & planMode & ") And ((dat_Danmenseki.intKosyuID) = 31)) " & _
                "ORDER BY dat_Danmenseki.lngJyunban, dat_Danmenseki.strDanmenseki;"
        ' Reads both intKosyuID 30 and 31 rows. Each row is placed by finding the grid row whose
        ' 順番 equals lngJyunban and the first StrDoshitu entry whose ID equals intDoshituID. Its
        ' strDanmenseki then goes into the column named after that soil. A row with no matching
        ' station or soil places nothing.
        loCommand.CommandText = lsSQL
        loReader = loCommand.ExecuteReader(CommandBehavior.SingleResult)

        '盛土の読込み
        Dim icount As Integer
        Dim K2 As Integer
        If loReader.HasRows = True Then

            While loReader.Read()

                For icount = 0 To Me.TDBGrid_切土.RowCount - 1
                    If Me.TDBGrid_切土.Item(icount, "順番") = loReader("lngJyunban") Then
                        For K2 = 0 To UBound(StrDoshitu)
                            If StrDoshitu(K2).ID = loReader("intDoshituID") Then
                                Me.TDBGrid_切土.Item(icount, StrDoshitu(K2).Names) = loReader("strDanmenseki")
                                Exit For
                            End If
                        Next
                    End If
                Next
            End While
            loReader.Close()
        End If

        '0.5単位処理-----------------------------------------------------------------------------------------
        Dim WW As Decimal = 0
        Dim iCol As Integer
        ' Cut total: sums the soil columns 3 to 9 that are neither NULL nor empty and writes the
        ' sum to column 10 with one decimal. A zero sum leaves column 10 untouched. Example: 12.5
        ' and 3 in two soil columns give "15.5".
        For icount = 0 To Me.TDBGrid_切土.RowCount - 1

            For iCol = 3 To 9
                If IsDBNull(Me.TDBGrid_切土.Item(icount, iCol)) Then
                ElseIf Me.TDBGrid_切土.Item(icount, iCol) = "" Then
                Else
                    WW = WW + Me.TDBGrid_切土.Item(icount, iCol)
                End If
            Next


            If WW = 0 Then
            Else
                Me.TDBGrid_切土.Item(icount, 10) = WW.ToString("#0.0")
            End If
            ' WW is reset after each row so that one station's sum does not carry into the next.
            WW = 0
        Next
        '----------------------------------------------------------------------------------------------------

        loConnect.Close()
        loConnect.Dispose()

        loConnect = New OleDbConnection(sdmCommon2.makeConnDBStr("Tmp.ewj", GPath))
        loConnect.Open()
        loCommand = loConnect.CreateCommand()

        ' The join with the intKosyuID 31 rows of dat_Danmenseki means that only stations that
        ' have a fill section row supply fill values.
        lsSQL = "SELECT dat_Danmenseki.bytSekkeijyotai, dat_Danmenseki.lngJyunban, dat_MoridoRyo.strMorido, dat_MoridoRyo.strRotai1, " & _
            "dat_MoridoRyo.strRotai2, dat_MoridoRyo.strRotai3, dat_MoridoRyo.strRotai4, dat_MoridoRyo.strRotoko1, dat_MoridoRyo.strRotoko2, " & _
            "dat_MoridoRyo.strRotoko3, dat_MoridoRyo.strRotoko4, dat_Danmenseki.strDanmenseki FROM dat_MoridoRyo INNER JOIN dat_Danmenseki ON " & _
            "(dat_MoridoRyo.lngJyunban = dat_Danmenseki.lngJyunban) AND (dat_MoridoRyo.bytSekkeijyotai = dat_Danmenseki.bytSekkeijyotai) " & _
            "WHERE (((dat_Danmenseki.bytSekkeijyotai)=" & planMode & ") AND ((dat_Danmenseki.intKosyuID)=31));"
        loCommand.CommandText = lsSQL
        loReader = loCommand.ExecuteReader(CommandBehavior.SingleResult)
        '盛土の読込み
        Dim jcount As Integer
        Dim j2 As Integer
        If loReader.HasRows = True Then

            While loReader.Read()

                For jcount = 0 To Me.TDBGrid_盛土.RowCount - 1
                    If Me.TDBGrid_盛土.Item(jcount, "順番") = loReader("lngJyunban") Then
                        ' Column 3 gets strMorido only when it is not NULL. Columns 4 to 7 get
                        ' strRotai1 to 4 and columns 8 to 11 get strRotoko1 to 4, with NULL values
                        ' shown as empty strings.
                        If Not IsDBNull(loReader("strMorido")) Then Me.TDBGrid_盛土.Item(jcount, 3) = loReader("strMorido")
                        For j2 = 1 To 4
                            If IsDBNull(loReader("strRotai" & j2)) Then
                                Me.TDBGrid_盛土.Item(jcount, j2 + 3) = ""
                            Else
                                Me.TDBGrid_盛土.Item(jcount, j2 + 3) = loReader("strRotai" & j2)
                            End If
                            If IsDBNull(loReader("strRotoko" & j2)) Then
                                Me.TDBGrid_盛土.Item(jcount, j2 + 7) = ""
                            Else
                                Me.TDBGrid_盛土.Item(jcount, j2 + 7) = loReader("strRotoko" & j2)
                            End If
                        Next
                    End If
                Next
            End While
            loReader.Close()
        End If

        loConnect.Close()
        loConnect.Dispose()

        '0.5単位処理-----------------------------------------------------------------------------------------
        WW = 0
        ' Fill total: the sum of columns 4 to 11 minus column 3, because the generation quantity
        ' is stored as a positive number and subtracted. Example: roadbed 20, subgrade 5 and
        ' generation 3 give "22.0".
        For icount = 0 To Me.TDBGrid_盛土.RowCount - 1

            For iCol = 4 To 11
                If IsDBNull(Me.TDBGrid_盛土.Item(icount, iCol)) Then
                ElseIf Me.TDBGrid_盛土.Item(icount, iCol) = "" Then
                Else
                    WW = WW + Me.TDBGrid_盛土.Item(icount, iCol)
                End If
            Next iCol

            Dim WW1 As Decimal
            WW1 = 0
            If IsDBNull(Me.TDBGrid_盛土.Item(icount, 3)) Then
                WW1 = 0
            ElseIf Me.TDBGrid_盛土.Item(icount, 3) = "" Then
                WW1 = 0
            Else
                WW1 = Convert.ToDecimal(Me.TDBGrid_盛土.Item(icount, 3))
            End If


            ' A difference of exactly zero stores Nothing, so the total cell stays blank instead
            ' of showing 0.0.
            Me.TDBGrid_盛土.Item(icount, 12) = IIf(WW - WW1 = 0, Nothing, (WW - WW1).ToString("#0.0"))
            WW = 0
        Next
        '----------------------------------------------------------------------------------------------------

        Me.TDBGrid_切土.ResumeBinding()
        Me.TDBGrid_盛土.ResumeBinding()
        Call tdbgSetCommonProperty_referenceGrid(Me.TDBGrid_切土, 0)
        Call tdbgSetCommonProperty_referenceGrid(Me.TDBGrid_盛土, 0)

        '-------------------------------データテーブル作成------------------------------
        TDBGrid_切土.AllowUpdate = True
        TDBGrid_盛土.AllowUpdate = True

        '２００４／１１／１１－－著しい方法が違うため比較できない－－
        loConnect = New OleDbConnection(sdmCommon2.makeConnDBStr("Tmp.ewj", GPath))
        loConnect.Open()
        loCommand = loConnect.CreateCommand()

        'ExecuteReaderのSQL
        lsSQL = "SELECT dat_Danmenseki.* From dat_Danmenseki Where ((( dat_Danmenseki.bytSekkeijyotai) = " & planMode & ") " & _
                                                              "AND ( dat_Danmenseki.intKosyuID) = 30 ) " & _
                                                              "ORDER BY  dat_Danmenseki.lngJyunban, " & _
                                                             " dat_Danmenseki.intKosyuID, dat_Danmenseki.strDanmenseki;"
        ' Snapshot of the stored cut rows for planMode, strMaeData included, taken before any
        ' edit. The save needs it because it deletes these table rows before it writes the new
        ' ones.
        loCommand.CommandText = lsSQL
        '始めに概要を読込む
        loDA_Kiri = New OleDbDataAdapter(loCommand)
        loDT_Kiri.Clear()
        loDA_Kiri.Fill(loDT_Kiri)
        loDA_Kiri.Dispose()

        loConnect.Close()
        loConnect.Dispose()

        loConnect = New OleDbConnection(sdmCommon2.makeConnDBStr("Tmp.ewj", GPath))
        loConnect.Open()
        loCommand = loConnect.CreateCommand()

        ' Only lngJyunban and the ten previous-value columns are taken; their positions are what
        ' the save indexes by number.
        lsSQL = "SELECT dat_MoridoRyo.lngJyunban, dat_MoridoRyo.strMaeMorido, dat_MoridoRyo.strMaeRotai1, dat_MoridoRyo.strMaeRotai2, " & _
                "dat_MoridoRyo.strMaeRotai3, dat_MoridoRyo.strMaeRotai4, dat_MoridoRyo.strMaeRotoko1, dat_MoridoRyo.strMaeRotoko2, " & _
                "dat_MoridoRyo.strMaeRotoko3, dat_MoridoRyo.strMaeRotoko4, dat_MoridoRyo.strMaeTotal"
        '始めに概要を読込む
        lsSQL = lsSQL & " From dat_MoridoRyo"
        lsSQL = lsSQL & " Where (((dat_MoridoRyo.bytSekkeijyotai) = " & planMode & "))"
        lsSQL = lsSQL & " ORDER BY dat_MoridoRyo.lngJyunban;"
        loCommand.CommandText = lsSQL
        loDA_Mori = New OleDbDataAdapter(loCommand)
        loDT_Mori.Clear()
        loDA_Mori.Fill(loDT_Mori)
        loDA_Mori.Dispose()

        loConnect.Close()
        loConnect.Dispose()
        '-----------------------------------目で見える用にコピーしておく---$

        Me.loDT_Kiri = loDT_Kiri.Copy
        ' Copies go into the form fields, which loMaeDataTable_Kiri, loMaeDataTable_Mori and the
        ' save all read.
        Me.loDT_Mori = loDT_Mori.Copy
        '-------------------------------------------------------------------$
        Dim I1 As Integer
        ' Any slot left without a soil name is locked and painted silver, so no value can be typed
        ' into a column that has no soil; the total column 10 is locked as well.
        For I1 = 0 To 6
            If Up_Doshitu(I1).Names = vbNullString Then
                Me.TDBGrid_切土.Splits(0).DisplayColumns(I1 + 3).Locked = True
                Me.TDBGrid_切土.Splits(0).DisplayColumns(I1 + 3).Style.BackColor = Color.Silver
            End If
        Next
        Me.TDBGrid_切土.Splits(0).DisplayColumns(10).Locked = True

        '--------------------------ソート・スクロールバー・行高さ・順番の表示・固定桁数設定------ 
        '--------------------------------------ソートしない
        Me.TDBGrid_切土.AllowSort = False
        Me.TDBGrid_盛土.AllowSort = False

        Me.TDBGrid_切土.AllowRowSizing = RowSizingEnum.None
        Me.TDBGrid_盛土.AllowRowSizing = RowSizingEnum.None

        Me.TDBGrid_盛土.Splits(0).DisplayColumns("順番").AllowSizing = False
        Me.TDBGrid_切土.Splits(0).DisplayColumns("順番").Visible = False '順番の列を非表示
        Me.TDBGrid_盛土.Splits(0).DisplayColumns("順番").Visible = False '順番の列を非表示

        Me.lbl切土発生入力.Text = "切土発生量入力"
        Me.lbl盛土発生量入力.Text = "盛土発生量入力"

        Me.TDBGrid_切土.MarqueeStyle = MarqueeEnum.HighlightRowRaiseCell

        '------------------------------列移動時、先頭のコードの列にカーソルを移動する
        Me.TDBGrid_切土.Col = 2
        '------------------------------列移動時、先頭のコードの列にカーソルを移動する
        Me.TDBGrid_盛土.MarqueeStyle = MarqueeEnum.HighlightRowRaiseCell
        ' Both grids start with the cursor on column 2, the column the save also selects when a
        ' work type is missing.
        Me.TDBGrid_盛土.Col = 2
        ' These read the loDT_Kiri and loDT_Mori fields and the finished grid rows, so they must
        ' run after the copies above.
        Call loMaeDataTable_Kiri()
        Call loMaeDataTable_Mori()

        Me.TDBGrid_盛土.DirectionAfterEnter = DirectionAfterEnterEnum.MoveRight
        Me.TDBGrid_切土.DirectionAfterEnter = DirectionAfterEnterEnum.MoveRight

        Me.TDBGrid_切土.WrapCellPointer = True '境界を越えた行移動
        Me.TDBGrid_盛土.WrapCellPointer = True '境界を越えた行移動

        btn切土.BackColor = Yellow

        ' Cleared last so that the cancel prompt starts from an unchanged state.
        DataChange = False

        Call WindowPOsi(Me)

    End Sub

    ''' <summary>
    ''' Hides and reshows frmMother's menu, then picks the starting view. Both buttons start
    ''' disabled; the fill button is enabled and clicked when work type 31 is registered, and the
    ''' cut button likewise for 30. Because cut is clicked last, the cut view wins when both exist
    ''' and the fill view stays when only 31 exists. With neither, both buttons stay disabled and
    ''' the cut view from the first click remains.
    ''' </summary>
    Private Sub frmKiridoMorido_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        frmMother.MainMenu1.Visible = False
        frmMother.MainMenu1.Visible = True
        PSwitch = 0
        btn切土.PerformClick()
        TDBGrid_切土.Col = 2
        TDBGrid_切土.Focus()

        btn切土.Enabled = False
        btn盛土.Enabled = False
        If ChkKiridoMoridoKosyu(31) = True Then
            btn盛土.Enabled = True
            btn盛土.PerformClick()
        End If
        If ChkKiridoMoridoKosyu(30) = True Then
            btn切土.Enabled = True
            btn切土.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' A close request is turned into the cancel flow unless FormCloseMode is 1 or isAbort is True.
    ''' The cancel button's own Close re-enters here with FormCloseMode 1 and goes through. If the
    ''' user declines the cancel prompt, e.Cancel keeps the form open.
    ''' </summary>
    Private Sub frmKiridoMorido_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        '「保存して終了」以外の場合はメインメニューに戻る
        If FormCloseMode = 0 AndAlso isAbort = False Then

            If Me.Visible = False Then
                Me.Visible = True
            End If

            btnキャンセル.PerformClick()
            e.Cancel = True 'KeepOpen

        Else
            ' WindowChenge runs only on a close that is allowed through.
            Call WindowChenge(Me)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' The work type column is copied from the fill grid row by row before the cut view is shown,
    ''' so a name entered on either grid appears on both; this depends on both grids having
    ''' identical rows.
    ''' </summary>
    Private Sub btn切土_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles btn切土.Click
        PSwitch = 0 '表示スイッチ切土

        Dim icount As Integer
        'これで表示をあわせる
        For icount = 0 To Me.TDBGrid_切土.RowCount - 1 '測点の数だけ行われる
            Me.TDBGrid_切土.Item(icount, "工種名") = Me.TDBGrid_盛土.Item(icount, "工種名")
        Next

        Call loKiridoSettei()

    End Sub

    '切土のボタンと初めの時
    Private Sub loKiridoSettei()

        'Caption変更---------------------------------------------------------------------------------
        lbl盛土発生量入力.Visible = False
        ' loKiridoSettei shows the cut grid with its soil-name headings and hides the fill-only
        ' labels, the explanation text and Panel2. It then moves the cut grid to the row selected
        ' in the fill grid, so the same station stays current after the switch.
        lbl切土発生入力.Visible = True
        '--------------------------------------------------------------------------------------------
        'Grid-b--------------------------------------------------------------------------------------
        TDBGrid_切土.Visible = True
        TDBGrid_盛土.Visible = False

        'Grid-見出し---------------------------------------------------------------------------------
        lbl土質名.Visible = True
        lbl路体盛土.Visible = False
        lbl路床盛土.Visible = False
        '土質名
        lbl土質_0.Visible = True
        lbl土質_1.Visible = True
        lbl土質_2.Visible = True
        lbl土質_3.Visible = True
        lbl土質_4.Visible = True
        lbl土質_5.Visible = True
        lbl土質_6.Visible = True
        'ＷＨ
        lbl盛土_0.Visible = False
        lbl盛土_1.Visible = False
        lbl盛土_2.Visible = False
        lbl盛土_3.Visible = False
        lbl盛土_4.Visible = False
        lbl盛土_5.Visible = False
        lbl盛土_6.Visible = False
        lbl盛土_7.Visible = False

        lbl項目.Visible = False
        Panel2.Visible = False
        '--------------------------------------------------------------------------------------------
        btn切土.BackColor = Yellow
        ' The inactive toggle button gets the light grey FromArgb(224, 224, 224), and the active
        ' one is yellow.
        btn盛土.BackColor = Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))

        '２００４／１２／８－－工区対応と同じように行内の列移動を可能に－－
        Me.TDBGrid_切土.Row = Me.TDBGrid_盛土.Row
        Me.TDBGrid_切土.Focus()

    End Sub

    Private Sub btn盛土_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles btn盛土.Click
        Dim icount As Integer

        PSwitch = 1 '表示スイッチ　１が盛土
        For icount = 0 To Me.TDBGrid_盛土.RowCount - 1 '測点の数だけ行われる
            ' Same row-by-row copy in the other direction, so the fill view shows the work types
            ' last edited in the cut grid.
            Me.TDBGrid_盛土.Item(icount, "工種名") = Me.TDBGrid_切土.Item(icount, "工種名")
        Next

        '盛土測点情
        'Caption変更
        Call loMoridoSettei()
    End Sub

    '盛土のボタンが押された時と初めの時
    Private Sub loMoridoSettei()

        'Caption変更---------------------------------------------------------------------------------
        lbl盛土発生量入力.Visible = True
        ' loMoridoSettei mirrors loKiridoSettei for the fill view: the roadbed and subgrade
        ' headings, the eight fill labels, lbl項目 and Panel2 become visible, and the fill grid
        ' takes over the current row from the cut grid.
        lbl切土発生入力.Visible = False
        '--------------------------------------------------------------------------------------------
        'Grid-a--------------------------------------------------------------------------------------
        TDBGrid_切土.Visible = False
        TDBGrid_盛土.Visible = True
        'Grid-見出し---------------------------------------------------------------------------------
        lbl土質名.Visible = False
        lbl路体盛土.Visible = True
        lbl路床盛土.Visible = True
        '土質名
        lbl土質_0.Visible = False
        lbl土質_1.Visible = False
        lbl土質_2.Visible = False
        lbl土質_3.Visible = False
        lbl土質_4.Visible = False
        lbl土質_5.Visible = False
        lbl土質_6.Visible = False
        'ＷＨ
        lbl盛土_0.Visible = True
        lbl盛土_1.Visible = True
        lbl盛土_2.Visible = True
        lbl盛土_3.Visible = True
        lbl盛土_4.Visible = True
        lbl盛土_5.Visible = True
        lbl盛土_6.Visible = True
        lbl盛土_7.Visible = True

        lbl項目.Visible = True
        Panel2.Visible = True
        '--------------------------------------------------------------------------------------------
        btn切土.BackColor = Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        btn盛土.BackColor = Yellow
        '２００４／１２／８－－工区対応と同じように行内の列移動を可能に－－
        Me.TDBGrid_盛土.Row = Me.TDBGrid_切土.Row
        Me.TDBGrid_盛土.Focus()
    End Sub

    '終了ボタンクリック

    Private Sub btn終了_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles btn終了.Click
        '' ｸｴﾘ発行用ｵﾌﾞｼﾞｪｸﾄ
        Dim loConnect As New OleDbConnection
        ' After confirmation the save runs in this order: check work types, delete and re-insert
        ' the cut and fill section rows, delete and re-insert dat_MoridoRyo, update each station's
        ' work type, possibly mark the step complete, then close. Each step commits on its own
        ' connection.
        Dim loCommand As New OleDbCommand
        Dim loReader As OleDbDataReader
        Dim lsSQL As String
        Dim J As Integer = 0

        If MsgBoxResult.Yes <> MsgBox("切土・盛土発生量入力を（更新）保存し終了します。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) Then
            Exit Sub
        Else
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        End If

        Dim icount As Integer

        '入力チェック後に書込む
        '切土・盛土それぞれ入力がある場合工種名がなければメッセージを出してカーソルを当てる
        For icount = 0 To Me.TDBGrid_切土.RowCount - 1
            ' A row needs a work type only when its total, converted with CInt, is nonzero; NULL,
            ' empty and small totals such as "0.4" (CInt gives 0) pass. On the first failure the
            ' cut view is shown with the cursor on that row's column 2, and nothing is written.
            If IsDBNull(TDBGrid_切土.Item(icount, 10)) Then
            ElseIf TDBGrid_切土.Item(icount, 10).ToString = "" Then
            ElseIf CInt(TDBGrid_切土.Item(icount, 10)) = 0 Then
            Else
                If IsDBNull(TDBGrid_切土.Item(icount, "工種名")) OrElse TDBGrid_切土.Item(icount, "工種名").ToString = "" Then
                    MsgBox("工種名の未入力エラーです。工種名を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Call loKiridoSettei()
                    TDBGrid_切土.Row = icount
                    TDBGrid_切土.Col = 2
                    Exit Sub
                End If
            End If
        Next icount
        ' The same rule for the fill grid uses its total column 12 and shows the fill view on
        ' failure.
        For icount = 0 To Me.TDBGrid_盛土.RowCount - 1
            If IsDBNull(TDBGrid_盛土.Item(icount, 12)) Then
            ElseIf TDBGrid_盛土.Item(icount, 12).ToString = "" Then
            ElseIf CInt(TDBGrid_盛土.Item(icount, 12)) = 0 Then
            Else
                If IsDBNull(TDBGrid_盛土.Item(icount, "工種名")) OrElse TDBGrid_盛土.Item(icount, "工種名").ToString = "" Then
                    MsgBox("工種名の未入力エラーです。工種名を入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Call loMoridoSettei()
                    TDBGrid_盛土.Row = icount
                    TDBGrid_盛土.Col = 2
                    Exit Sub
                End If
            End If
        Next icount
        '-------------------------------------------------------------------------
        '切土に触らない測点がある場合のためにdeleteを先にかける

        '切土の削除クエリ
        loConnect = New OleDbConnection(sdmCommon2.makeConnDBStr("Tmp.ewj", GPath))
        loConnect.Open()
        loCommand = loConnect.CreateCommand()

        ' All cut (30) and fill (31) section rows for planMode are deleted first, so a station
        ' whose values were cleared keeps no row; the loops below then insert only nonzero cells.
        lsSQL = "DELETE dat_Danmenseki.*, dat_Danmenseki.bytSekkeijyotai From dat_Danmenseki " & _
                "WHERE dat_Danmenseki.bytSekkeijyotai=" & planMode & " AND (dat_Danmenseki.intKosyuID=30 OR dat_Danmenseki.intKosyuID=31);"
        loCommand.CommandText = lsSQL
        loCommand.ExecuteNonQuery()

        '------------------------------------------------------------------------------------------
        Dim i As Integer
        Dim lsMaeData As String
        Dim lsMaeMorido As String
        Dim lsMoridoSuryo As String
        Dim lsHensyu As String
        '------------------------------切土の書込み開始------------------------------------------
        'まずは、書込む元データを捜す

        lsMaeData = ""


        ' One INSERT per nonzero soil cell, with lngJyunban written as the row index + 1. The
        ' stored rows line up on reload only while the 順番 of grid row n is n + 1.
        For icount = 0 To Me.TDBGrid_切土.RowCount - 1 '測点の数だけ行われる

            For i = 3 To 9

                ' Cells that are NULL, empty or numerically zero are skipped, so a zero cell
                ' leaves no stored row.
                If IsDBNull(TDBGrid_切土.Item(icount, i)) = True Then
                ElseIf TDBGrid_切土.Item(icount, i) = "" Then
                ElseIf TDBGrid_切土.Item(icount, i) <> 0 Then
                    lsMaeData = ""
                    For j = 0 To loDT_Kiri.Rows.Count - 1
                        ' The previous value comes from the load-time snapshot, matched by station
                        ' and by the soil ID of slot i - 3; with no match an empty strMaeData is
                        ' written.
                        If ((icount + 1) = loDT_Kiri.Rows(j)("lngJyunban")) And (Up_Doshitu(i - 3).ID = loDT_Kiri.Rows(j)("intDoshituID")) Then
                            If IsDBNull(loDT_Kiri.Rows(j)("strMaeData")) = True Then
                                lsMaeData = ""
                            Else
                                lsMaeData = loDT_Kiri.Rows(j)("strMaeData")
                            End If
                            Exit For
                        End If
                    Next

                    'WriteSQL文
                    lsSQL = "INSERT INTO dat_Danmenseki ( bytSekkeijyotai, lngJyunban, intKosyuID, intDoshituID, strDanmenseki, strMaeData ) " & _
                        "SELECT DISTINCTROW " & planMode & "," & (icount + 1) & ", 30," & _
                            Up_Doshitu(i - 3).ID & ", ?, ?;"

                    loCommand.CommandText = lsSQL
                    ' OleDb binds ? placeholders by position, so the parameters must be added in
                    ' column order: section value first, then previous value. planMode, the
                    ' station number and the slot ID are inlined into the text.
                    loCommand.Parameters.Clear()
                    loCommand.Parameters.AddWithValue("strDanmenseki", CStr(TDBGrid_切土.Item(icount, i)))
                    loCommand.Parameters.AddWithValue("strMaeData", lsMaeData)
                    '実行
                    loCommand.ExecuteNonQuery()

                End If


            Next
        Next
        'データベースを閉じる
        loConnect.Close()
        loConnect.Dispose()

        '-------------------------切土書込み終了--------------------------

        '-------------------------盛土書込み開始--------------------------
        '盛土部分の書込み

        '盛土測点情報群を消してしまう
        'deleteクエリ
        loConnect = New OleDbConnection(sdmCommon2.makeConnDBStr("Tmp.ewj", GPath))
        loConnect.Open()
        loCommand = loConnect.CreateCommand()

        ' Removes every dat_MoridoRyo row for planMode; only stations with a fill total get a row
        ' back below.
        lsSQL = "DELETE dat_MoridoRyo.*, dat_MoridoRyo.bytSekkeijyotai From dat_MoridoRyo " & _
                "WHERE dat_MoridoRyo.bytSekkeijyotai=" & planMode & ";"
        loCommand.CommandText = lsSQL
        '実行
        loCommand.ExecuteNonQuery()
        'データベースを閉じる
        loConnect.Close()
        loConnect.Dispose()
        '------------------------------------------------------------------------------

        '----------------------------Insertクエリの実行                   s-------------------------
        loConnect = New OleDbConnection(sdmCommon2.makeConnDBStr("Tmp.ewj", GPath))
        loConnect.Open()
        loCommand = loConnect.CreateCommand()

        lsMaeMorido = ""
        lsMoridoSuryo = ""

        For icount = 0 To Me.TDBGrid_盛土.RowCount - 1 '測点の数だけ行われる

            ' lsMaeMorido carries the station's stored strMaeTotal into the section row's
            ' strMaeData; it stays empty when no snapshot row matches or strMaeTotal is NULL.
            lsMaeMorido = ""
            For j = 0 To loDT_Mori.Rows.Count - 1
                If ((icount + 1) = loDT_Mori.Rows(j)("lngJyunban")) Then
                    If IsDBNull(loDT_Mori.Rows(j)("strMaeTotal")) = True Then Exit For '盛土発生数量

                    lsMaeMorido = loDT_Mori.Rows(j)("strMaeTotal")
                    Exit For
                End If
            Next

            ' Only rows whose total column 12 is not NULL are written: first a section row with
            ' intKosyuID 31, intDoshituID 0 and the total as its value, then a dat_MoridoRyo row.
            If IsDBNull(Me.TDBGrid_盛土.Item(icount, 12)) = False Then
                'ゴミ入力防止
                lsMoridoSuryo = Me.TDBGrid_盛土.Item(icount, 12) '盛土発生数量
                lsSQL = "INSERT INTO dat_Danmenseki (bytSekkeijyotai, lngJyunban, intKosyuID, intDoshituID, strDanmenseki, strMaeData)"
                lsSQL = lsSQL & " SELECT DISTINCTROW " & planMode & ", " & (icount + 1) & ", 31, 0, ?, ?;"
                loCommand.CommandText = lsSQL
                loCommand.Parameters.Clear()
                loCommand.Parameters.AddWithValue("strDanmenseki", If(lsMoridoSuryo, ""))
                loCommand.Parameters.AddWithValue("strMaeData", lsMaeMorido)
                loCommand.ExecuteNonQuery()
                '以下のロジックもそうですが「路盛土」といったものを想定していない、また流用できない
                '「路盛土」といったもに対してもう少し柔軟に対応できるようにしなくてはならない
                '処置として問題なし

                lsSQL = "INSERT INTO dat_MoridoRyo ( bytSekkeijyotai, lngJyunban"
                lsHensyu = ""
                loCommand.Parameters.Clear()

                ' Entry i names the dat_MoridoRyo column for grid column i; entries 0 to 2 are
                ' never read because the loop starts at 3.
                Dim lsSQLMoridoRyo() As String = _
                                                New String() {Nothing, Nothing, Nothing, _
                                                ", strMorido", _
                                                ", strRotai1", ", strRotai2", ", strRotai3", ", strRotai4", _
                                                ", strRotoko1", ", strRotoko2", ", strRotoko3", ", strRotoko4", _
                                                ", strTotal"}

                ' The column list and the ? list grow together, one entry per nonblank cell, so
                ' blank cells are left out of the INSERT instead of being stored as empty strings.
                ' Example: generation 3, roadbed 20 and total 22.0 give "( bytSekkeijyotai,
                ' lngJyunban, strMorido, strRotai1, strTotal ) SELECT DISTINCTROW <planMode> ,<n>,
                ' ?, ?, ?".
                For i = 3 To 12
                    If IsDBNull(Me.TDBGrid_盛土.Item(icount, i)) Then
                    ElseIf Trim(Me.TDBGrid_盛土.Item(icount, i)) = "" Then
                    Else
                        lsSQL = lsSQL & lsSQLMoridoRyo(i)
                        lsHensyu = lsHensyu & ", ?"
                        loCommand.Parameters.AddWithValue("p" & i, Trim(Me.TDBGrid_盛土.Item(icount, i)))
                    End If
                Next

                ' Entry j names the column for snapshot column j + 1, from strMaeMorido at 1 to
                ' strMaeTotal at 10; the final Nothing is never reached because j stops at 9.
                Dim lsSQLMaeDaraMoridoRyo() As String = _
                                                New String() {", strMaeMorido", ", strMaeRotai1", ", strMaeRotai2", ", strMaeRotai3", ", strMaeRotai4", _
                                                ", strMaeRotoko1", ", strMaeRotoko2", ", strMaeRotoko3", ", strMaeRotoko4", _
                                                ", strMaeTotal", Nothing}

                For i = 0 To loDT_Mori.Rows.Count - 1
                    If ((icount + 1) = loDT_Mori.Rows(i)("lngJyunban")) Then
                        For j = 0 To 9
                            ' A previous value is carried over only when it is not NULL, not empty
                            ' and not zero, and only the first snapshot row for the station is
                            ' used.
                            If IsDBNull(loDT_Mori.Rows(i)(j + 1)) = False _
                                AndAlso Not (loDT_Mori.Rows(i)(j + 1) = "") _
                                AndAlso loDT_Mori.Rows(i)(j + 1) <> 0 Then
                                lsSQL = lsSQL & lsSQLMaeDaraMoridoRyo(j)
                                lsHensyu = lsHensyu & ", ?"
                                loCommand.Parameters.AddWithValue("m" & j, CStr(loDT_Mori.Rows(i)(j + 1)))
                            End If
                        Next
                        Exit For
                    End If
                Next
                ' The ? placeholders follow in the same order the parameters were added: grid
                ' values first, then previous values.
                lsSQL = lsSQL & ") SELECT DISTINCTROW " & planMode & " ," & (icount + 1) & lsHensyu & ";"
                loCommand.CommandText = lsSQL
                '実行
                loCommand.ExecuteNonQuery()
            End If
        Next
        loConnect.Close()
        loConnect.Dispose()

        '----------------------------工種を書き込む s-------------------------

        loConnect = New OleDbConnection(sdmCommon2.makeConnDBStr("Tmp.ewj", GPath))

        loConnect.Open()
        loCommand = loConnect.CreateCommand()

        lsSQL = "SELECT dat_Sokuten.* From dat_Sokuten Where (((dat_Sokuten.bytSekkeijyotai) = " & planMode & ")) ORDER BY dat_Sokuten.lngJyunban , dat_Sokuten.strSokutenmei;"
        loCommand.CommandText = lsSQL
        loReader = loCommand.ExecuteReader(CommandBehavior.SingleResult)

        '追加測点情報の読込み
        If loReader.HasRows = True Then

            ' Stations are read again only to count them; for the n-th station, loKousyuNM_Update
            ' writes grid row n's work type to lngJyunban n + 1.
            J = 0
            While loReader.Read()
                Call loKousyuNM_Update(J)
                J = J + 1
            End While
            loReader.Close()
        End If

        loConnect.Close()
        loConnect.Dispose()

        '----------------------------工種を書き込む e-------------------------

        loConnect = New OleDbConnection(sdmCommon2.makeConnDBStr("Tmp.ewj", GPath))

        loConnect.Open()
        loCommand = loConnect.CreateCommand()

        ' The step is marked complete only when at least one cut or fill section row exists for
        ' planMode after the writes.
        lsSQL = "SELECT dat_Danmenseki.* From dat_Danmenseki " & _
                "WHERE (((dat_Danmenseki.bytSekkeijyotai)=" & planMode & ") AND ((dat_Danmenseki.intKosyuID)=30)) OR (((dat_Danmenseki.bytSekkeijyotai)=" & planMode & ") AND ((dat_Danmenseki.intKosyuID)=31));"
        loCommand.CommandText = lsSQL
        loReader = loCommand.ExecuteReader(CommandBehavior.SingleResult)

        If loReader.HasRows = True Then
            Call loNyuuryoku_Update()
        End If

        loConnect.Close()
        loConnect.Dispose()

        ' FormCloseMode is 1 only while Close runs, which lets FormClosing pass; it is reset right
        ' away so that any later close request again goes through the cancel flow.
        FormCloseMode = 1 '画面を閉じるモードは保存して閉じる場合、１、何もしないで閉じる場合は０を取る
        Me.Close()
        FormCloseMode = 0 '画面を閉じるモードは保存して閉じる場合、１、何もしないで閉じる場合は０を取る

        frmMainmenu.Show()

    End Sub

    ''' <summary>
    ''' Writes one grid row's work type to the dat_Sokuten row whose lngJyunban is the row index +
    ''' 1; a Nothing name is written as an empty string. The grid is chosen by PSwitch, and the
    ''' toggle buttons and the column 2 mirroring keep both grids' names in step.
    ''' </summary>
    Private Sub loKousyuNM_Update(ByVal lngJyunban As Integer)

        Dim loConnect As New OleDbConnection '切土用
        Dim loCommand As New OleDbCommand '切土用

        Dim lsSQL As String ''SQL文
        Dim wKosyu As String

        If PSwitch = 0 Then
            wKosyu = Me.TDBGrid_切土.Item(lngJyunban, "工種名")
        Else
            wKosyu = Me.TDBGrid_盛土.Item(lngJyunban, "工種名")
        End If

        loConnect = New OleDbConnection(sdmCommon2.makeConnDBStr("Tmp.ewj", GPath))
        loConnect.Open()
        loCommand = loConnect.CreateCommand()
        'Updateクエリの実行
        'SQL文
        lsSQL = "UPDATE dat_Sokuten SET strKosyumei = ? WHERE bytSekkeijyotai = " & planMode & " AND lngJyunban = " & lngJyunban + 1
        loCommand.CommandText = lsSQL
        loCommand.Parameters.AddWithValue("strKosyumei", If(wKosyu, ""))
        loCommand.ExecuteNonQuery()
        loConnect.Close()
        loConnect.Dispose()

    End Sub

    ''' <summary>
    ''' Sets the MNU_KIRIDOMORIDO step of planMode to Complete through setProcState when dat_Sokuten
    ''' has at least one station for planMode; otherwise nothing changes.
    ''' </summary>
    Private Sub loNyuuryoku_Update()

        Dim loConnect As New OleDbConnection
        Dim loCommand As New OleDbCommand
        Dim loReader As OleDbDataReader
        Dim lsSQL As String

        loConnect = New OleDbConnection(sdmCommon2.makeConnDBStr("Tmp.ewj", GPath))
        loConnect.Open()
        loCommand = loConnect.CreateCommand()
        'ExecuteReaderのSQL
        lsSQL = "SELECT dat_Sokuten.* From dat_Sokuten WHERE (((dat_Sokuten.bytSekkeijyotai)=" & planMode & "));"
        loCommand.CommandText = lsSQL
        loReader = loCommand.ExecuteReader(CommandBehavior.SingleResult)
        If loReader.HasRows = True Then
            Call setProcState(planMode, MNU_KIRIDOMORIDO, ProcStateMode.Complete)
        End If

        loConnect.Close()
        loConnect.Dispose()
    End Sub

    'キャンセルボタン
    Private Sub btnキャンセル_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles btnキャンセル.Click
        '確認後メインメニューへ
        If DataChange = True Then
            ' Without edits the form closes without asking; if the user declines the prompt, the
            ' form stays open.
            If MsgBoxResult.Yes <> MsgBox("切土・盛土発生量入力の変更をキャンセルします。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) Then
                Exit Sub
            End If
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' The same FormCloseMode bracket as the save, so FormClosing lets this close through
        ' instead of pressing this button again.
        FormCloseMode = 1 '画面を閉じるモードは保存して閉じる場合、１、何もしないで閉じる場合は０を取る
        Me.Close()
        FormCloseMode = 0 '画面を閉じるモードは保存して閉じる場合、１、何もしないで閉じる場合は０を取る

        frmMainmenu.Show()

    End Sub

    ''' <summary>
    ''' Runs after a cell is committed. For soil columns 3 to 9 it rewrites the edited cell with one
    ''' decimal and recomputes total column 10 from all seven soil cells. The format "#0.0;-#0.0;#"
    ''' shows negatives with a minus sign and leaves the total blank when it is zero. Example: 12.34
    ''' is shown as 12.3, and soil values 12.5 and -12.5 leave the total blank.
    ''' </summary>
    Private Sub TDBGrid_切土_AfterColUpdate(sender As Object, e As ColEventArgs) Handles TDBGrid_切土.AfterColUpdate
        ' ｸﾞﾘｯﾄﾞ上の列位置とデータテーブルの列位置は違うので　注意

        Dim dbgAp As Integer
        Dim dbgHe As Integer
        Dim dbgGy As Integer
        Dim double切土 As Decimal
        dbgAp = Me.TDBGrid_切土.Col
        dbgHe = Me.TDBGrid_切土.Row
        '----------------------

        double切土 = 0

        '------------------------図面積データの入力文字チェック-----------------------------------
        '-----------入った時点で文字が入っているかのチェック----------

        DataChange = True
        ' DataChange is set for any committed column, work type included; formatting and totals
        ' apply only to the soil columns.
        If (dbgAp >= 3) And dbgAp <= 9 Then '土質列かの判断
            'データテーブルへ保持[dbgHe,dbgAp]
            Select Case dbgAp
                Case 3 To 9
                    If IsDBNull(TDBGrid_切土.Item(dbgHe, dbgAp)) = False Then
                        If TDBGrid_切土.Item(dbgHe, dbgAp).ToString <> "" Then
                            TDBGrid_切土.Columns(dbgAp).Text = Format(CDec(TDBGrid_切土.Item(dbgHe, dbgAp)), "#0.0")
                        End If
                    End If
            End Select
            For dbgGy = 3 To 9
                If IsDBNull(TDBGrid_切土.Item(dbgHe, dbgGy)) = True Then
                ElseIf TDBGrid_切土.Item(dbgHe, dbgGy).ToString = "" Then
                Else
                    '土質の足し算をする
                    double切土 = double切土 + CDec(TDBGrid_切土.Item(dbgHe, dbgGy))
                End If
            Next
            '合計のデータテーブルに要素として放り込む
            TDBGrid_切土.Columns(10).Text = double切土.ToString("#0.0;-#0.0;#")

            double切土 = 0

        End If

    End Sub

    '-----------------------------------------------------
    '工種名がないと入力できない
    '-----------------------------------------------------
    Private Sub TDBGrid_切土_BeforeColUpdate(sender As Object, e As BeforeColUpdateEventArgs) Handles TDBGrid_切土.BeforeColUpdate
        ' ｸﾞﾘｯﾄﾞ上の列位置とデータテーブルの列位置は違うので　注意
        Dim dbgAp As Integer
        ' Checks an entry before commit; every rejection clears the cell text and sets e.Cancel.
        ' Empty input passes unchecked. A changed column 2 is copied into the same row of the fill
        ' grid. A soil value needs a work type in its row, must pass both numeric checks, and must
        ' be above -100000 and below 1000000. Example: 999999.9 passes, while 1000000 and -100000
        ' are rejected.
        Dim dbgHe As Integer
        dbgAp = Me.TDBGrid_切土.Col
        dbgHe = Me.TDBGrid_切土.Row

        ' NULLチェック
        If IsDBNull(TDBGrid_切土.Columns(dbgAp).Text) Then
        ElseIf TDBGrid_切土.Columns(dbgAp).Text = "" Then
        Else
            Select Case dbgAp
                Case Is = 2
                    If TDBGrid_切土.Columns(dbgAp).DataChanged = True Then
                        '盛土の方に転写
                        TDBGrid_盛土.Item(dbgHe, dbgAp) = TDBGrid_切土.Columns(dbgAp).Text
                    End If
                Case 3 To 9
                    If (IsDBNull(TDBGrid_切土.Item(dbgHe, "工種名")) = True) OrElse (TDBGrid_切土.Item(dbgHe, "工種名") = "") Then
                        If (IsDBNull(TDBGrid_切土.Columns(dbgAp).Text) = True) AndAlso (TDBGrid_切土.Columns(dbgAp).Text <> "") AndAlso (TDBGrid_切土.Columns(dbgAp).Text = 0) Then
                        Else
                            MsgBox("工種名を先に入力してください。", MsgBoxStyle.Information, My.Application.Info.Title)
                            TDBGrid_切土.Columns(dbgAp).Text = ""
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If

                    ' Both checks are needed: Check_IsNumeric rejects characters IsNumeric may
                    ' accept, such as commas, spaces or exponent letters, and IsNumeric rejects a
                    ' lone sign or point that Check_IsNumeric lets through.
                    If Check_IsNumeric(TDBGrid_切土.Columns(dbgAp).Text) = False OrElse Not IsNumeric(TDBGrid_切土.Columns(dbgAp).Text) Then
                        MsgBox("入力データに誤りがあります。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        TDBGrid_切土.Columns(dbgAp).Text = ""
                        e.Cancel = True
                        Exit Sub
                    End If

                    '------------図面積データの数値大き過ぎ小さき過ぎチェック--
                    If (IsDBNull(TDBGrid_切土.Columns(dbgAp).Text) = False) AndAlso (TDBGrid_切土.Columns(dbgAp).Text <> "") Then

                        ' A zero is blanked and accepted without a message, so the save writes
                        ' only nonzero cells.
                        If TDBGrid_切土.Columns(dbgAp).Text = 0 Then
                            TDBGrid_切土.Columns(dbgAp).Text = ""
                            Exit Sub
                        End If
                        If TDBGrid_切土.Columns(dbgAp).Text >= 1000000 Then
                            MsgBox("入力データが大き過ぎます。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            TDBGrid_切土.Columns(dbgAp).Text = ""
                            e.Cancel = True
                            Exit Sub
                        End If
                        If TDBGrid_切土.Columns(dbgAp).Text <= -100000 Then
                            MsgBox("入力データが小さ過ぎます。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            TDBGrid_切土.Columns(dbgAp).Text = ""
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                    '----------------

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Works like the cut grid's handler over columns 3 to 11, except that column 3 is subtracted
    ''' from the total in column 12. Example: roadbed 20, subgrade 5 and generation 3 give 22.0, and
    ''' a generation of 4 on its own gives -4.0.
    ''' </summary>
    Private Sub TDBGrid_盛土_AfterColUpdate(sender As Object, e As ColEventArgs) Handles TDBGrid_盛土.AfterColUpdate

        Dim dbgAp As Integer
        Dim dbgHe As Integer
        Dim dbgGy As Integer
        Dim double盛土 As Decimal

        dbgAp = Me.TDBGrid_盛土.Col
        dbgHe = Me.TDBGrid_盛土.Row

        double盛土 = 0
        '----------------------
        DataChange = True
        '------------------------図面積データの入力文字チェック-----------------------------------
        '-----------入った時点で文字が入っているかのチェック----------

        If (dbgAp >= 3) And (dbgAp <= 11) Then '土質列かの判断

            Select Case dbgAp
                Case 3 To 11
                    If IsDBNull(TDBGrid_盛土.Item(dbgHe, dbgAp)) = False Then
                        If TDBGrid_盛土.Item(dbgHe, dbgAp).ToString <> "" Then
                            TDBGrid_盛土.Columns(dbgAp).Text = Format(CDec(TDBGrid_盛土.Item(dbgHe, dbgAp)), "#0.0")
                        End If
                    End If
            End Select

            'データテーブルへ保持[dbgHe,dbgAp]
            For dbgGy = 3 To 11
                If IsDBNull(TDBGrid_盛土.Item(dbgHe, dbgGy)) = True Then
                ElseIf (TDBGrid_盛土.Item(dbgHe, dbgGy) = "") Then
                Else
                    ' 「盛土発生数量」は合計から差し引くので符号をひっくり返す。
                    If dbgGy = 3 Then
                        double盛土 = double盛土 + (CDec(TDBGrid_盛土.Item(dbgHe, dbgGy)) * (-1))
                    Else
                        '土質の足し算をする
                        double盛土 = double盛土 + CDec(TDBGrid_盛土.Item(dbgHe, dbgGy))
                    End If
                End If
            Next
            '合計のデータテーブルに要素として放り込む
            TDBGrid_盛土.Columns(12).Text = double盛土.ToString("#0.0;-#0.0;#")

            double盛土 = 0

        End If
    End Sub

    ''' <summary>
    ''' Applies the same checks as the cut grid over columns 3 to 11, with two differences. Column 3
    ''' must not be negative, since the sign comes from the subtraction in the total. A zero entry
    ''' is blanked and also rejected through e.Cancel.
    ''' </summary>
    Private Sub TDBGrid_盛土_BeforeColUpdate(sender As Object, e As BeforeColUpdateEventArgs) Handles TDBGrid_盛土.BeforeColUpdate
        ' ｸﾞﾘｯﾄﾞ上の列位置とデータテーブルの列位置は違うので　注意

        Dim dbgAp As Integer
        Dim dbgHe As Integer
        dbgAp = Me.TDBGrid_盛土.Col
        dbgHe = Me.TDBGrid_盛土.Row


        If IsDBNull(TDBGrid_盛土.Columns(dbgAp).Text) Then
        ElseIf TDBGrid_盛土.Columns(dbgAp).Text = "" Then
        Else
            Select Case dbgAp
                Case Is = 2
                    If TDBGrid_盛土.Columns(dbgAp).DataChanged = True Then
                        'グリッドの転写
                        TDBGrid_切土.Item(dbgHe, dbgAp) = TDBGrid_盛土.Columns(dbgAp).Text
                    End If
                Case 3 To 11
                    If (IsDBNull(TDBGrid_盛土.Item(dbgHe, "工種名")) = True) OrElse (TDBGrid_盛土.Item(dbgHe, "工種名") = "") Then
                        If (IsDBNull(TDBGrid_盛土.Columns(dbgAp).Text) = True) AndAlso (TDBGrid_盛土.Columns(dbgAp).Text <> "") AndAlso (TDBGrid_盛土.Columns(dbgAp).Text = 0) Then
                        Else
                            MsgBox("工種名を先に入力してください。", MsgBoxStyle.Information, My.Application.Info.Title)
                            TDBGrid_盛土.Columns(dbgAp).Text = ""
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If

                    '入力データの文字チェック
                    If Check_IsNumeric(TDBGrid_盛土.Columns(dbgAp).Text) = False OrElse Not IsNumeric(TDBGrid_盛土.Columns(dbgAp).Text) Then
                        MsgBox("入力データに誤りがあります。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        TDBGrid_盛土.Columns(dbgAp).Text = ""
                        e.Cancel = True
                        Exit Sub
                    End If

                    '盛土「発生数量」を絶対値にする
                    If dbgAp = 3 Then
                        If CDec(TDBGrid_盛土.Columns(dbgAp).Text) < 0 Then
                            MsgBox("盛土発生数量は絶対値で入力してください。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            TDBGrid_盛土.Columns(dbgAp).Text = ""
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If

                    '------------図面積データの数値大き過ぎ小さき過ぎチェック--
                    If (IsDBNull(TDBGrid_盛土.Columns(dbgAp).Text) = False) AndAlso (TDBGrid_盛土.Columns(dbgAp).Text <> "") Then

                        If TDBGrid_盛土.Columns(dbgAp).Text = 0 Then
                            TDBGrid_盛土.Columns(dbgAp).Text = ""
                            e.Cancel = True
                            Exit Sub
                        End If
                        If TDBGrid_盛土.Columns(dbgAp).Text >= 1000000 Then
                            MsgBox("入力データが大き過ぎます。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            TDBGrid_盛土.Columns(dbgAp).Text = ""
                            e.Cancel = True
                            Exit Sub
                        End If
                        If TDBGrid_盛土.Columns(dbgAp).Text <= -100000 Then
                            MsgBox("入力データが小さ過ぎます。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            TDBGrid_盛土.Columns(dbgAp).Text = ""
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                    '----------------   
            End Select
        End If
    End Sub


    ''' <summary>
    ''' Scans the text one character at a time, accepting digits, a + or - only as the first
    ''' character, and at most one decimal point; any other character returns False at once. No
    ''' digit is required, so "", "-" and "." return True, which is why callers also use IsNumeric.
    ''' Examples: "-12.5" is True, while "1-2", "1.2.3" and "1,000" are False.
    ''' </summary>
    Public Function Check_IsNumeric(ByVal KeyStr As String)
        Dim i As Short

        Dim j As Short
        Dim Sno As Integer
        Dim sflg As Short '小数点存在フラグ（０－なし、１－あり）
        j = Len(KeyStr)
        Check_IsNumeric = True
        sflg = 0

        For i = 1 To j
            Sno = Asc(Mid(KeyStr, i, 1))
            If Sno >= Asc("0") And Sno <= Asc("9") Then
            ElseIf Sno = Asc("+") Or Sno = Asc("-") Then
                If i = 1 Then
                Else
                    Check_IsNumeric = False
                    Exit Function
                End If
            ElseIf Sno = Asc(".") Then
                sflg = sflg + 1
                If sflg <= 1 Then
                Else
                    Check_IsNumeric = False
                    Exit Function
                End If
            Else
                Check_IsNumeric = False 'その他の文字
                Exit Function
            End If
        Next i
    End Function

    ''' <summary>
    ''' Colours a cell red when its text differs from the previous value in loDT_MK at column c - 2
    ''' of the same row; grid column 3, slot 0, is compared with MaeData1. Blank cells, columns 0 to
    ''' 2 and planMode 0 keep the default colour. A NULL previous value is replaced by an empty
    ''' string in loDT_MK itself, so a filled cell with no previous value turns red.
    ''' </summary>
    Private Sub TDBGrid_切土_FetchCellStyle(sender As Object, e As FetchCellStyleEventArgs) Handles TDBGrid_切土.FetchCellStyle
        Dim I1 As Integer '行
        Dim I2 As Integer '列

        I1 = e.Row
        I2 = e.Col

        If IsDBNull(TDBGrid_切土.Item(I1, I2)) = True Then Exit Sub
        If TDBGrid_切土.Item(I1, I2) = "" Then Exit Sub
        If I2 <= 2 Then Exit Sub

        If sdmCommon.planMode = 0 Then Exit Sub

        If IsDBNull(loDT_MK.Rows(I1)(I2 - 2)) = True Then loDT_MK.Rows(I1)(I2 - 2) = ""
        If TDBGrid_切土.Item(I1, I2) <> loDT_MK.Rows(I1)(I2 - 2) Then
            e.CellStyle.ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' The same rule against loDT_MM: grid column 3 is compared with the previous generation
    ''' quantity, 4 to 7 with strMaeRotai1 to 4, and 8 to 11 with strMaeRotoko1 to 4.
    ''' </summary>
    Private Sub TDBGrid_盛土_FetchCellStyle(sender As Object, e As FetchCellStyleEventArgs) Handles TDBGrid_盛土.FetchCellStyle
        Dim I1 As Integer '行
        Dim I2 As Integer '列

        I1 = e.Row
        I2 = e.Col

        If IsDBNull(TDBGrid_盛土.Item(I1, I2)) = True Then Exit Sub
        If TDBGrid_盛土.Item(I1, I2) = "" Then Exit Sub
        If I2 <= 2 Then Exit Sub

        If sdmCommon.planMode = 0 Then Exit Sub

        If IsDBNull(loDT_MM.Rows(I1)(I2 - 2)) = True Then loDT_MM.Rows(I1)(I2 - 2) = ""
        If TDBGrid_盛土.Item(I1, I2) <> loDT_MM.Rows(I1)(I2 - 2) Then
            e.CellStyle.ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' Reshapes the cut snapshot into one row per grid row, in grid order, so that FetchCellStyle
    ''' can index it by grid row. Each snapshot row is matched to a grid row by station order (順番
    ''' against lngJyunban) and then to a slot by soil ID.
    ''' </summary>
    Private Sub loMaeDataTable_Kiri()

        Dim dt_M As New DataTable
        Dim dr As DataRow
        Dim I2 As Integer
        Dim j2 As Integer
        Dim l_Str As String
        Dim I1 As Integer

        dt_M.Select("")

        dt_M.Columns.Add("測点順", Type.GetType("System.String"))
        ' Up_Doshitu has seven elements, so MaeData1 to MaeData7 follow 測点順, which gives the c - 2
        ' mapping for grid columns 3 to 9.
        For I2 = 0 To Up_Doshitu.Length - 1
            dt_M.Columns.Add("MaeData" & (I2 + 1), Type.GetType("System.String"))
        Next

        I1 = 0
        ' The For Each only counts the grid rows; I1 is the row index used both to read 順番 and to
        ' address the new row.
        For Each rowx As DataRow In TDBGrid_切土.Rows
            l_Str = TDBGrid_切土.Item(I1, "順番")
            dr = dt_M.NewRow
            dr("測点順") = l_Str
            dt_M.Rows.Add(dr)
            ' Every snapshot row with the station's order is applied, one per soil, since a
            ' station can hold several cut rows.
            For I2 = 0 To loDT_Kiri.Rows.Count - 1
                If l_Str = loDT_Kiri.Rows(I2)("lngJyunban") Then
                    For j2 = 0 To Up_Doshitu.Length - 1
                        If Up_Doshitu(j2).ID = loDT_Kiri.Rows(I2)("intDoshituID") Then
                            dt_M.Rows(I1)("MaeData" & (j2 + 1)) = loDT_Kiri.Rows(I2)("strMaeData")
                            Exit For
                        End If
                    Next
                End If
            Next
            I1 = I1 + 1
        Next

        loDT_MK = dt_M.Copy
    End Sub

    ''' <summary>
    ''' Does the same reshaping for the fill snapshot: 測点順, then the previous generation quantity,
    ''' then four roadbed and four subgrade values, so grid columns 3 to 11 map to columns 1 to 9.
    ''' Only the first snapshot row with the station's order is used, and strMaeTotal is not carried
    ''' over.
    ''' </summary>
    Private Sub loMaeDataTable_Mori()

        Dim dt_M As New DataTable
        Dim dr As DataRow
        Dim I2 As Integer
        Dim j2 As Integer
        Dim l_Str As String
        Dim I1 As Integer

        dt_M.Select("")

        dt_M.Columns.Add("測点順", Type.GetType("System.String"))
        dt_M.Columns.Add("盛土発生数量", Type.GetType("System.String"))
        For I2 = 1 To 4
            dt_M.Columns.Add("strMaeRotai" & I2, Type.GetType("System.String"))
        Next
        For I2 = 1 To 4
            dt_M.Columns.Add("strMaeRotoko" & I2, Type.GetType("System.String"))
        Next

        I1 = 0
        For Each rowx As DataRow In TDBGrid_盛土.Rows
            l_Str = TDBGrid_盛土.Item(I1, "順番")
            dr = dt_M.NewRow
            dr("測点順") = l_Str
            dt_M.Rows.Add(dr)
            For I2 = 0 To loDT_Mori.Rows.Count - 1
                If l_Str = loDT_Mori.Rows(I2)("lngJyunban") Then
                    dt_M.Rows(I1)("盛土発生数量") = loDT_Mori.Rows(I2)("strMaeMorido")

                    For j2 = 1 To 4
                        dt_M.Rows(I1)("strMaeRotai" & j2) = loDT_Mori.Rows(I2)("strMaeRotai" & j2)
                    Next
                    For j2 = 1 To 4
                        dt_M.Rows(I1)("strMaeRotoko" & j2) = loDT_Mori.Rows(I2)("strMaeRotoko" & j2)
                    Next
                    Exit For
                End If
            Next
            I1 = I1 + 1
        Next

        loDT_MM = dt_M.Copy
    End Sub


    Private Sub TDBGrid_盛土_RowColChange(sender As Object, e As RowColChangeEventArgs) Handles TDBGrid_盛土.RowColChange
        ' The Static array is built once and kept across calls.
        Static targetColumns() As Integer = {1, 12}

        ' Whenever the cursor lands on column 1 or the total column 12, it is sent back to the
        ' column it came from, so neither column can be entered with the keys or the mouse.
        If System.Array.IndexOf(targetColumns, TDBGrid_盛土.Col) <> -1 Then
            TDBGrid_盛土.Col = e.LastCol
        End If
    End Sub

    Private Sub TDBGrid_切土_RowColChange(sender As Object, e As RowColChangeEventArgs) Handles TDBGrid_切土.RowColChange
        Static targetColumns() As Integer = {1, 10}

        ' The same for column 1 and the cut total column 10.
        If System.Array.IndexOf(targetColumns, TDBGrid_切土.Col) <> -1 Then
            TDBGrid_切土.Col = e.LastCol
        End If
    End Sub

    '盛り土・切り土の工種が登録されているかを調べる
    Private Function ChkKiridoMoridoKosyu(ByVal koshu As Integer) As Boolean
        ' Returns True when dat_Kosyu has a row with this intKosyuID for planMode; Shown calls it
        ' with 31 for fill and 30 for cut to decide which toggle buttons are enabled. The Using
        ' blocks close the command and the connection on the early Return as well.
        Dim ConStr As String
        Dim sql As String

        'データベースへの接続
        ConStr = sdmCommon2.makeConnDBStr("Tmp.ewj", GPath)
        Using Cn As New OleDbConnection(ConStr)

            sql = ""
            sql = "SELECT dat_Kosyu.intKosyuID"
            sql = sql & " From dat_Kosyu"
            sql = sql & " WHERE ((dat_Kosyu.intKosyuID=" & koshu.ToString & ") AND (dat_Kosyu.bytSekkeijyotai=" & planMode.ToString & "));"

            Using Com As New OleDbCommand(sql, Cn)
                Dim dr As OleDbDataReader

                '接続
                Cn.Open()
                dr = Com.ExecuteReader()
                If dr.HasRows = True Then
                    Return True
                End If
            End Using
        End Using

        Return False
    End Function
End Class
