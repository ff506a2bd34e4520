Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports System.Math

Partial Public Class ClsKeisan
    ''' <summary>
    ''' Builds the second half of schedule form 4 for the current plan mode. It deletes and rebuilds
    ''' this method's own codes (39 to 53) and the whole reuse list. It reads code '25' and '31' to
    ''' '36' rows, which this method never writes, so those must already exist. bytYusen picks which
    ''' reuse priority column orders the leg amounts.
    ''' </summary>
    Private Sub CyosyoKeisan2(ByVal bytYusen As Byte)
        '土積調書様式４を作成する
        Dim tblJyudan As DataTable
        ' tblDoshitu2 holds the class 2 soils (bytDkbn 2) and tblDoshitu1 the class 1 soils, each
        ' with its fill-condition flag. After the main loop, tblDoshitu1 is disposed and reused
        ' for the per-class summary query.
        Dim tblDoshitu2 As DataTable
        Dim tblDoshitu1 As DataTable
        Dim tblWork As DataTable
        Dim tblSub As DataTable
        ' dblUnpanB and dblUnpanD are the B and D haul pools. Rising intervals fill them, and the
        ' leg amounts of the next station with a sequence number draw them down. They are reset to
        ' 0 after each such station.
        Dim dblUnpanB As Double
        Dim dblUnpanD As Double
        ' sngDoryo and sngZan are scratch values reused by several steps: the leg split, the reuse
        ' spread, and the '43' to '53' rows. Each step sets them before use, so no value carries
        ' between steps.
        Dim sngDoryo As Single
        Dim sngZan As Single
        Dim sngLine As Single
        ' intRyuyoCnt is the number of reuse rows met so far in the walk. It is also the top index
        ' of intRyuyoNo, sngKyori and sngRyuyoRyo that the backward reuse loop reads.
        Dim intRyuyoCnt As Integer
        Dim bytRyuyoHou As Byte
        Dim blnRyuyo As Boolean
        Dim intIdx As Integer
        Dim intDoshituMax As Integer
        Dim strSQL As String
        Dim strBDZ As String = ""
        ' bytGyo numbers the kubun 3 rows for unabsorbed leg amounts. It is a Byte, so a 256th run
        ' of rising intervals would overflow it.
        Dim bytGyo As Byte
        ' sngTI starts at 0 and only grows from falling intervals. It is written once after the
        ' loop as the kubun 4 row.
        Dim sngTI As Single
        Dim blnUnpan As Boolean
        ' bytFlgCyoten starts at 0 and is not reset per row. It keeps the last bytflgcyoten read
        ' from a row with no reuse number until a later rule sets it back to 0.
        Dim bytFlgCyoten As Byte
        Dim intDMax As Integer
        ' The B, D and C line arrays hold one station's split per soil ID. They feed '39' to '41'
        ' and the later '43' to '53' calculations for the same station.
        Dim sngLineB() As Single
        Dim sngLineD() As Single
        Dim sngLineC() As Single
        Dim intRyuyoMax As Integer
        ' sngRyuyoRyo(n, h) is the still-unspent reuse amount of the n-th reuse entry for method
        ' h. Leg amounts draw it down, newest entry first.
        Dim sngRyuyoRyo(,) As Single
        Dim intRyuyoNo() As Integer
        Dim sngKyori() As Single

        ' The three commands are built once and reused for every write. Only their parameter
        ' values change between calls.
        Dim cmdCyosyo As OleDbCommand
        Dim cmdIns As OleDbCommand
        Dim cmdUpd As OleDbCommand

        ' rowA and rowB are consecutive rows of tblJyudan. Each pass handles the interval between
        ' them.
        Dim rowA As DataRow
        Dim rowB As DataRow
        Dim intA As Integer
        Dim intB As Integer

        '---土積データ削除
        strSQL = "DELETE *"
        ' dat_DosekiCyosyo holds all form codes for every plan mode. The WHERE clause limits the
        ' delete to the current mode.
        strSQL = strSQL & " From dat_DosekiCyosyo"
        ' Only codes above 38 are deleted, which are the codes this method writes. The '25' and
        ' '31' to '36' rows it reads later are kept, so the method can run again on the same data.
        strSQL = strSQL & " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND ((CInt([strCyoshoBunrui]))>38));"

        ' The delete runs before any insert, so the '41' and '52' bulk inserts below start from no
        ' rows of their own codes.
        Using Command1 As New OleDbCommand(strSQL, MyDB)
            Command1.ExecuteNonQuery()
        End Using

        '---流用変換一覧テーブルの削除
        strSQL = "DELETE dat_RyuyoKankeiItiran"
        ' The whole reuse list for this plan mode is cleared. The update-or-insert logic below
        ' assumes it starts empty.
        strSQL = strSQL & " From dat_RyuyoKankeiItiran"
        ' Other plan modes' reuse rows are not touched.
        strSQL = strSQL & " WHERE (((dat_RyuyoKankeiItiran.bytSekkeijyotai)=" & sdmCommon.planMode & "));"

        Using Command2 As New OleDbCommand(strSQL, MyDB)
            Command2.ExecuteNonQuery()
        End Using

        '---土質の数を数える
        strSQL = "SELECT MAX(dat_Doshitu.bytDoshituID) as DMAX"
        strSQL = strSQL & " From dat_Doshitu"
        strSQL = strSQL & " WHERE (((dat_Doshitu.bytSekkeijyotai)=" & sdmCommon.planMode & "));"

        tblWork = OpenRecordset(strSQL, MyDB)
        intDMax = 0
        Using Command2 As New OleDbCommand(strSQL, MyDB)
            ' MAX gives the largest soil ID for this plan mode. With Option Strict Off the result
            ' converts to Integer implicitly, so a Null result, with no soil rows, makes the
            ' conversion fail. This method therefore needs at least one soil row.
            intDMax = Command2.ExecuteScalar()
        End Using

        ' These arrays are indexed directly by bytDoshituID, so IDs must lie between 0 and the
        ' maximum read above. Index 0 is never reset.
        ReDim sngLineB(intDMax)     'A岩線∇
        ReDim sngLineD(intDMax)     'B岩線∇
        ReDim sngLineC(intDMax)     'C岩線∇
        ' intDoshituMax bounds the per-station reset loop. That loop starts at 1, so soil ID 0, if
        ' present, is never cleared.
        intDoshituMax = intDMax

        strSQL = "SELECT Max(dat_JyudanRyuyo.intRyuyoNo1) AS maxno"
        strSQL = strSQL & " From dat_JyudanRyuyo"
        strSQL = strSQL & " Where (((dat_JyudanRyuyo.bytSekkeijyotai) = " & sdmCommon.planMode & "))"
        tblWork = OpenRecordset(strSQL, MyDB)
        intRyuyoMax = 0
        Using Command As New OleDbCommand(strSQL, MyDB)
            Dim objMax As Object = Command.ExecuteScalar
            ' A Null MAX, with no reuse rows, leaves intRyuyoMax at 0, so the arrays still get 6
            ' slots.
            If Not IsDBNull(objMax) Then intRyuyoMax = CType(objMax, Integer)
        End Using
        ' Rows are indexed from 1 by intRyuyoCnt, with extra room past the largest reuse number.
        ' The second index is bytRyuyoHou, and the walk below uses only columns 1 and 2.
        ReDim sngRyuyoRyo(intRyuyoMax + 5, 2)
        ' These are indexed by intRyuyoCnt, the count of reuse rows, not by reuse number. The
        ' number of rows with a reuse number must therefore stay at or below intRyuyoMax + 5.
        ReDim intRyuyoNo(intRyuyoMax + 5)
        ReDim sngKyori(intRyuyoMax + 5)

        strSQL = "INSERT INTO dat_DosekiCyosyo ( bytSekkeijyotai, strCyoshoBunrui, lngJyunban, bytDoshituID, sglDoryo )"
        ' '41' for soils not meeting the fill condition is the sum of sngRisseki times the numeric
        ' value of strHenkaC. Soils meeting the condition get '41' per station inside the loop
        ' instead, so a soil never gets both.
        strSQL = strSQL & " SELECT dat_Risseki.bytSekkeijyotai, '41' AS Cbunrui, dat_Risseki.lngJyunban, dat_Risseki.bytDoshituID, Sum([sngRisseki]*Val([strHenkaC])) AS sum_doryo"
        ' The inner join drops dat_Risseki rows whose soil ID has no dat_Doshitu row for the same
        ' plan mode.
        strSQL = strSQL & " FROM dat_Risseki INNER JOIN dat_Doshitu ON (dat_Risseki.bytSekkeijyotai = dat_Doshitu.bytSekkeijyotai) AND (dat_Risseki.bytDoshituID = dat_Doshitu.bytDoshituID)"

        '土砂搬出工は含む
        '盛土工を含まない (第1土質Ｂ、Ｄ、Ｅ)       ⇒ '41' セル Ｅ列
        strSQL = strSQL & " WHERE (((dat_Risseki.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND (Not (dat_Risseki.strCyoshoBunrui) Is Null And (dat_Risseki.strCyoshoBunrui)<>'' And (dat_Risseki.strCyoshoBunrui)<>'5') AND ((dat_Doshitu.blnMoridoJyoken1)=False))"
        ' Grouping by station and soil gives one '41' row per station and soil. Val turns a
        ' non-numeric strHenkaC into 0, so such rows add nothing.
        strSQL = strSQL & " GROUP BY dat_Risseki.bytSekkeijyotai, '41', dat_Risseki.lngJyunban, dat_Risseki.bytDoshituID;"
        Using Command1 As New OleDbCommand(strSQL, MyDB)
            Command1.ExecuteNonQuery()
        End Using

        strSQL = "INSERT INTO dat_DosekiCyosyo ( bytSekkeijyotai, strCyoshoBunrui, lngJyunban, bytDoshituID, sglDoryo )"
        strSQL = strSQL & " SELECT dat_Risseki.bytSekkeijyotai, '52' AS Cbunrui, dat_Risseki.lngJyunban, dat_Risseki.bytDoshituID, Sum([sngRisseki]*Val([strHenkaC])) AS sum_doryo"
        strSQL = strSQL & " FROM dat_Risseki INNER JOIN dat_Doshitu ON (dat_Risseki.bytSekkeijyotai = dat_Doshitu.bytSekkeijyotai) AND (dat_Risseki.bytDoshituID = dat_Doshitu.bytDoshituID)"
        ' This uses the same rule as '41' but only counts rows with intkosyuID 5 or 6.
        strSQL = strSQL & " WHERE (((dat_Risseki.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND (Not (dat_Risseki.strCyoshoBunrui) Is Null And (dat_Risseki.strCyoshoBunrui)<>'' And (dat_Risseki.strCyoshoBunrui)<>'5') AND ((dat_Doshitu.blnMoridoJyoken1)=False)  And (dat_Risseki.intkosyuID in (5,6)))"
        strSQL = strSQL & " GROUP BY dat_Risseki.bytSekkeijyotai, '52', dat_Risseki.lngJyunban, dat_Risseki.bytDoshituID;"
        Using Command1 As New OleDbCommand(strSQL, MyDB)
            Command1.ExecuteNonQuery()
        End Using

        '小数点第１位に丸める
        strSQL = "UPDATE dat_DosekiCyosyo SET dat_DosekiCyosyo.sglDoryo = Format([sglDoryo],'0.0')"
        ' At this point the only '41' and '52' rows are the two bulk inserts just above. The
        ' per-station '41' and '52' rows written later in the loop are not rounded to one decimal
        ' and keep the two decimals from their own Format calls.
        strSQL = strSQL & " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui) IN ('41','52')) );"

        Using Command3 As New OleDbCommand(strSQL, MyDB)
            Command3.ExecuteNonQuery()
        End Using

        ' The plan mode is written into the statement text. Only code, soil, station and amount
        ' change per call.
        strSQL = "insert into dat_DosekiCyosyo (bytSekkeijyotai,strCyoshoBunrui,bytDoshituID,lngJyunban,sglDoryo)"
        strSQL = strSQL & "values (" & sdmCommon.planMode & ",@strCyoshoBunrui,@bytDoshituID,@lngJyunban,@sglDoryo)"
        cmdCyosyo = New OleDbCommand(strSQL, MyDB)
        ' OleDb fills parameters by position, not by name. The Add order must match the order of
        ' the ? markers in the values list.
        cmdCyosyo.Parameters.Add("@strCyoshoBunrui", OleDbType.[Char])
        cmdCyosyo.Parameters.Add("@bytDoshituID", OleDbType.[Integer])
        cmdCyosyo.Parameters.Add("@lngJyunban", OleDbType.[Integer])
        cmdCyosyo.Parameters.Add("@sglDoryo", OleDbType.[Single])

        strSQL = "select dat_RyuyoKankeiItiran.*"
        strSQL = strSQL & " From dat_RyuyoKankeiItiran"
        strSQL = strSQL & " WHERE (((dat_RyuyoKankeiItiran.bytSekkeijyotai)=" & sdmCommon.planMode & "));"

        '---流用変換一覧テーブルに書き込み
        strSQL = "Insert into dat_RyuyoKankeiItiran"
        ' The seven amount columns are addressed later by joining bytDkbn and bytDoshituJyun.
        ' Class 1 has positions 1 to 4 and class 2 has positions 1 to 3.
        strSQL = strSQL & "(bytSekkeijyotai,bytRyuyoKubun,bytRyuyoBango,sngUnpanKyori,sngDoryo11,sngDoryo12,sngDoryo13,sngDoryo14,sngDoryo21,sngDoryo22,sngDoryo23)"
        strSQL = strSQL & " values"
        strSQL = strSQL & "(" & sdmCommon.planMode & ",@bytRyuyoKubun,@bytRyuyoBango,@sngUnpanKyori,@sngDoryo11,@sngDoryo12,@sngDoryo13,@sngDoryo14,@sngDoryo21,@sngDoryo22,@sngDoryo23)"
        cmdIns = New OleDbCommand(strSQL, MyDB)
        cmdIns.Parameters.Add("@bytRyuyoKubun", OleDbType.[Integer])
        cmdIns.Parameters.Add("@bytRyuyoBango", OleDbType.[Integer])
        cmdIns.Parameters.Add("@sngUnpanKyori", OleDbType.[Single])
        cmdIns.Parameters.Add("@sngDoryo11", OleDbType.[Single])
        cmdIns.Parameters.Add("@sngDoryo12", OleDbType.[Single])
        cmdIns.Parameters.Add("@sngDoryo13", OleDbType.[Single])
        cmdIns.Parameters.Add("@sngDoryo14", OleDbType.[Single])
        cmdIns.Parameters.Add("@sngDoryo21", OleDbType.[Single])
        cmdIns.Parameters.Add("@sngDoryo22", OleDbType.[Single])
        cmdIns.Parameters.Add("@sngDoryo23", OleDbType.[Single])

        '---流用変換一覧テーブルの更新
        strSQL = "update dat_RyuyoKankeiItiran"
        ' sngUnpanKyori is not in the SET list, so an update keeps the distance written when the
        ' row was inserted.
        strSQL = strSQL & " set sngDoryo11=@sngDoryo11,sngDoryo12=@sngDoryo12,sngDoryo13=@sngDoryo13,sngDoryo14=@sngDoryo14,sngDoryo21=@sngDoryo21,sngDoryo22=@sngDoryo22,sngDoryo23=@sngDoryo23"
        strSQL = strSQL & " where bytSekkeijyotai=" & sdmCommon.planMode & " and bytRyuyoKubun=@bytRyuyoKubun and bytRyuyoBango=@bytRyuyoBango"

        cmdUpd = New OleDbCommand(strSQL, MyDB)
        ' SET parameters come first, then the two WHERE keys, matching their order in the
        ' statement text.
        cmdUpd.Parameters.Add("@sngDoryo11", OleDbType.[Single])
        cmdUpd.Parameters.Add("@sngDoryo12", OleDbType.[Single])
        cmdUpd.Parameters.Add("@sngDoryo13", OleDbType.[Single])
        cmdUpd.Parameters.Add("@sngDoryo14", OleDbType.[Single])
        cmdUpd.Parameters.Add("@sngDoryo21", OleDbType.[Single])
        cmdUpd.Parameters.Add("@sngDoryo22", OleDbType.[Single])
        cmdUpd.Parameters.Add("@sngDoryo23", OleDbType.[Single])
        cmdUpd.Parameters.Add("@bytRyuyoKubun", OleDbType.[Integer])
        cmdUpd.Parameters.Add("@bytRyuyoBango", OleDbType.[Integer])

        strSQL = "SELECT dat_JyudanRyuyo.*"
        strSQL = strSQL & " From dat_JyudanRyuyo"
        strSQL = strSQL & " Where (((dat_JyudanRyuyo.bytSekkeijyotai) = " & sdmCommon.planMode & "))"
        ' The loop pairs each row with the next, so this order defines the intervals. It sorts by
        ' cumulative distance, then station kind, then sequence.
        strSQL = strSQL & " ORDER BY dat_JyudanRyuyo.sngRuikakyori, dat_JyudanRyuyo.bytSokutenKubun, dat_JyudanRyuyo.lngJyunban;"

        ' tblJyudan is loaded once and walked pair by pair. Rows added to dat_JyudanRyuyo later do
        ' not affect this walk.
        tblJyudan = OpenRecordset(strSQL, MyDB)

        '土質（第１種Ｂ  ，第１種Ｄ　 の順）
        strSQL = "SELECT dat_Doshitu.bytDoshituID, dat_Doshitu.blnMoridoJyoken1"
        strSQL = strSQL & " From dat_Doshitu"
        strSQL = strSQL & " WHERE (((dat_Doshitu.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND ((dat_Doshitu.bytDkbn)=1))"
        ' No ORDER BY is given, so the order of class 1 soils in the loops below is whatever the
        ' database returns. Each soil writes its own rows, so the order does not change the
        ' amounts.
        tblDoshitu1 = OpenRecordset(strSQL, MyDB)

        strSQL = "SELECT dat_Doshitu.bytDoshituID ,dat_Doshitu.blnMoridoJyoken1"
        strSQL = strSQL & " From dat_Doshitu"
        strSQL = strSQL & " WHERE (((dat_Doshitu.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND ((dat_Doshitu.bytDkbn)=2))"
        ' tblDoshitu2 feeds '39' to '41', '43', '45', '51' and '53' for class 2 soils.
        tblDoshitu2 = OpenRecordset(strSQL, MyDB)

        objFrmKeisan.Label1.Visible = True
        objFrmKeisan.Label1.Text = "土積調書（後半）作成中・・・"
        objFrmKeisan.csmeter1.Minimum = 0
        ' The bar's value is set to intA, which in the loop runs from 0 to the row count minus 2.
        objFrmKeisan.csmeter1.Maximum = tblJyudan.Rows.Count - 1
        objFrmKeisan.csmeter1.Visible = True
        objFrmKeisan.Refresh()

        ' intA and intB index rowA and rowB. Both move by one per pass, so each row is rowB once
        ' and then rowA once.
        intA = 0
        ' intB is always intA + 1. With fewer than two rows the loop never runs, but the '53', TI
        ' and summary steps below still run.
        intB = intA + 1
        bytGyo = 0              '表の行位置カウンタ 初期化（土質調書の行位置）
        blnUnpan = False        '運搬工数計時のチェック初期化

        ' Both haul pools start empty, so rising intervals before the first station with a
        ' sequence number build up together until that station uses them.
        dblUnpanB = 0
        dblUnpanD = 0
        intRyuyoCnt = 0         '盛土流用関係一覧　運搬距離セット用土積み順配列の添え字初期化
        blnRyuyo = False        '採用度作成一覧表作成済フラグ

        ' The loop ends when rowB would pass the last row, so the last row is only ever read as
        ' rowB.
        Do While intB < tblJyudan.Rows.Count
            rowA = tblJyudan.Rows.Item(intA)
            rowB = tblJyudan.Rows.Item(intB)

            '1. 盛土流用表ファイルの作成
            '2. 土積調書様式４の'42'セル作成(採用土量）
            '工種コードが'31','32','33','34','35','36'のとき

            '1. 盛土流用表ファイルの作成
            If ("" & rowA.Item("intRyuyoNo1") > "0") Then
                '流用番号が0より大きいなら盛土流用関連一覧作成
                blnRyuyo = True
                ' intRyuyoCnt counts reuse rows as they appear, starting at 1. Its slot keeps the
                ' row's reuse number and average haul distance.
                intRyuyoCnt = intRyuyoCnt + 1
                ' The reuse number and average distance are kept per entry, so later kubun 1 and 2
                ' inserts can label the row and set its distance.
                intRyuyoNo(intRyuyoCnt) = CInt(rowA.Item("intRyuyoNo1"))
                sngKyori(intRyuyoCnt) = CSng(rowA.Item("sngRyuAvgKyori"))
                ' bytRyuyoHou is the second index into sngRyuyoRyo. Only 1 and 2 are used by the
                ' spread below, and any value above 2 is out of range for the array.
                bytRyuyoHou = CType(rowA.Item("bytRyuyoHou"), Byte)
            ElseIf ("" & rowA.Item("bytflgcyoten") > "0") Then
                'bytflgcyotenが0より大きい場合はフラグを立てる
                bytFlgCyoten = CType(rowA.Item("bytflgcyoten"), Byte)
                ' Clearing blnRyuyo stops later intervals from adding to the current reuse entry.
                ' The entry's amount stays in sngRyuyoRyo until leg amounts use it.
                blnRyuyo = False
            End If

            ' blnRyuyo stays True over the following rows until a row with bytflgcyoten > 0 and no
            ' reuse number clears it. Each interval's change in cumulative volume is added to the
            ' latest reuse entry, in column bytRyuyoHou (1 or 2). Example: 120.50 then 100.25 adds
            ' 20.25. Abs makes the direction irrelevant.
            If blnRyuyo = True Then
                '流用があった場合とみなし、流用量を加算する
                sngRyuyoRyo(intRyuyoCnt, CInt(bytRyuyoHou)) += CDbl(Format(Abs(rowB.Item("sngRuikadoryo") - rowA.Item("sngRuikadoryo")), "0.00"))
            End If

            ' Only stations with a sequence number get form rows. Intervals ending at rows without
            ' one only move the pools, sngTI and reuse amounts.
            If "" & rowB.Item("lngJyunban") > "0" Then

                '2. 土積調書様式４の'42'セル作成(採用土量）
                strSQL = "SELECT dat_DosekiCyosyo.bytDoshituID, dat_DosekiCyosyo.sglDoryo"
                strSQL = strSQL & " From dat_DosekiCyosyo"
                ' Each '25' row of rowB's station gives one '42' row for the same soil. A station
                ' with no '25' rows writes no '42'.
                strSQL = strSQL & " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND ((dat_DosekiCyosyo.lngJyunban)=" & rowB.Item("lngJyunban") & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui)='25'));"
                tblWork = OpenRecordset(strSQL, MyDB)

                For Each tblR As DataRow In tblWork.Rows
                    cmdCyosyo.Parameters("@strCyoshoBunrui").Value = "42"
                    cmdCyosyo.Parameters("@bytDoshituID").Value = tblR("bytDoshituID")
                    cmdCyosyo.Parameters("@lngJyunban").Value = rowB.Item("lngJyunban")
                    ' Negative '25' amounts are written as 0.
                    cmdCyosyo.Parameters("@sglDoryo").Value = IIf(tblR("sglDoryo") < 0, 0, tblR("sglDoryo"))
                    cmdCyosyo.ExecuteNonQuery()
                Next
                ' tblWork is released here because it is reassigned by the next query on the same
                ' station.
                tblWork.Dispose()
            End If


            ' Falling cumulative volume adds to sngTI, and rising volume adds to the B or D haul
            ' pool. When the two values are equal, only the flag reset at the ElseIf below runs.
            If rowA.Item("sngRuikadoryo") > rowB.Item("sngRuikadoryo") Then
                ' A falling interval ends the current run of rising intervals. The next leftover
                ' amount then starts a new kubun 3 row number.
                blnUnpan = False

                ' Drops are added to sngTI when either row lacks strBDZ.
                If IsDBNull(rowB.Item("strBDZ")) Or "" & rowB.Item("strBDZ") = "" Or IsDBNull(rowA.Item("strBDZ")) Or "" & rowA.Item("strBDZ") = "" Then
                    '最後の積を行う時、次情報がB,D,Zならば
                    'aに対してbの積地が異なるので積地から積地への運搬は含めない
                    '最後の積を行うときB、D、Zへの運搬には積－積の運搬も含める
                    sngTI = Format(sngTI + rowA.Item("sngRuikadoryo") - rowB.Item("sngRuikadoryo"), "0.00")
                ElseIf ("" & rowB.Item("intRyuyoNo1") > "0" And _
                    Not "" & rowB.Item("intRyuyoNo2") > "0") And _
                    ("" & rowA.Item("intRyuyoNo2") > "0" And _
                    Not "" & rowA.Item("intRyuyoNo1") > "0") Then
                    sngTI = Format(sngTI + rowA.Item("sngRuikadoryo") - rowB.Item("sngRuikadoryo"), "0.00")
                End If

            ElseIf rowA.Item("sngRuikadoryo") < rowB.Item("sngRuikadoryo") Then

                ' bytFlgCyoten carries over between rows. When it is 2, the haul goes to the
                ' bucket named by rowB's strBDZ instead of rowA's. It applies only when rowB has
                ' both reuse numbers, or no first reuse number.
                If bytFlgCyoten = 2 Then
                    '第2土質がある場合、流用行のbytflgcyotenがセットされる。
                    '最後の積地付近から土を運んでくる距離なので、ひとつ手前の積地に運ぶ必要があるため
                    If (("" & rowB.Item("intRyuyoNo1") > "0" And "" & rowB.Item("intRyuyoNo2") > "0") Or "" & rowB.Item("intRyuyoNo1") = "0") Or IsDBNull(rowB.Item("intRyuyoNo1")) Then
                        Select Case "" & rowB.Item("strBDZ")
                            Case "B"
                                ' The pool grows by the rise from rowA to rowB, rounded to two
                                ' decimals. For example, 200 then 230.456 adds 30.46.
                                dblUnpanB = dblUnpanB + Format(rowB.Item("sngRuikadoryo") - rowA.Item("sngRuikadoryo"), "0.00")
                            Case "D"
                                dblUnpanD = dblUnpanD + Format(rowB.Item("sngRuikadoryo") - rowA.Item("sngRuikadoryo"), "0.00")
                        End Select
                    End If
                    ' A rowB with a reuse number ends the mode set by bytFlgCyoten 2.
                    If ("" & rowB.Item("intRyuyoNo1") > "0") Then bytFlgCyoten = 0

                Else
                    ' When rowA's strBDZ is Null, the value from an earlier row is kept. A reuse
                    ' row overrides it: bytRyuyoHou 1 means B, anything else means D. Any other
                    ' strBDZ value adds to neither pool.
                    If Not IsDBNull(rowA.Item("strBDZ")) Then
                        ' strBDZ is declared outside the loop, so a Null strBDZ on rowA reuses the
                        ' letter from the last row that had one. Before any row sets it, it is ""
                        ' and adds to no pool.
                        strBDZ = rowA.Item("strBDZ")
                    End If
                    If "" & rowA.Item("intRyuyoNo1") > "0" Then
                        ' The reuse method decides the pool whatever rowA's strBDZ says. For
                        ' example, bytRyuyoHou 2 sends the rise to D even if strBDZ is "B".
                        strBDZ = IIf(rowA.Item("bytRyuyoHou") = 1, "B", "D")
                    End If

                    Select Case strBDZ
                        Case "B"
                            dblUnpanB = dblUnpanB + Format(rowB.Item("sngRuikadoryo") - rowA.Item("sngRuikadoryo"), "0.00")
                        Case "D"
                            dblUnpanD = dblUnpanD + Format(rowB.Item("sngRuikadoryo") - rowA.Item("sngRuikadoryo"), "0.00")
                    End Select
                End If
                ' Reaching a rowB with no strBDZ ends the bytFlgCyoten 2 mode.
                If (bytFlgCyoten = 2) And ("" & rowB.Item("strBDZ") = "" Or IsDBNull(rowB.Item("strBDZ"))) Then bytFlgCyoten = 0

                ' For each station with a sequence number, every leg amount is split in priority
                ' order. It first fills the B haul pool, then the D pool, and the rest goes to the
                ' C line. Example: amount 50, B pool 30, D pool 10 gives B +30, D +10, C +10, and
                ' both pools end at 0.
                If "" & rowB.Item("lngJyunban") > "0" Then
                    '土積調書様式４の'31'～'36'セル作成(脚部処理量）
                    For intIdx = 1 To intDoshituMax
                        sngLineB(intIdx) = 0
                        sngLineD(intIdx) = 0
                        sngLineC(intIdx) = 0
                    Next

                    ' bytYusen 0 orders by bytRyuyoJyun2, and any other value orders by
                    ' bytRyuyoJyun1. The same column is used in ORDER BY below.
                    strSQL = "SELECT dat_DosekiCyosyo.strCyoshoBunrui, dat_DosekiCyosyo.bytDoshituID, dat_Doshitu.bytDkbn, dat_Doshitu.bytDoshituJyun,dat_DosekiCyosyo.sglDoryo, " & IIf(bytYusen = 0, "dat_Doshitu.bytRyuyoJyun2 ", "dat_Doshitu.bytRyuyoJyun1")

                    strSQL = strSQL & " FROM dat_DosekiCyosyo INNER JOIN dat_Doshitu ON (dat_DosekiCyosyo.bytDoshituID = dat_Doshitu.bytDoshituID) AND (dat_DosekiCyosyo.bytSekkeijyotai = dat_Doshitu.bytSekkeijyotai)"
                    ' Only leg codes '31' to '36' of this station are split. The secondary sort on
                    ' code keeps the order fixed among soils with the same priority.
                    strSQL = strSQL & " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND ((dat_DosekiCyosyo.lngJyunban)=" & rowB.Item("lngJyunban") & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui)='31' Or (dat_DosekiCyosyo.strCyoshoBunrui)='32' Or (dat_DosekiCyosyo.strCyoshoBunrui)='33' Or (dat_DosekiCyosyo.strCyoshoBunrui)='34' Or (dat_DosekiCyosyo.strCyoshoBunrui)='35' Or (dat_DosekiCyosyo.strCyoshoBunrui)='36'))"
                    strSQL = strSQL & " ORDER BY  " & IIf(bytYusen = 0, "dat_Doshitu.bytRyuyoJyun2 ", "dat_Doshitu.bytRyuyoJyun1") & ",dat_DosekiCyosyo.strCyoshoBunrui"                      '流用用番号優先順

                    tblWork = OpenRecordset(strSQL, MyDB)
                    For Each tblR As DataRow In tblWork.Rows
                        ' Rounding here means the pools and lines are reduced in two-decimal
                        ' steps, so repeated subtraction does not drift.
                        sngDoryo = CSng(Format(tblR("sglDoryo"), "0.00"))        '脚部処理量のセット値
                        ' sngZan keeps the full amount before the B and D split, and that full
                        ' amount is spread over the reuse entries.
                        sngZan = sngDoryo          '流用処理時の脚部処理量 保存
                        ' An amount equal to the pool takes the Else branch, which gives the same
                        ' result.
                        If sngDoryo < dblUnpanB Then
                            sngLineB(tblR("bytDoshituID")) = Format(sngLineB(tblR("bytDoshituID")) + sngDoryo, "0.00")          'B岩線
                            dblUnpanB = Format(dblUnpanB - sngDoryo, "0.00")
                            sngDoryo = 0
                        Else
                            'B岩線∇
                            sngLineB(tblR("bytDoshituID")) = Format(sngLineB(tblR("bytDoshituID")) + dblUnpanB, "0.00")
                            sngDoryo = Format(sngDoryo - dblUnpanB, "0.00") '使用後の残脚部処理量
                            dblUnpanB = 0
                        End If
                        ' The D pool sees only what is left after the B pool. A leg fully covered
                        ' by B passes 0 here and leaves dblUnpanD unchanged.
                        If sngDoryo < dblUnpanD Then
                            sngLineD(tblR("bytDoshituID")) = Format(sngLineD(tblR("bytDoshituID")) + sngDoryo, "0.00")          'D岩線
                            dblUnpanD = Format(dblUnpanD - sngDoryo, "0.00")
                            sngDoryo = 0
                        Else
                            'D岩線∇
                            sngLineD(tblR("bytDoshituID")) = Format(sngLineD(tblR("bytDoshituID")) + dblUnpanD, "0.00")
                            sngDoryo = Format(sngDoryo - dblUnpanD, "0.00")             '使用後の残脚部処理量
                            dblUnpanD = 0
                        End If
                        ' Whatever neither pool covered is added to the C line, which may be 0.
                        ' The three lines for a soil always add up to the leg amounts taken from
                        ' this station.
                        sngLineC(tblR("bytDoshituID")) = Format(sngLineC(tblR("bytDoshituID")) + sngDoryo, "0.00")          'C岩線

                        '流用関連一覧作成
                        strSQL = "select dat_RyuyoKankeiItiran.*"
                        strSQL = strSQL & " From dat_RyuyoKankeiItiran"
                        strSQL = strSQL & " WHERE dat_RyuyoKankeiItiran.bytSekkeijyotai=" & sdmCommon.planMode

                        '盛土流用関係一覧　逆方向にチェック
                        For intIdx = intRyuyoCnt To 1 Step -1

                            '流用を下部横持ちから消化していく
                            If sngRyuyoRyo(intIdx, 1) > 0 Then
                                '流用横持ち量がある場合は減らす
                                Using Command As New OleDbCommand(strSQL & " And bytRyuyoKubun=1 AND bytRyuyoBango=" & intRyuyoNo(intIdx), MyDB)
                                    Using dr As OleDbDataReader = Command.ExecuteReader()
                                    ' A row exists once an earlier leg, of this or another
                                    ' station, has been spread onto this entry. Otherwise the
                                    ' first spread inserts it.
                                    If dr.HasRows Then
                                        dr.Read()
                                        cmdUpd.Parameters("@bytRyuyoKubun").Value = 1
                                        cmdUpd.Parameters("@bytRyuyoBango").Value = intRyuyoNo(intIdx)
                                        ' The UPDATE sets all seven amount columns. The current
                                        ' values are copied in first, so only the column for this
                                        ' soil changes.
                                        cmdUpd.Parameters("@sngDoryo11").Value = dr.Item("sngDoryo11")
                                        cmdUpd.Parameters("@sngDoryo12").Value = dr.Item("sngDoryo12")
                                        cmdUpd.Parameters("@sngDoryo13").Value = dr.Item("sngDoryo13")
                                        cmdUpd.Parameters("@sngDoryo14").Value = dr.Item("sngDoryo14")
                                        cmdUpd.Parameters("@sngDoryo21").Value = dr.Item("sngDoryo21")
                                        cmdUpd.Parameters("@sngDoryo22").Value = dr.Item("sngDoryo22")
                                        cmdUpd.Parameters("@sngDoryo23").Value = dr.Item("sngDoryo23")
                                        ' Example: sngZan 8 and entry 20 give the soil column +8,
                                        ' the entry 12 and sngZan 0, and the loop stops.
                                        If sngZan <= sngRyuyoRyo(intIdx, 1) Then
                                            ' The parameter name is built from the soil's bytDkbn
                                            ' and bytDoshituJyun. For example, 1 and 3 give
                                            ' "@sngDoryo13". Only 11 to 14 and 21 to 23 exist, so
                                            ' any other pair names no parameter and the lookup
                                            ' fails.
                                            cmdUpd.Parameters("@sngDoryo" & tblR("bytDkbn") & tblR("bytDoshituJyun")).Value = Format(cmdUpd.Parameters("@sngDoryo" & tblR("bytDkbn") & tblR("bytDoshituJyun")).Value + sngZan, "0.00")
                                            sngRyuyoRyo(intIdx, 1) = Format(sngRyuyoRyo(intIdx, 1) - sngZan, "0.00")
                                            sngZan = 0
                                            cmdUpd.ExecuteNonQuery()
                                            Exit For
                                        Else
                                            ' Example: sngZan 30 and entry 20 give the soil column
                                            ' +20, sngZan 10 and the entry 0, and the walk goes on
                                            ' to older entries.
                                            cmdUpd.Parameters("@sngDoryo" & tblR("bytDkbn") & tblR("bytDoshituJyun")).Value = Format(cmdUpd.Parameters("@sngDoryo" & tblR("bytDkbn") & tblR("bytDoshituJyun")).Value + sngRyuyoRyo(intIdx, 1), "0.00")
                                            sngZan = Format(sngZan - sngRyuyoRyo(intIdx, 1), "0.00")
                                            sngRyuyoRyo(intIdx, 1) = 0
                                            cmdUpd.ExecuteNonQuery()
                                        End If
                                    Else
                                        '---流用変換一覧テーブルに書き込み
                                        cmdIns.Parameters("@bytRyuyoKubun").Value = 1
                                        cmdIns.Parameters("@bytRyuyoBango").Value = intRyuyoNo(intIdx)
                                        cmdIns.Parameters("@sngUnpanKyori").Value = sngKyori(intIdx)
                                        cmdIns.Parameters("@sngDoryo11").Value = 0
                                        cmdIns.Parameters("@sngDoryo12").Value = 0
                                        cmdIns.Parameters("@sngDoryo13").Value = 0
                                        cmdIns.Parameters("@sngDoryo14").Value = 0
                                        cmdIns.Parameters("@sngDoryo21").Value = 0
                                        cmdIns.Parameters("@sngDoryo22").Value = 0
                                        cmdIns.Parameters("@sngDoryo23").Value = 0
                                        ' The same two cases as the update path apply, but they
                                        ' add to the zero start values instead of the stored ones.
                                        If sngZan <= sngRyuyoRyo(intIdx, 1) Then
                                            cmdIns.Parameters("@sngDoryo" & tblR("bytDkbn") & tblR("bytDoshituJyun")).Value = Format(cmdIns.Parameters("@sngDoryo" & tblR("bytDkbn") & tblR("bytDoshituJyun")).Value + sngZan, "0.00")
                                            sngRyuyoRyo(intIdx, 1) = Format(sngRyuyoRyo(intIdx, 1) - sngZan, "0.00")
                                            sngZan = 0
                                            cmdIns.ExecuteNonQuery()
                                            Exit For
                                        Else
                                            cmdIns.Parameters("@sngDoryo" & tblR("bytDkbn") & tblR("bytDoshituJyun")).Value = Format(cmdIns.Parameters("@sngDoryo" & tblR("bytDkbn") & tblR("bytDoshituJyun")).Value + sngRyuyoRyo(intIdx, 1), "0.00")
                                            sngZan = Format(sngZan - sngRyuyoRyo(intIdx, 1), "0.00")
                                            sngRyuyoRyo(intIdx, 1) = 0
                                            cmdIns.ExecuteNonQuery()
                                        End If
                                    End If
                                    End Using
                                End Using
                            End If

                            ' Column 2 follows the same rules for bytRyuyoHou 2 entries. It is
                            ' reached only if column 1 of the same entry did not absorb the whole
                            ' amount.
                            If sngRyuyoRyo(intIdx, 2) > 0 Then
                                '流用横持ち量がある場合は減らす
                                Using Command As New OleDbCommand(strSQL & " And bytRyuyoKubun=2 AND bytRyuyoBango=" & intRyuyoNo(intIdx), MyDB)

                                    ' Kubun 2 rows are looked up separately, so one reuse number
                                    ' can have both a kubun 1 and a kubun 2 row.
                                    Using dr As OleDbDataReader = Command.ExecuteReader()
                                    If dr.HasRows Then
                                        dr.Read()
                                        cmdUpd.Parameters("@bytRyuyoKubun").Value = 2
                                        cmdUpd.Parameters("@bytRyuyoBango").Value = intRyuyoNo(intIdx)
                                        cmdUpd.Parameters("@sngDoryo11").Value = dr.Item("sngDoryo11")
                                        cmdUpd.Parameters("@sngDoryo12").Value = dr.Item("sngDoryo12")
                                        cmdUpd.Parameters("@sngDoryo13").Value = dr.Item("sngDoryo13")
                                        cmdUpd.Parameters("@sngDoryo14").Value = dr.Item("sngDoryo14")
                                        cmdUpd.Parameters("@sngDoryo21").Value = dr.Item("sngDoryo21")
                                        cmdUpd.Parameters("@sngDoryo22").Value = dr.Item("sngDoryo22")
                                        cmdUpd.Parameters("@sngDoryo23").Value = dr.Item("sngDoryo23")
                                        ' Example: sngZan 5 and entry 12 give +5 to the soil
                                        ' column and leave 7 for later legs.
                                        If sngZan <= sngRyuyoRyo(intIdx, 2) Then
                                            cmdUpd.Parameters("@sngDoryo" & tblR("bytDkbn") & tblR("bytDoshituJyun")).Value = Format(cmdUpd.Parameters("@sngDoryo" & tblR("bytDkbn") & tblR("bytDoshituJyun")).Value + sngZan, "0.00")
                                            sngRyuyoRyo(intIdx, 2) = Format(sngRyuyoRyo(intIdx, 2) - sngZan, "0.00")
                                            sngZan = 0
                                            cmdUpd.ExecuteNonQuery()
                                            Exit For
                                        Else
                                            cmdUpd.Parameters("@sngDoryo" & tblR("bytDkbn") & tblR("bytDoshituJyun")).Value = Format(cmdUpd.Parameters("@sngDoryo" & tblR("bytDkbn") & tblR("bytDoshituJyun")).Value + sngRyuyoRyo(intIdx, 2), "0.00")
                                            sngZan = Format(sngZan - sngRyuyoRyo(intIdx, 2), "0.00")
                                            sngRyuyoRyo(intIdx, 2) = 0
                                            cmdUpd.ExecuteNonQuery()
                                        End If
                                    Else
                                        '---流用変換一覧テーブルに書き込み
                                        cmdIns.Parameters("@bytRyuyoKubun").Value = 2
                                        cmdIns.Parameters("@bytRyuyoBango").Value = intRyuyoNo(intIdx)
                                        cmdIns.Parameters("@sngUnpanKyori").Value = sngKyori(intIdx)
                                        cmdIns.Parameters("@sngDoryo11").Value = 0
                                        cmdIns.Parameters("@sngDoryo12").Value = 0
                                        cmdIns.Parameters("@sngDoryo13").Value = 0
                                        cmdIns.Parameters("@sngDoryo14").Value = 0
                                        cmdIns.Parameters("@sngDoryo21").Value = 0
                                        cmdIns.Parameters("@sngDoryo22").Value = 0
                                        cmdIns.Parameters("@sngDoryo23").Value = 0

                                        ' The comparison uses <=, so an amount exactly equal to
                                        ' the entry empties it and still stops the walk.
                                        If sngZan <= sngRyuyoRyo(intIdx, 2) Then

                                            cmdIns.Parameters("@sngDoryo" & tblR("bytDkbn") & tblR("bytDoshituJyun")).Value = Format(cmdIns.Parameters("@sngDoryo" & tblR("bytDkbn") & tblR("bytDoshituJyun")).Value + sngZan, "0.00")
                                            sngRyuyoRyo(intIdx, 2) = Format(sngRyuyoRyo(intIdx, 2) - sngZan, "0.00")

                                            sngZan = 0
                                            cmdIns.ExecuteNonQuery()

                                            Exit For
                                        Else
                                            cmdIns.Parameters("@sngDoryo" & tblR("bytDkbn") & tblR("bytDoshituJyun")).Value = Format(cmdIns.Parameters("@sngDoryo" & tblR("bytDkbn") & tblR("bytDoshituJyun")).Value + sngRyuyoRyo(intIdx, 2), "0.00")
                                            sngZan = Format(sngZan - sngRyuyoRyo(intIdx, 2), "0.00")
                                            sngRyuyoRyo(intIdx, 2) = 0

                                            cmdIns.ExecuteNonQuery()

                                        End If

                                    End If
                                    End Using
                                End Using
                            End If


                        Next

                        ' Any amount that no reuse entry absorbed goes to kubun 3 rows numbered by
                        ' bytGyo. bytGyo grows once per run of consecutive rising intervals, so
                        ' one run shares one row.
                        If sngZan > 0 Then
                            If blnUnpan = False Then
                                bytGyo = bytGyo + 1
                            End If
                            blnUnpan = True

                            ' bytGyo starts at 0 and is raised before the first use, so kubun 3
                            ' rows from the loop are numbered from 1. Number 0 is left for the
                            ' summary row written after the loop.
                            Using Command As New OleDbCommand(strSQL & " And bytRyuyoKubun=3 AND bytRyuyoBango=" & bytGyo, MyDB)


                                Using dr As OleDbDataReader = Command.ExecuteReader()
                                ' Several legs in the same run of rising intervals share one
                                ' bytGyo, so later legs update the row the first one inserted.
                                If dr.HasRows Then
                                    dr.Read()

                                    cmdUpd.Parameters("@bytRyuyoKubun").Value = 3
                                    cmdUpd.Parameters("@bytRyuyoBango").Value = bytGyo
                                    cmdUpd.Parameters("@sngDoryo11").Value = dr.Item("sngDoryo11")
                                    cmdUpd.Parameters("@sngDoryo12").Value = dr.Item("sngDoryo12")
                                    cmdUpd.Parameters("@sngDoryo13").Value = dr.Item("sngDoryo13")
                                    cmdUpd.Parameters("@sngDoryo14").Value = dr.Item("sngDoryo14")
                                    cmdUpd.Parameters("@sngDoryo21").Value = dr.Item("sngDoryo21")
                                    cmdUpd.Parameters("@sngDoryo22").Value = dr.Item("sngDoryo22")
                                    cmdUpd.Parameters("@sngDoryo23").Value = dr.Item("sngDoryo23")
                                    ' The soil's column grows by the leftover. Legs of other soils
                                    ' in the same run land in their own columns of the same row.
                                    cmdUpd.Parameters("@sngDoryo" & tblR("bytDkbn") & tblR("bytDoshituJyun")).Value = Format(cmdUpd.Parameters("@sngDoryo" & tblR("bytDkbn") & tblR("bytDoshituJyun")).Value + sngZan, "0.00")
                                    cmdUpd.ExecuteNonQuery()
                                Else
                                    '---流用変換一覧テーブルに書き込み
                                    cmdIns.Parameters("@bytRyuyoKubun").Value = 3
                                    cmdIns.Parameters("@bytRyuyoBango").Value = bytGyo
                                    ' This runs only when the reuse walk finished without Exit
                                    ' For, which leaves intIdx at 0. The distance then comes from
                                    ' slot 0 of sngKyori, which nothing assigns, so it is 0.
                                    cmdIns.Parameters("@sngUnpanKyori").Value = sngKyori(intIdx)
                                    cmdIns.Parameters("@sngDoryo11").Value = 0
                                    cmdIns.Parameters("@sngDoryo12").Value = 0
                                    cmdIns.Parameters("@sngDoryo13").Value = 0
                                    cmdIns.Parameters("@sngDoryo14").Value = 0
                                    cmdIns.Parameters("@sngDoryo21").Value = 0
                                    cmdIns.Parameters("@sngDoryo22").Value = 0
                                    cmdIns.Parameters("@sngDoryo23").Value = 0

                                    cmdIns.Parameters("@sngDoryo" & tblR("bytDkbn") & tblR("bytDoshituJyun")).Value = Format(cmdIns.Parameters("@sngDoryo" & tblR("bytDkbn") & tblR("bytDoshituJyun")).Value + sngZan, "0.00")
                                    cmdIns.ExecuteNonQuery()

                                End If
                                End Using
                            End Using
                        End If
                    Next
                    ' tblWork is released before it is reused for the '34' query further down.
                    tblWork.Dispose()

                    'B岩線
                    If tblDoshitu2.Rows.Count > 0 Then
                        ' Only class 2 soils meeting the fill condition get per-station '39', '40'
                        ' and '41' rows. Soils not meeting it already have '41' from the bulk
                        ' insert before the loop.
                        For Each tblR As DataRow In tblDoshitu2.Rows
                            If tblR("blnMoridoJyoken1") = True Then
                                cmdCyosyo.Parameters("@strCyoshoBunrui").Value = "39"
                                cmdCyosyo.Parameters("@bytDoshituID").Value = tblR("bytDoshituID")
                                cmdCyosyo.Parameters("@lngJyunban").Value = rowB.Item("lngJyunban")
                                cmdCyosyo.Parameters("@sglDoryo").Value = sngLineB(tblR("bytDoshituID"))
                                cmdCyosyo.ExecuteNonQuery()
                                cmdCyosyo.Parameters("@strCyoshoBunrui").Value = "40"
                                cmdCyosyo.Parameters("@bytDoshituID").Value = tblR("bytDoshituID")
                                cmdCyosyo.Parameters("@lngJyunban").Value = rowB.Item("lngJyunban")
                                cmdCyosyo.Parameters("@sglDoryo").Value = sngLineD(tblR("bytDoshituID"))
                                cmdCyosyo.ExecuteNonQuery()
                                cmdCyosyo.Parameters("@strCyoshoBunrui").Value = "41"
                                cmdCyosyo.Parameters("@bytDoshituID").Value = tblR("bytDoshituID")
                                cmdCyosyo.Parameters("@lngJyunban").Value = rowB.Item("lngJyunban")
                                cmdCyosyo.Parameters("@sglDoryo").Value = sngLineC(tblR("bytDoshituID"))
                                cmdCyosyo.ExecuteNonQuery()
                            End If
                        Next
                    End If

                    'D岩線
                    If tblDoshitu1.Rows.Count > 0 Then
                        ' Class 1 soils meeting the fill condition get the same three rows from
                        ' their own lines.
                        For Each tblR As DataRow In tblDoshitu1.Rows
                            If tblR("blnMoridoJyoken1") = True Then
                                cmdCyosyo.Parameters("@strCyoshoBunrui").Value = "39"
                                cmdCyosyo.Parameters("@bytDoshituID").Value = tblR("bytDoshituID")
                                cmdCyosyo.Parameters("@lngJyunban").Value = rowB.Item("lngJyunban")
                                cmdCyosyo.Parameters("@sglDoryo").Value = sngLineB(tblR("bytDoshituID"))
                                cmdCyosyo.ExecuteNonQuery()
                                cmdCyosyo.Parameters("@strCyoshoBunrui").Value = "40"
                                cmdCyosyo.Parameters("@bytDoshituID").Value = tblR("bytDoshituID")
                                cmdCyosyo.Parameters("@lngJyunban").Value = rowB.Item("lngJyunban")
                                cmdCyosyo.Parameters("@sglDoryo").Value = sngLineD(tblR("bytDoshituID"))
                                cmdCyosyo.ExecuteNonQuery()
                                cmdCyosyo.Parameters("@strCyoshoBunrui").Value = "41"
                                cmdCyosyo.Parameters("@bytDoshituID").Value = tblR("bytDoshituID")
                                cmdCyosyo.Parameters("@lngJyunban").Value = rowB.Item("lngJyunban")
                                cmdCyosyo.Parameters("@sglDoryo").Value = sngLineC(tblR("bytDoshituID"))
                                cmdCyosyo.ExecuteNonQuery()
                            End If
                        Next
                    End If

                    If tblDoshitu2.Rows.Count > 0 Then
                        strSQL = "SELECT dat_DosekiCyosyo.bytDoshituID, dat_DosekiCyosyo.sglDoryo"
                        strSQL = strSQL & " From dat_DosekiCyosyo"
                        ' '43' and '45' are based on each class 2 soil's '33' leg at this station.
                        strSQL = strSQL & " WHERE dat_DosekiCyosyo.bytSekkeijyotai=" & sdmCommon.planMode & " AND dat_DosekiCyosyo.strCyoshoBunrui='33' AND dat_DosekiCyosyo.lngJyunban=" & rowB.Item("lngJyunban")

                        For Each tblR As DataRow In tblDoshitu2.Rows
                            sngDoryo = 0
                            sngZan = 0
                            ' The soil filter is added per soil, so each lookup returns at most
                            ' that soil's '33' row for this station.
                            Using Command As New OleDbCommand(strSQL & " AND bytDoshituID = " & tblR("bytDoshituID"), MyDB)
                                Using dr As OleDbDataReader = Command.ExecuteReader()
                                    If dr.HasRows Then     '採用土量あり
                                        dr.Read()
                                        If dr.Item("sglDoryo") < sngLineB(tblR("bytDoshituID")) Then
                                            sngDoryo = dr.Item("sglDoryo")
                                        Else
                                            sngDoryo = sngLineB(tblR("bytDoshituID"))
                                        End If
                                        ' '45' is what is left of '33' after '43'. The example
                                        ' above gives 15, and a '33' of 0 gives 0.
                                        If dr.Item("sglDoryo") = 0 Then
                                            sngZan = 0
                                        Else
                                            sngZan = Format(dr.Item("sglDoryo") - sngDoryo, "0.00")
                                        End If

                                    Else
                                        ' With no '33' row for the soil, both '43' and '45' are
                                        ' written as 0.
                                        sngDoryo = 0
                                        sngZan = 0
                                    End If
                                End Using
                            End Using
                            ' '43' and '45' are written for every class 2 soil, fill condition or
                            ' not.
                            cmdCyosyo.Parameters("@strCyoshoBunrui").Value = "43"
                            cmdCyosyo.Parameters("@bytDoshituID").Value = tblR("bytDoshituID")
                            cmdCyosyo.Parameters("@lngJyunban").Value = rowB.Item("lngJyunban")
                            cmdCyosyo.Parameters("@sglDoryo").Value = sngDoryo
                            cmdCyosyo.ExecuteNonQuery()

                            cmdCyosyo.Parameters("@strCyoshoBunrui").Value = "45"
                            cmdCyosyo.Parameters("@bytDoshituID").Value = tblR("bytDoshituID")
                            cmdCyosyo.Parameters("@lngJyunban").Value = rowB.Item("lngJyunban")
                            cmdCyosyo.Parameters("@sglDoryo").Value = sngZan
                            cmdCyosyo.ExecuteNonQuery()

                            ' The B line is reduced by what '43' took, so the '46' and '48' steps
                            ' below see only the remainder.
                            sngLineB(tblR("bytDoshituID")) = sngLineB(tblR("bytDoshituID")) - sngDoryo
                        Next
                    End If

                    If tblDoshitu1.Rows.Count > 0 Then
                        strSQL = "SELECT dat_DosekiCyosyo.bytDoshituID, dat_DosekiCyosyo.sglDoryo"
                        strSQL = strSQL & " From dat_DosekiCyosyo"

                        ' The same rule is applied to each class 1 soil's '35' leg.
                        strSQL = strSQL & " WHERE dat_DosekiCyosyo.bytSekkeijyotai=" & sdmCommon.planMode & " AND dat_DosekiCyosyo.strCyoshoBunrui='35' AND dat_DosekiCyosyo.lngJyunban=" & rowB.Item("lngJyunban")

                        For Each tblR As DataRow In tblDoshitu1.Rows
                            sngDoryo = 0
                            sngZan = 0
                            Using Command As New OleDbCommand(strSQL & " AND bytDoshituID = " & tblR("bytDoshituID"), MyDB)
                                Using dr As OleDbDataReader = Command.ExecuteReader()
                                    If dr.HasRows Then     '採用土量あり
                                        dr.Read()
                                        ' Class 1 soils use the same rule on '35' to give '44' and
                                        ' '47'. Unlike class 2, the B line is not reduced
                                        ' afterwards.
                                        If dr.Item("sglDoryo") < sngLineB(tblR("bytDoshituID")) Then
                                            sngDoryo = dr.Item("sglDoryo")
                                        Else
                                            sngDoryo = sngLineB(tblR("bytDoshituID"))
                                        End If
                                        If dr.Item("sglDoryo") = 0 Then
                                            sngZan = 0
                                        Else
                                            sngZan = Format(dr.Item("sglDoryo") - sngDoryo, "0.00")
                                        End If
                                    Else
                                        sngDoryo = 0
                                        sngZan = 0
                                    End If
                                End Using
                            End Using
                            ' '44' and '47' are written for every class 1 soil at this station,
                            ' with 0 when no '35' row exists.
                            cmdCyosyo.Parameters("@strCyoshoBunrui").Value = "44"
                            cmdCyosyo.Parameters("@bytDoshituID").Value = tblR("bytDoshituID")
                            cmdCyosyo.Parameters("@lngJyunban").Value = rowB.Item("lngJyunban")
                            cmdCyosyo.Parameters("@sglDoryo").Value = sngDoryo
                            cmdCyosyo.ExecuteNonQuery()

                            ' '47' is read back below when '50' and '52' are worked out, so it
                            ' must be written first.
                            cmdCyosyo.Parameters("@strCyoshoBunrui").Value = "47"
                            cmdCyosyo.Parameters("@bytDoshituID").Value = tblR("bytDoshituID")
                            cmdCyosyo.Parameters("@lngJyunban").Value = rowB.Item("lngJyunban")
                            cmdCyosyo.Parameters("@sglDoryo").Value = sngZan
                            cmdCyosyo.ExecuteNonQuery()
                        Next

                    End If

                    strSQL = "SELECT dat_DosekiCyosyo.sglDoryo, dat_DosekiCyosyo.bytDoshituID"
                    strSQL = strSQL & " From dat_DosekiCyosyo"
                    ' This covers every soil with a '34' row at this station. For class 2 soils
                    ' the B line has already been reduced by '43', and for class 1 soils it has
                    ' not.
                    strSQL = strSQL & " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui)='34') AND ((dat_DosekiCyosyo.lngJyunban)=" & rowB.Item("lngJyunban") & "));"

                    tblWork = OpenRecordset(strSQL, MyDB)
                    For Each tblR As DataRow In tblWork.Rows
                        cmdCyosyo.Parameters("@strCyoshoBunrui").Value = "46"
                        cmdCyosyo.Parameters("@bytDoshituID").Value = tblR("bytDoshituID")
                        cmdCyosyo.Parameters("@lngJyunban").Value = rowB.Item("lngJyunban")
                        If tblR("sglDoryo") = 0 Then
                            cmdCyosyo.Parameters("@sglDoryo").Value = 0
                        Else
                            ' '46' is the '34' amount minus the remaining B line. A zero '34'
                            ' stays 0.
                            cmdCyosyo.Parameters("@sglDoryo").Value = tblR("sglDoryo") - sngLineB(tblR("bytDoshituID"))
                        End If
                        ' A '46' row is written only for soils that have a '34' row, unlike '43'
                        ' to '45' and '47', which every listed soil gets.
                        cmdCyosyo.ExecuteNonQuery()
                    Next
                    tblWork.Dispose()

                    'D岩線
                    If tblDoshitu1.Rows.Count > 0 Then
                        For Each tblR As DataRow In tblDoshitu1.Rows
                            sngDoryo = 0
                            sngLine = 0
                            ' The sum of the soil's '31', '32' and '35' legs at this station is
                            ' what '48' is measured against.
                            strSQL = "SELECT dat_DosekiCyosyo.bytDoshituID, Sum(dat_DosekiCyosyo.sglDoryo) AS sum_sglDoryo"
                            strSQL = strSQL & " From dat_DosekiCyosyo"
                            strSQL = strSQL & " WHERE dat_DosekiCyosyo.bytSekkeijyotai=" & sdmCommon.planMode & " AND dat_DosekiCyosyo.lngJyunban=" & rowB.Item("lngJyunban") & " AND dat_DosekiCyosyo.strCyoshoBunrui in ('31','32','35') AND bytDoshituID = " & tblR("bytDoshituID")
                            strSQL = strSQL & " GROUP BY dat_DosekiCyosyo.bytDoshituID"
                            Using Command As New OleDbCommand(strSQL, MyDB)
                                Using dr As OleDbDataReader = Command.ExecuteReader()
                                    If dr.HasRows Then
                                        dr.Read()
                                        ' With no matching rows, sngDoryo stays 0, so '48' becomes
                                        ' the whole B line.
                                        sngDoryo = CSng(Format(dr.Item("sum_sglDoryo"), "0.00"))
                                    End If
                                End Using
                            End Using

                            If sngLineB(tblR("bytDoshituID")) > sngDoryo Then
                                sngLine = Format(sngLineB(tblR("bytDoshituID")) - sngDoryo, "0.00")
                            Else
                                sngLine = 0
                            End If

                            ' sngLine keeps the '48' value for the '49' step below.
                            cmdCyosyo.Parameters("@strCyoshoBunrui").Value = "48"
                            cmdCyosyo.Parameters("@bytDoshituID").Value = tblR("bytDoshituID")
                            cmdCyosyo.Parameters("@lngJyunban").Value = rowB.Item("lngJyunban")
                            cmdCyosyo.Parameters("@sglDoryo").Value = sngLine
                            cmdCyosyo.ExecuteNonQuery()

                            sngDoryo = 0
                            strSQL = "SELECT dat_DosekiCyosyo.bytDoshituID, dat_DosekiCyosyo.sglDoryo"
                            strSQL = strSQL & " From dat_DosekiCyosyo"

                            ' '49' is based on the same soil's '36' leg at this station.
                            strSQL = strSQL & " WHERE dat_DosekiCyosyo.bytSekkeijyotai=" & sdmCommon.planMode & " AND dat_DosekiCyosyo.strCyoshoBunrui='36' AND dat_DosekiCyosyo.lngJyunban=" & rowB.Item("lngJyunban") & " AND bytDoshituID = " & tblR("bytDoshituID")
                            Using Command As New OleDbCommand(strSQL, MyDB)
                                Using dr As OleDbDataReader = Command.ExecuteReader()
                                    If dr.HasRows Then
                                        dr.Read()
                                        sngDoryo = dr.Item("sglDoryo")
                                    End If
                                End Using
                            End Using
                            ' '49' is the '36' amount minus '48'. A zero or missing '36' gives 0.
                            If Not sngDoryo = 0 Then
                                sngDoryo = Format(sngDoryo - sngLine, "0.00")
                            End If
                            cmdCyosyo.Parameters("@strCyoshoBunrui").Value = "49"
                            cmdCyosyo.Parameters("@bytDoshituID").Value = tblR("bytDoshituID")
                            cmdCyosyo.Parameters("@lngJyunban").Value = rowB.Item("lngJyunban")
                            cmdCyosyo.Parameters("@sglDoryo").Value = sngDoryo
                            cmdCyosyo.ExecuteNonQuery()
                        Next
                    End If


                    'D岩線
                    If tblDoshitu1.Rows.Count > 0 Then
                        For Each tblR As DataRow In tblDoshitu1.Rows
                            ' '50' reads the '47' and '49' rows written above in this same pass,
                            ' so it must stay after them. When the D line does not exceed their
                            ' sum, the C line is subtracted. '51' is the D line minus '50'.
                            If sngLineD(tblR("bytDoshituID")) = 0 Then
                                sngDoryo = 0
                            Else
                                sngDoryo = sngLineD(tblR("bytDoshituID"))
                                ' sngZan is reset first, so a soil with no '47' or '49' rows
                                ' compares against 0.
                                sngZan = 0
                                strSQL = "SELECT dat_DosekiCyosyo.bytDoshituID, Sum(dat_DosekiCyosyo.sglDoryo) AS sum_sglDoryo"
                                strSQL = strSQL & " From dat_DosekiCyosyo"
                                strSQL = strSQL & " WHERE dat_DosekiCyosyo.bytSekkeijyotai=" & sdmCommon.planMode & " AND dat_DosekiCyosyo.lngJyunban=" & rowB.Item("lngJyunban") & " AND dat_DosekiCyosyo.strCyoshoBunrui in ('47','49') and bytDoshituID = " & tblR("bytDoshituID")
                                strSQL = strSQL & " GROUP BY dat_DosekiCyosyo.bytDoshituID"

                                Using Command As New OleDbCommand(strSQL, MyDB)
                                    Using dr As OleDbDataReader = Command.ExecuteReader()
                                        If dr.HasRows Then
                                            dr.Read()
                                            sngZan = CSng(Format(dr.Item("sum_sglDoryo"), "0.00"))
                                        End If
                                    End Using
                                End Using
                                If Not (sngDoryo > sngZan) Then
                                    sngZan = Format(sngZan - sngLineC(tblR("bytDoshituID")), "0.00")
                                End If
                                sngDoryo = sngZan
                            End If

                            ' A D line of 0 gives '50' 0 and, below, '51' 0.
                            cmdCyosyo.Parameters("@strCyoshoBunrui").Value = "50"
                            cmdCyosyo.Parameters("@bytDoshituID").Value = tblR("bytDoshituID")
                            cmdCyosyo.Parameters("@lngJyunban").Value = rowB.Item("lngJyunban")
                            cmdCyosyo.Parameters("@sglDoryo").Value = sngDoryo
                            cmdCyosyo.ExecuteNonQuery()

                            ' '51' takes whatever part of the D line '50' did not cover.
                            cmdCyosyo.Parameters("@strCyoshoBunrui").Value = "51"
                            cmdCyosyo.Parameters("@bytDoshituID").Value = tblR("bytDoshituID")
                            cmdCyosyo.Parameters("@lngJyunban").Value = rowB.Item("lngJyunban")
                            cmdCyosyo.Parameters("@sglDoryo").Value = Format(sngLineD(tblR("bytDoshituID")) - sngDoryo, "0.00")
                            cmdCyosyo.ExecuteNonQuery()

                        Next
                    End If
                    ' Class 2 soils get the D line directly as '51'. Soils meeting the fill
                    ' condition also get the C line as '53'.
                    If tblDoshitu2.Rows.Count > 0 Then
                        For Each tblR As DataRow In tblDoshitu2.Rows
                            cmdCyosyo.Parameters("@strCyoshoBunrui").Value = "51"
                            cmdCyosyo.Parameters("@bytDoshituID").Value = tblR("bytDoshituID")
                            cmdCyosyo.Parameters("@lngJyunban").Value = rowB.Item("lngJyunban")
                            cmdCyosyo.Parameters("@sglDoryo").Value = sngLineD(tblR("bytDoshituID"))
                            cmdCyosyo.ExecuteNonQuery()
                            If tblR("blnMoridoJyoken1") = True Then
                                cmdCyosyo.Parameters("@strCyoshoBunrui").Value = "53"
                                cmdCyosyo.Parameters("@bytDoshituID").Value = tblR("bytDoshituID")
                                cmdCyosyo.Parameters("@lngJyunban").Value = rowB.Item("lngJyunban")
                                cmdCyosyo.Parameters("@sglDoryo").Value = sngLineC(tblR("bytDoshituID"))
                                cmdCyosyo.ExecuteNonQuery()
                            End If
                        Next
                    End If

                    '52,53
                    strSQL = "SELECT dat_DosekiCyosyo.bytDoshituID, dat_DosekiCyosyo.sglDoryo, dat_Doshitu.blnMoridoJyoken1"
                    strSQL = strSQL & " FROM dat_DosekiCyosyo INNER JOIN dat_Doshitu ON (dat_DosekiCyosyo.bytSekkeijyotai = dat_Doshitu.bytSekkeijyotai) AND (dat_DosekiCyosyo.bytDoshituID = dat_Doshitu.bytDoshituID)"
                    strSQL = strSQL & " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND ((dat_Doshitu.bytDkbn)=1) AND ((dat_DosekiCyosyo.lngJyunban)=" & rowB.Item("lngJyunban") & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui)='41') AND ((dat_Doshitu.blnMoridoJyoken1)=True))"

                    tblWork = OpenRecordset(strSQL, MyDB)
                    For Each tblR As DataRow In tblWork.Rows
                        sngDoryo = 0
                        ' When '41' is 0, '52' stays 0 and '53' becomes 0 as well.
                        If Not tblR("sglDoryo") = 0 Then
                            strSQL = "SELECT dat_DosekiCyosyo.sglDoryo, dat_DosekiCyosyo.strCyoshoBunrui"
                            strSQL = strSQL & " From dat_DosekiCyosyo"
                            strSQL = strSQL & " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND ((dat_DosekiCyosyo.lngJyunban)=" & rowB.Item("lngJyunban") & ") AND ((dat_DosekiCyosyo.bytDoshituID)=" & tblR("bytDoshituID") & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui) IN ('47','49','50')) );"
                            ' Example: '47' 10, '49' 5 and '50' 12 give '52' = 10 + 5 − 12 = 3.
                            tblSub = OpenRecordset(strSQL, MyDB)
                            For Each tblRR As DataRow In tblSub.Rows
                                If Not tblRR("strCyoshoBunrui") = "50" Then
                                    sngDoryo = Format(sngDoryo + tblRR("sglDoryo"), "0.00")
                                Else
                                    sngDoryo = Format(sngDoryo - tblRR("sglDoryo"), "0.00")
                                End If
                            Next
                            ' Any exception from Dispose is caught and ignored, so the station's
                            ' '52' and '53' rows are still written.
                            Try
                                tblSub.Dispose()
                            Catch ex As Exception
                            End Try
                        End If
                        cmdCyosyo.Parameters("@strCyoshoBunrui").Value = "52"
                        cmdCyosyo.Parameters("@bytDoshituID").Value = tblR("bytDoshituID")
                        cmdCyosyo.Parameters("@lngJyunban").Value = rowB.Item("lngJyunban")
                        cmdCyosyo.Parameters("@sglDoryo").Value = sngDoryo
                        cmdCyosyo.ExecuteNonQuery()
                        ' '53' is the C line minus '52'. With '41' 9 and '52' 3 it is 6.
                        cmdCyosyo.Parameters("@strCyoshoBunrui").Value = "53"
                        cmdCyosyo.Parameters("@bytDoshituID").Value = tblR("bytDoshituID")
                        cmdCyosyo.Parameters("@lngJyunban").Value = rowB.Item("lngJyunban")
                        cmdCyosyo.Parameters("@sglDoryo").Value = Format(tblR("sglDoryo") - sngDoryo, "0.00")
                        cmdCyosyo.ExecuteNonQuery()
                    Next

                    ' The haul pools are emptied after each station, so unused haul never carries
                    ' over to the next station.
                    dblUnpanB = 0
                    dblUnpanD = 0

                End If
            ElseIf bytFlgCyoten = 2 And ("" & rowB.Item("strBDZ") = "" Or IsDBNull(rowB.Item("strBDZ"))) Then
                bytFlgCyoten = 0
            End If


            ' The bar shows the index of rowA, so it stops one short of Maximum when the loop
            ' ends.
            objFrmKeisan.csmeter1.Value = intA
            Call objFrmKeisan.Picture1.Refresh()
            intA = intA + 1
            intB = intB + 1
        Loop

        '53セット
        strSQL = "SELECT dat_DosekiCyosyo.lngJyunban, dat_DosekiCyosyo.sglDoryo, dat_Doshitu.bytDoshituID"
        strSQL = strSQL & " FROM dat_DosekiCyosyo INNER JOIN dat_Doshitu ON (dat_DosekiCyosyo.bytDoshituID = dat_Doshitu.bytDoshituID) AND (dat_DosekiCyosyo.bytSekkeijyotai = dat_Doshitu.bytSekkeijyotai)"
        strSQL = strSQL & " WHERE (((dat_Doshitu.blnMoridoJyoken1)=False) AND ((dat_DosekiCyosyo.strCyoshoBunrui)='41') AND ((dat_DosekiCyosyo.bytSekkeijyotai)=" & sdmCommon.planMode & "));"
        tblWork = OpenRecordset(strSQL, MyDB)

        For Each tblR As DataRow In tblWork.Rows
            sngDoryo = 0
            strSQL = "SELECT dat_DosekiCyosyo.sglDoryo, dat_DosekiCyosyo.strCyoshoBunrui"
            strSQL = strSQL & " From dat_DosekiCyosyo"
            ' This finds the bulk '52' row for the same station and soil. That row exists only
            ' when some of the soil's dat_Risseki rows there have intkosyuID 5 or 6.
            strSQL = strSQL & " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & sdmCommon.planMode & ") AND ((dat_DosekiCyosyo.lngJyunban)=" & tblR("lngJyunban") & ") AND ((dat_DosekiCyosyo.bytDoshituID)=" & tblR("bytDoshituID") & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui) IN ('52')) );"

            sngDoryo = 0
            Using Command As New OleDbCommand(strSQL, MyDB)
                Using dr As OleDbDataReader = Command.ExecuteReader()
                    If dr.HasRows Then
                        dr.Read()
                        ' With no '52' row, sngDoryo stays 0 and '53' equals '41'.
                        sngDoryo = dr.Item("sglDoryo")
                    End If
                End Using
            End Using

            '53
            cmdCyosyo.Parameters("@strCyoshoBunrui").Value = "53"
            cmdCyosyo.Parameters("@bytDoshituID").Value = tblR("bytDoshituID")
            cmdCyosyo.Parameters("@lngJyunban").Value = tblR("lngJyunban")
            ' Example: '41' 12.3 and '52' 4.1 give '53' 8.2.
            cmdCyosyo.Parameters("@sglDoryo").Value = Format(tblR("sglDoryo") - sngDoryo, "0.00")
            cmdCyosyo.ExecuteNonQuery()
        Next
        tblWork.Dispose()

        ' The TI total is written once, as kubun 4 number 0, in column 11 only, and only when it
        ' is nonzero.
        If sngTI <> 0 Then
            'TI・なければTI印字
            cmdIns.Parameters("@bytRyuyoKubun").Value = 4
            cmdIns.Parameters("@bytRyuyoBango").Value = 0
            cmdIns.Parameters("@sngUnpanKyori").Value = 0
            cmdIns.Parameters("@sngDoryo11").Value = sngTI
            cmdIns.Parameters("@sngDoryo12").Value = 0
            cmdIns.Parameters("@sngDoryo13").Value = 0
            cmdIns.Parameters("@sngDoryo14").Value = 0
            cmdIns.Parameters("@sngDoryo21").Value = 0
            cmdIns.Parameters("@sngDoryo22").Value = 0
            cmdIns.Parameters("@sngDoryo23").Value = 0
            cmdIns.ExecuteNonQuery()
        End If

        ' The variable is reused for the summary query below, so the earlier table is released
        ' first.
        tblDoshitu1.Dispose()

        '---------土質区分毎に上土（採用土量を集計）

        strSQL = "SELECT dat_Doshitu.bytDkbn, dat_Doshitu.bytDoshituJyun, Sum(dat_DosekiCyosyo.sglDoryo) AS SUMDORYO"
        strSQL = strSQL & " FROM dat_DosekiCyosyo INNER JOIN dat_Doshitu ON (dat_DosekiCyosyo.bytDoshituID = dat_Doshitu.bytDoshituID) AND (dat_DosekiCyosyo.bytSekkeijyotai = dat_Doshitu.bytSekkeijyotai)"
        strSQL = strSQL & " WHERE (((dat_Doshitu.blnMoridoJyoken1)=False) AND ((dat_DosekiCyosyo.strCyoshoBunrui)='41') AND ((dat_DosekiCyosyo.bytSekkeijyotai)=" & sdmCommon.planMode & "))"
        strSQL = strSQL & " GROUP BY dat_Doshitu.bytDkbn, dat_Doshitu.bytDoshituJyun"
        tblDoshitu1 = OpenRecordset(strSQL, MyDB)
        ' With no such soils, no summary row is written. Otherwise a single kubun 3 row with
        ' number 0 holds all the group totals.
        If tblDoshitu1.Rows.Count > 0 Then
            cmdIns.Parameters("@bytRyuyoKubun").Value = 3
            cmdIns.Parameters("@bytRyuyoBango").Value = 0
            cmdIns.Parameters("@sngUnpanKyori").Value = 0
            cmdIns.Parameters("@sngDoryo11").Value = 0
            cmdIns.Parameters("@sngDoryo12").Value = 0
            cmdIns.Parameters("@sngDoryo13").Value = 0
            cmdIns.Parameters("@sngDoryo14").Value = 0
            cmdIns.Parameters("@sngDoryo21").Value = 0
            cmdIns.Parameters("@sngDoryo22").Value = 0
            cmdIns.Parameters("@sngDoryo23").Value = 0

            For Each tblR As DataRow In tblDoshitu1.Rows
                ' DataRow column names are not case-sensitive, so "sumDoryo" finds the SUMDORYO
                ' alias. A pair outside 11 to 14 or 21 to 23 names no parameter and fails.
                cmdIns.Parameters("@sngDoryo" & tblR("bytDkbn") & tblR("bytDoshituJyun")).Value = Format(tblR("sumDoryo"), "0.00")
            Next
            ' The insert runs once after every group has set its column. Columns with no group
            ' keep the 0 set above.
            cmdIns.ExecuteNonQuery()
        End If
        tblDoshitu1.Dispose()

        ' The remaining tables are released and the variables cleared once every write is done.
        tblDoshitu2.Dispose()
        tblJyudan.Dispose()
        tblWork.Dispose()
        tblDoshitu1 = Nothing
        tblDoshitu2 = Nothing
        tblJyudan = Nothing
        tblWork = Nothing

    End Sub

End Class
