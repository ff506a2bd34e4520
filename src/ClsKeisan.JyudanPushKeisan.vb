' Builds the mass-curve pairing data for one plan mode (planMode). It reads the real points of
' dat_JyudanRyuyo in order of cumulative distance and, for a start point, looks for a partner at
' the same cumulative amount. Where the horizontal gap to the partner matches intBDmax it records
' a pair, inserting '仮想点' rows where no real point sits at the needed position. Two forward passes
' over one in-memory table handle windows containing one or two flagged (bytFlgCyoten) points and
' three or more respectively, and a backward pass over a reloaded table pairs points from the end
' of the curve. Both ends of a pair carry the same running number intPush, one in bytPush1 and the
' other in bytPush2. Before the passes the dat_Mprn start/end row is rewritten, and afterwards
' every point is scaled into lngZhyouX/lngZhyouY plot coordinates.
Option Strict Off
Option Explicit On

Imports System.Math
Partial Public Class ClsKeisan

    '流用計算(マスカーブ)
    Function JyudanPushKeisan1() As Boolean

        ' rsD is reused for every one-row lookup: the intBDmax setting and each flagged-point
        ' count inside the passes. rs holds the point list the passes walk. It is replaced twice,
        ' first by the reload before the reverse pass and then by the extent query at the end.
        Dim rsD As DataTable
        Dim rs As DataTable

        ' Refresh makes the status text paint now, before the long run of queries below starts.
        objFrmKeisan.Label1.Visible = True
        objFrmKeisan.Label1.Text = "マスカーブデータ作成中・・・"
        objFrmKeisan.Refresh()

        Dim strSQL As String
        ' intBDmax is the pair length the passes test against, in the same units as sngRuikakyori.
        ' The passes compare it with distances held ×100, which is why it appears as intBDmax *
        ' 100 in almost every test.
        strSQL = "SELECT dat_KeisanJyoken.intBDmax"
        strSQL = strSQL & " From dat_KeisanJyoken"
        strSQL = strSQL & " WHERE (((dat_KeisanJyoken.bytSekkeijyotai)=" & planMode & "));"
        rsD = OpenRecordset(strSQL, MyDB)
        Dim intBDmax As Integer
        ' If no condition row exists for planMode, intBDmax stays 0, and every intBDmax * 100
        ' comparison below is then made against 0.
        If rsD.Rows.Count > 0 Then
            intBDmax = rsD.Rows(0).Item("intBDmax")
        End If
        rsD.Dispose()
        rsD = Nothing

        ' Only real points are loaded: rows named '仮想点' are excluded, so inserted virtual points
        ' are never walked as starts or partners. Sorting by distance and then lngJyunban gives a
        ' fixed order when two points share a distance, and the span1 = span2 test below depends
        ' on that order.
        strSQL = "SELECT dat_JyudanRyuyo.*"
        strSQL = strSQL & " From dat_JyudanRyuyo"
        strSQL = strSQL & " WHERE (((dat_JyudanRyuyo.bytSekkeijyotai)=" & planMode & ") and ((dat_JyudanRyuyo.strSokutenmei)<>'仮想点'))"
        strSQL = strSQL & " ORDER BY dat_JyudanRyuyo.sngRuikakyori, dat_JyudanRyuyo.lngJyunban"
        rs = OpenRecordset(strSQL, MyDB)

        ' One prepared command inserts every virtual point. planMode and an empty strBDZ are fixed
        ' in the text, and only the six parameters change per call.
        strSQL = "insert into dat_JyudanRyuyo(" &
                 "bytSekkeijyotai," &
                 "strSokutenmei," &
                 "bytSokutenKubun," &
                 "sngRuikadoryo," &
                 "sngruikakyori," &
                 "bytPush1," &
                 "bytPush2," &
                 "strBDZ)" &
                 "values (" & planMode & ",@strSokutenmei,@bytSokutenKubun,@sngRuikadoryo,@sngruikakyori,@bytPush1,@bytPush2,'')"
        Dim InsCom As New OleDb.OleDbCommand(strSQL, MyDB)
        ' OleDb binds these placeholders by position, so the Add calls must stay in the same order
        ' as the VALUES list. Later code assigns values by name in varying order, which works
        ' because the collection order itself never changes.
        InsCom.Parameters.Add("@strSokutenmei", OleDb.OleDbType.Char)
        InsCom.Parameters.Add("@bytSokutenKubun", OleDb.OleDbType.Integer)
        InsCom.Parameters.Add("@sngRuikadoryo", OleDb.OleDbType.Single)
        InsCom.Parameters.Add("@sngruikakyori", OleDb.OleDbType.Single)
        InsCom.Parameters.Add("@bytPush1", OleDb.OleDbType.Integer)
        InsCom.Parameters.Add("@bytPush2", OleDb.OleDbType.Integer)

        ' The dat_Mprn row for this plan mode is cleared first, so the insert below leaves at most
        ' one row. When rs is empty, the row is deleted and not recreated.
        strSQL = "Delete *"
        strSQL = strSQL & " From dat_Mprn"
        strSQL = strSQL & " WHERE (((dat_Mprn.bytSekkeijyotai)=" & planMode & "));"
        Using cmd As New OleDb.OleDbCommand(strSQL, MyDB)
            cmd.ExecuteNonQuery()
        End Using

        If rs.Rows.Count > 0 Then
            'マスカーブ開始点と終了点
            Dim row0, row1 As DataRow
            ' The start is the first point by distance and the end is the last. The plain and PRO
            ' columns get the same Jyunban and name. Jyunban values are concatenated into the SQL,
            ' while names go through parameters.
            row0 = rs.Rows(0)
            row1 = rs.Rows(rs.Rows.Count - 1)
            strSQL = "Insert into dat_Mprn(bytSekkeijyotai,lngEndJyunban,lngEndJyunbanPRO,strEndSokutenmei,strEndSokutenmeiPRO,lngStartJyunban,lngStartJyunbanPRO,strStartSokutenmei,strStartSokutenmeiPRO)"
            strSQL += " values(" & planMode & "," & row1("lngJyunban") & "," & row1("lngJyunban") & ",@strEndSokutenmei,@strEndSokutenmeiPRO," & row0("lngJyunban") & "," & row0("lngJyunban") & ",@strStartSokutenmei,@strStartSokutenmeiPRO)"
            Using cmd As New OleDb.OleDbCommand(strSQL, MyDB)
                cmd.Parameters.AddWithValue("@strEndSokutenmei", row1("strSokutenmei").ToString())
                cmd.Parameters.AddWithValue("@strEndSokutenmeiPRO", row1("strSokutenmei").ToString())
                cmd.Parameters.AddWithValue("@strStartSokutenmei", row0("strSokutenmei").ToString())
                cmd.Parameters.AddWithValue("@strStartSokutenmeiPRO", row0("strSokutenmei").ToString())
                cmd.ExecuteNonQuery()
            End Using
        End If
        ' a1 and a3 are distance-per-amount slopes of the start-side and partner-side segments,
        ' and a2 and a4 are their reciprocals (amount per distance). Each is set to 0 when its
        ' denominator would be 0. a3 is taken with the opposite sign (span difference over Adval0
        ' − Adval3), so for a rise away from the start and a fall into the partner, both a1 and a3
        ' come out positive.
        Dim a1, a2 As Single
        Dim flgFind1, flgFind2 As Boolean
        ' Suffix roles in both forward passes: 1 is the start point (rowCur), 2 is the row after
        ' it, 3 is the partner found at the same amount, and 0 is the row just before the partner.
        ' Adval* are cumulative amounts and span* are cumulative distances, both ×100 in Long, so
        ' equality tests work on hundredths.
        Dim span0, Adval0, SpanNext, SpanNext2, Adval1, span1, Adval2, Adval3, span3 As Long
        Dim intPush As Integer = 0
        Dim rowCur As DataRow
        ' index0 keeps the start index for the iteration, because index1 can move inside a branch.
        ' index2 is a working index moved onto the next row, the partner and its neighbours.
        ' indexPair keeps the partner's index.
        Dim index0, index1, index2, indexPair As Integer

        ' enmMassStatus decides how the loop advances. A value of 1 moves to the very next row. A
        ' value of 2 ends this start and jumps to the next row with bytFlgCyoten > 0, or ends the
        ' pass. intPushStatus is 1 when the curve rises from the start, 2 when it falls and 3 when
        ' it is flat.
        Dim enmMassStatus As Byte
        Dim intPushStatus As Byte
        Dim intNextPushStart As Integer
        ' blnGyakuHantei is set when the partner-side segment is vertical (span0 = span3), so a4
        ' cannot be formed. In that case the partner row is marked bytSokutenKubun 3 once a
        ' virtual point has been added.
        Dim blnGyakuHantei As Boolean = False
        Dim a3 As Single
        Dim a4 As Single
        ' span is the horizontal gap currently tested against intBDmax * 100, or the share of an
        ' excess or shortfall. Adval is the computed amount used for the two-point inserts.
        Dim span, Adval, span2 As Long
        Dim i As Integer

        'マスカーブ計算を流用始点～流用終点の範囲で行う
        flgFind1 = False
        ' Pass one starts at the first row. rowCur must match index1 at the top of each iteration,
        ' and both advance together at nextFind3.
        index1 = 0
        index2 = 0
        rowCur = rs.Rows(index1)

        Dim row As DataRow
        ' nextPushStart and nextPushEnd bound the lngJyunban window used by each flagged-point
        ' count query.
        Dim nextPushStart As Long
        Dim nextPushEnd As Long

        ' The loop stops before the last row, because a start needs at least one row after it.
        While index1 < rs.Rows.Count - 1
            enmMassStatus = 1
            index0 = index1
            ' This test always holds inside the loop, since index1 < Count − 1. index2 becomes the
            ' following row, whose amount decides whether the curve rises or falls from the start.
            If index0 + 1 < rs.Rows.Count Then
                index2 = index0 + 1
                row = rs.Rows(index2)
                ' Example: an amount of 12.34 and a distance of 250.5 become Adval1 = 1234 and
                ' span1 = 25050.
                Adval1 = rowCur("sngRuikadoryo") * 100
                span1 = rowCur("sngruikakyori") * 100
                Adval2 = row("sngRuikadoryo") * 100
                span2 = row("sngruikakyori") * 100
                ' Two consecutive points at the same distance form a vertical step, so the second
                ' is marked bytSokutenKubun = 3 in the table. The rs copy is not changed, so the
                ' rest of this pass still sees the old value.
                If span1 = span2 Then
                    strSQL = "update dat_JyudanRyuyo set bytSokutenKubun = 3 where (bytSekkeijyotai = " & planMode & ") and (lngJyunban=" & row("lngJyunban") & ")"
                    Using cmd As New OleDb.OleDbCommand(strSQL, MyDB)
                        cmd.ExecuteNonQuery()
                    End Using
                End If
                '仮想点の相手を探す
                Select Case rowCur("sngRuikadoryo")
                    Case Is < row("sngRuikadoryo")
                        intPushStatus = 1
                        flgFind2 = Jyudan_FindNext(rs, index2, rowCur("sngRuikadoryo"), intPushStatus)
                    Case Is > row("sngRuikadoryo")
                        intPushStatus = 2
                        flgFind2 = Jyudan_FindNext(rs, index2, rowCur("sngRuikadoryo"), intPushStatus)
                    Case Else
                        intPushStatus = 3
                End Select
                '仮想点の相手がいない場合は次に進む
                If intPushStatus = 3 Or flgFind2 = False Then
                    GoTo nextFind3
                End If
                ' The partner is fixed here and kept in indexPair, because index2 is reused for
                ' neighbouring rows below.
                row = rs.Rows(index2)
                Adval3 = row("sngRuikadoryo") * 100
                span3 = row("sngruikakyori") * 100
                indexPair = index2 '仮想点の相手のindex
                ' The Jyunban window runs from the start to the partner and drops either end that
                ' is itself flagged. Example: start Jyunban 10 flagged and partner 18 not flagged
                ' give a window of 11 to 18.
                nextPushStart = IIf(rowCur("bytflgcyoten") > 0, rowCur("lngJyunban") + 1, rowCur("lngJyunban"))
                nextPushEnd = IIf(row("bytflgcyoten") > 0, row("lngJyunban") - 1, row("lngJyunban"))
                ' An aggregate query without GROUP BY returns one row even when nothing matches
                ' (lngCount 0), so the Rows.Count test passes and the branch turns on lngCount.
                ' Min and Max are only read in pass two.
                strSQL = "SELECT Min(dat_JyudanRyuyo.sngRuikaDoryo) AS sngRuikaDoryoMin, Max(dat_JyudanRyuyo.sngRuikaDoryo) AS sngRuikaDoryoMax, Count(dat_JyudanRyuyo.bytSekkeijyotai) AS lngCount"
                strSQL = strSQL & " From dat_JyudanRyuyo"
                strSQL = strSQL & " WHERE (((dat_JyudanRyuyo.bytFlgCyoten)>0) AND ((dat_JyudanRyuyo.bytSekkeijyotai)=" & planMode & ") AND ((dat_JyudanRyuyo.lngJyunban) Between " & nextPushStart & " And " & nextPushEnd & "));"
                rsD = OpenRecordset(strSQL, MyDB)
                If rsD.Rows.Count > 0 Then
                    Dim rowCount As DataRow = rsD.Rows(0)
                    ' Pass one only handles one or two flagged points inside the window, and three
                    ' or more are left to pass two. With zero, the status stays 1 and the next row
                    ' is tried as a start.
                    If rowCount("lngCount") < 3 And rowCount("lngCount") >= 1 Then
                        ' When the partner is at exactly the start's amount and exactly intBDmax
                        ' away, the two real points are paired directly with no virtual point. The
                        ' start gets bytPush1 and the partner gets bytPush2, both with the same
                        ' new number.
                        If Adval1 = Adval3 And Abs(span1 - span3) = intBDmax * 100 Then '一度仮想点を設けると次回は仮想点は無し
                            intPush = intPush + 1
                            strSQL = "update dat_JyudanRyuyo set bytPush1 = " & intPush & " where (bytSekkeijyotai = " & planMode & ") and (lngJyunban=" & rowCur("lngJyunban") & ")"
                            Using cmd As New OleDb.OleDbCommand(strSQL, MyDB)
                                cmd.ExecuteNonQuery()
                            End Using
                            strSQL = "update dat_JyudanRyuyo set bytPush2 = " & intPush & " where (bytSekkeijyotai = " & planMode & ") and (lngJyunban=" & row("lngJyunban") & ")"
                            Using cmd As New OleDb.OleDbCommand(strSQL, MyDB)
                                cmd.ExecuteNonQuery()
                            End Using
                            enmMassStatus = 2
                        Else
                            ' Otherwise the partner segment is the line from the row before the
                            ' partner to the partner. The position on it at the start's amount is
                            ' found by linear interpolation.
                            index2 = indexPair - 1
                            row = rs.Rows(index2)
                            Adval0 = row("sngRuikadoryo") * 100
                            span0 = row("sngruikakyori") * 100

                            ' A flat partner segment gets a3 = 0, which makes SpanNext equal to
                            ' span3 below.
                            If Adval0 = Adval3 Then
                                a3 = 0
                            Else
                                a3 = (span3 - span0) / (Adval0 - Adval3)
                            End If

                            blnGyakuHantei = False
                            If span3 = span0 Then
                                blnGyakuHantei = True  'X座標同じ
                                a4 = 0
                            Else
                                a4 = (Adval0 - Adval3) / (span3 - span0)
                            End If

                            ' SpanNext is where the horizontal line at the start's amount meets
                            ' the partner segment, and span is the gap from the start to that
                            ' point. Example: row0 at (span0 1000, Adval0 500), partner at (1200,
                            ' 300) and start at (700, 400) give a3 = 200/200 = 1, SpanNext = 1200
                            ' − 1×(400 − 300) = 1100 and span = 400. That equals intBDmax * 100
                            ' when intBDmax = 4.
                            SpanNext = span3 - a3 * (Adval1 - Adval3)
                            span = SpanNext - span1

                            ' The gap picks the case. An exact gap adds one virtual point opposite
                            ' the start. A shorter gap is taken as is only from a flagged or first
                            ' start; otherwise the start side is moved back. A longer gap walks
                            ' the partner side back towards the start.
                            Select Case span
                                Case Is = intBDmax * 100
                                    intPush = intPush + 1
                                    With InsCom
                                        ' The virtual point closes the pair. It takes the start's
                                        ' amount and distance SpanNext, converted back to units
                                        ' with two decimals, with bytPush2 = intPush. The start
                                        ' row is then updated to bytPush1 with the same number.
                                        .Parameters("@strSokutenmei").Value = "仮想点"
                                        .Parameters("@bytSokutenKubun").Value = 1
                                        .Parameters("@sngRuikadoryo").Value = rowCur("sngRuikadoryo")
                                        .Parameters("@sngruikakyori").Value = Format(SpanNext / 100, "0.00")
                                        .Parameters("@bytPush2").Value = intPush
                                        .Parameters("@bytPush1").Value = 0
                                        .ExecuteNonQuery()
                                    End With
                                    strSQL = "update dat_JyudanRyuyo set bytPush1 = " & intPush & " where (bytSekkeijyotai = " & planMode & ") and (lngJyunban=" & rowCur("lngJyunban") & ")"
                                    Using cmd As New OleDb.OleDbCommand(strSQL, MyDB)
                                        cmd.ExecuteNonQuery()
                                    End Using
                                    ' For a vertical partner segment whose two ends have different
                                    ' amounts, the partner row is marked bytSokutenKubun 3, like
                                    ' the vertical-step rows above.
                                    If blnGyakuHantei = True And Adval0 <> Adval3 Then 'X座標同じ
                                        index2 = indexPair
                                        row = rs.Rows(index2)
                                        strSQL = "update dat_JyudanRyuyo set bytSokutenKubun = 3 where (bytSekkeijyotai = " & planMode & ") and (lngJyunban=" & row("lngJyunban") & ")"
                                        Using cmd As New OleDb.OleDbCommand(strSQL, MyDB)
                                            cmd.ExecuteNonQuery()
                                        End Using
                                    End If
                                    enmMassStatus = 2
                                Case Is < intBDmax * 100
                                    ' A short gap is accepted as it is when the start is flagged
                                    ' or is the first row, where there is no earlier segment to
                                    ' slide along. The virtual point is then written the same way
                                    ' as for an exact gap.
                                    If rowCur("bytflgcyoten") > 0 Or index1 = 0 Then
                                        intPush = intPush + 1
                                        With InsCom
                                            .Parameters("@strSokutenmei").Value = "仮想点"
                                            .Parameters("@sngRuikadoryo").Value = rowCur("sngRuikadoryo")
                                            .Parameters("@bytSokutenKubun").Value = 1
                                            .Parameters("@sngruikakyori").Value = Format(SpanNext / 100, "0.00")
                                            .Parameters("@bytPush2").Value = intPush
                                            .Parameters("@bytPush1").Value = 0
                                            .ExecuteNonQuery()
                                        End With
                                        strSQL = "update dat_JyudanRyuyo set bytPush1 = " & intPush & " where (bytSekkeijyotai = " & planMode & ") and (lngJyunban=" & rowCur("lngJyunban") & ")"
                                        Using cmd As New OleDb.OleDbCommand(strSQL, MyDB)
                                            cmd.ExecuteNonQuery()
                                        End Using
                                        If blnGyakuHantei = True And Adval0 <> Adval3 Then 'X座標同じ
                                            index2 = indexPair
                                            row = rs.Rows(index2)
                                            strSQL = "update dat_JyudanRyuyo set bytSokutenKubun = 3 where (bytSekkeijyotai = " & planMode & ") and (lngJyunban=" & row("lngJyunban") & ")"
                                            Using cmd As New OleDb.OleDbCommand(strSQL, MyDB)
                                                cmd.ExecuteNonQuery()
                                            End Using
                                        End If
                                        enmMassStatus = 2
                                    Else
                                        ' Otherwise the start side is re-based on the segment that
                                        ' ends at the start. Adval2/span2 become the start row and
                                        ' Adval1/span1 the row before it (index0 − 1), and rowCur
                                        ' is left on that earlier row. index0 is at least 1 here,
                                        ' because index1 = 0 took the branch above.
                                        rowCur = rs.Rows(index0)
                                        Adval2 = rowCur("sngRuikadoryo") * 100
                                        span2 = rowCur("sngruikakyori") * 100
                                        rowCur = rs.Rows(index0 - 1)
                                        Adval1 = rowCur("sngRuikadoryo") * 100
                                        span1 = rowCur("sngruikakyori") * 100

                                        index2 = indexPair
                                        row = rs.Rows(index2)
                                        ' A flat start segment gives no slope to slide along, so
                                        ' this start is given up.
                                        If Adval2 = Adval1 Then
                                            enmMassStatus = 2
                                        Else
                                            ' SpanNext2 is the distance on the start segment at
                                            ' the partner's amount, and span is the gap from there
                                            ' to the partner. Example: a segment from (span1 600,
                                            ' Adval1 300) to (span2 700, Adval2 400) gives a1 = 1.
                                            ' A partner at Adval3 380, span3 1000 then gives
                                            ' SpanNext2 = 680 and span = 320.
                                            a1 = (span2 - span1) / (Adval2 - Adval1)
                                            If span2 = span1 Then
                                                a2 = 0
                                            Else
                                                a2 = (Adval2 - Adval1) / (span2 - span1)
                                            End If

                                            SpanNext2 = span1 + a1 * (Adval3 - Adval1)
                                            span = span3 - SpanNext2
                                            intNextPushStart = 0
                                            ' When the gap is still short and the partner is not
                                            ' flagged, rows after the partner are scanned. The
                                            ' scan looks for the first row on the far side of the
                                            ' start-segment level (amount ≥ Adval1 when rising, ≤
                                            ' when falling) whose gap reaches intBDmax. That row
                                            ' becomes the new partner, its predecessor the new
                                            ' row0, and a3/a4 are recomputed. The scan stops at
                                            ' the first flagged row, after testing it.
                                            If span < intBDmax * 100 And row("bytflgcyoten") = 0 Then
                                                For i = index2 + 1 To rs.Rows.Count - 1
                                                    row = rs.Rows(i)
                                                    If (intPushStatus = 1 And row("sngRuikadoryo") * 100 >= Adval1) Or (intPushStatus = 2 And row("sngRuikadoryo") * 100 <= Adval1) Then
                                                        Adval3 = row("sngRuikadoryo") * 100
                                                        span3 = row("sngruikakyori") * 100
                                                        SpanNext2 = span1 + a1 * (Adval3 - Adval1)
                                                        span = span3 - SpanNext2
                                                        If span >= intBDmax * 100 Then
                                                            indexPair = i
                                                            row = rs.Rows(indexPair - 1)
                                                            Adval0 = row("sngRuikadoryo") * 100
                                                            span0 = row("sngruikakyori") * 100
                                                            row = rs.Rows(indexPair)
                                                            ' For a flat new partner segment, span3 is pulled
                                                            ' back to span0, so the gap recomputed below is
                                                            ' measured from the start of the flat run.
                                                            If Adval0 = Adval3 Then
                                                                a3 = 0
                                                                span3 = span0
                                                            Else
                                                                a3 = (span3 - span0) / (Adval0 - Adval3)
                                                            End If
                                                            If span3 = span0 Then
                                                                a4 = 0
                                                            Else
                                                                a4 = (Adval0 - Adval3) / (span3 - span0)
                                                            End If
                                                            Exit For
                                                        End If
                                                    End If
                                                    If row("bytflgcyoten") > 0 Then
                                                        Exit For
                                                    End If
                                                Next i
                                            End If
                                            ' If no row gave a long enough gap, the start is given
                                            ' up. Otherwise the gap is recomputed from the current
                                            ' partner values, because the scan may have changed
                                            ' Adval3 and span3.
                                            If span < intBDmax * 100 And intNextPushStart = 0 Then
                                                enmMassStatus = 2
                                            Else
                                                SpanNext2 = span1 + a1 * (Adval3 - Adval1)
                                                span = span3 - SpanNext2
                                                ' When the gap is not above intBDmax, one virtual
                                                ' point on the start segment at the partner's amount
                                                ' opens the pair (bytPush1), and a real row closes
                                                ' it (bytPush2).
                                                If span <= intBDmax * 100 Then
                                                    intPush = intPush + 1
                                                    With InsCom
                                                        .Parameters("@strSokutenmei").Value = "仮想点"
                                                        .Parameters("@bytSokutenKubun").Value = 1
                                                        .Parameters("@sngRuikadoryo").Value = row("sngRuikadoryo")
                                                        .Parameters("@sngruikakyori").Value = Format(SpanNext2 / 100, "0.00")
                                                        .Parameters("@bytPush1").Value = intPush
                                                        .Parameters("@bytPush2").Value = 0
                                                        .ExecuteNonQuery()
                                                    End With
                                                    ' When the partner segment is flat, the real end of
                                                    ' the pair is the first row of that flat run. The
                                                    ' loop steps back from the partner while the amount
                                                    ' still equals Adval3, then moves forward one row
                                                    ' onto the run's first row.
                                                    If a3 = 0 Then
                                                        index2 = indexPair
                                                        Do While Adval3 = row("sngRuikadoryo") * 100
                                                            index2 = index2 - 1
                                                            row = rs.Rows(index2)
                                                        Loop
                                                        index2 = index2 + 1
                                                        row = rs.Rows(index2)
                                                        strSQL = "update dat_JyudanRyuyo set bytPush2 = " & intPush & " where (bytSekkeijyotai = " & planMode & ") and (lngJyunban=" & row("lngJyunban") & ")"
                                                        Using cmd As New OleDb.OleDbCommand(strSQL, MyDB)
                                                            cmd.ExecuteNonQuery()
                                                        End Using
                                                        index2 = index2 + 1
                                                        row = rs.Rows(index2)
                                                        enmMassStatus = 2
                                                    Else
                                                        strSQL = "update dat_JyudanRyuyo set bytPush2 = " & intPush & " where (bytSekkeijyotai = " & planMode & ") and (lngJyunban=" & row("lngJyunban") & ")"
                                                        Using cmd As New OleDb.OleDbCommand(strSQL, MyDB)
                                                            cmd.ExecuteNonQuery()
                                                        End Using
                                                        enmMassStatus = 2
                                                    End If
                                                Else
                                                    ' When the gap is longer than intBDmax, the excess
                                                    ' is split so that two virtual points at one shared
                                                    ' amount end up exactly intBDmax apart. excess / (a1
                                                    ' + a3) is the change in amount that shrinks the gap
                                                    ' by the excess. Multiplying by a3 turns it into the
                                                    ' distance moved along the partner segment, and a4
                                                    ' turns that back into amount. Example: excess 200
                                                    ' with a1 = a3 = a4 = 1 gives span = 100, SpanNext2
                                                    ' = span3 − 100 and Adval = Adval3 + 100. When a3 is
                                                    ' 0, the whole excess is taken off span3.
                                                    span = span - intBDmax * 100
                                                    If a3 <> 0 Then
                                                        span = a3 * (span / (a1 + a3))
                                                    End If
                                                    SpanNext2 = span3 - span
                                                    Adval = Adval3 + span * a4
                                                    intPush = intPush + 1
                                                    With InsCom
                                                        .Parameters("@strSokutenmei").Value = "仮想点"
                                                        .Parameters("@sngRuikadoryo").Value = Format(Adval / 100, "0.00")
                                                        .Parameters("@bytSokutenKubun").Value = 1
                                                        .Parameters("@sngruikakyori").Value = Format(SpanNext2 / 100, "0.00")
                                                        .Parameters("@bytPush2").Value = intPush
                                                        .Parameters("@bytPush1").Value = 0
                                                        .ExecuteNonQuery()
                                                    End With
                                                    '2つめの仮想点を登録する
                                                    With InsCom
                                                        .Parameters("@strSokutenmei").Value = "仮想点"
                                                        .Parameters("@bytSokutenKubun").Value = 1
                                                        .Parameters("@sngRuikadoryo").Value = Format(Adval / 100, "0.00")
                                                        ' Format returns a string. With Option Strict Off it
                                                        ' is converted to a number so that intBDmax, which
                                                        ' is in whole units rather than ×100, can be
                                                        ' subtracted. This second point lies intBDmax before
                                                        ' the first at the same amount and carries bytPush1,
                                                        ' while the first carries bytPush2.
                                                        .Parameters("@sngruikakyori").Value = Format(SpanNext2 / 100, "0.00") - intBDmax
                                                        .Parameters("@bytPush1").Value = intPush
                                                        .Parameters("@bytPush2").Value = 0
                                                        .ExecuteNonQuery()
                                                    End With
                                                    enmMassStatus = 2
                                                End If
                                            End If
                                        End If
                                    End If
                                Case Is > intBDmax * 100
                                    ' The gap from the start is longer than intBDmax. a1 and a2
                                    ' describe the segment from the start to the next row. The
                                    ' loop walks the partner side back one row at a time until the
                                    ' gap at row0's amount is no longer above intBDmax, or until
                                    ' row0 lies beyond the next row's level (above it when rising,
                                    ' below when falling).
                                    If Adval2 = Adval1 Then
                                        a1 = 0
                                    Else
                                        a1 = (span2 - span1) / (Adval2 - Adval1)
                                    End If
                                    If span2 = span1 Then
                                        a2 = 0
                                    Else
                                        a2 = (Adval2 - Adval1) / (span2 - span1)
                                    End If

                                    Do
                                        If (intPushStatus = 1 And Adval2 < Adval0) Or (intPushStatus = 2 And Adval2 > Adval0) Then
                                            Exit Do
                                        End If
                                        ' SpanNext2 is the distance on the start segment at row0's
                                        ' amount, and span is the gap from there to row0. Example:
                                        ' start (span1 700, Adval1 400) and next row (800, 500)
                                        ' give a1 = 1. Row0 at (1300, 450) gives SpanNext2 = 750
                                        ' and span = 550, which is still above 400 for intBDmax =
                                        ' 4, so the loop steps back.
                                        SpanNext2 = span1 + a1 * (Adval0 - Adval1)
                                        span = span0 - SpanNext2

                                        Select Case span
                                            ' On an exact gap, a virtual point on the start
                                            ' segment at row0's amount opens the pair, and the
                                            ' real row0 closes it (row holds row0 here). If row0
                                            ' has the same amount as the next row, SpanNext2 would
                                            ' equal span2 and land on that row, so nothing is
                                            ' added and the status stays 1.
                                            Case intBDmax * 100
                                                If Adval0 = Adval2 Then
                                                    Exit Do
                                                End If
                                                intPush = intPush + 1
                                                With InsCom
                                                    .Parameters("@strSokutenmei").Value = "仮想点"
                                                    .Parameters("@bytSokutenKubun").Value = 1
                                                    .Parameters("@sngRuikadoryo").Value = row("sngRuikadoryo")
                                                    .Parameters("@sngruikakyori").Value = Format(SpanNext2 / 100, "0.00")
                                                    .Parameters("@bytPush1").Value = intPush
                                                    .Parameters("@bytPush2").Value = 0
                                                    .ExecuteNonQuery()
                                                End With
                                                strSQL = "update dat_JyudanRyuyo set bytPush2 = " & intPush & " where (bytSekkeijyotai = " & planMode & ") and (lngJyunban=" & row("lngJyunban") & ")"
                                                Using cmd As New OleDb.OleDbCommand(strSQL, MyDB)
                                                    cmd.ExecuteNonQuery()
                                                End Using
                                                enmMassStatus = 2
                                                Exit Do
                                            Case Is < intBDmax * 100
                                                ' On a short gap, the crossing lies between row0 and
                                                ' the previous far end (Adval3/span3), and the
                                                ' shortfall is split between the two slopes as in
                                                ' the long case. A flat partner segment ends the
                                                ' search with no point added.
                                                If Adval0 = Adval3 Then
                                                    a3 = 0
                                                    enmMassStatus = 2
                                                    Exit Do
                                                End If
                                                a3 = (span3 - span0) / (Adval0 - Adval3)
                                                If span3 = span0 Then
                                                    a4 = 0
                                                Else
                                                    a4 = (Adval0 - Adval3) / (span3 - span0)
                                                End If
                                                ' The shortfall is intBDmax − gap, and moving a3 ×
                                                ' shortfall / (a1 + a3) along the partner segment
                                                ' from row0 widens the gap to intBDmax. Both virtual
                                                ' points share amount Adval. The one at SpanNext2
                                                ' gets bytPush2, and the one intBDmax earlier gets
                                                ' bytPush1.
                                                span = intBDmax * 100 - span
                                                span = a3 * (span / (a1 + a3))
                                                SpanNext2 = span0 + span
                                                Adval = Adval0 - span * a4
                                                intPush = intPush + 1
                                                With InsCom
                                                    .Parameters("@strSokutenmei").Value = "仮想点"
                                                    .Parameters("@bytSokutenKubun").Value = 1
                                                    .Parameters("@sngRuikadoryo").Value = Format(Adval / 100, "0.00")
                                                    .Parameters("@sngruikakyori").Value = Format(SpanNext2 / 100, "0.00")
                                                    .Parameters("@bytPush1").Value = 0
                                                    .Parameters("@bytPush2").Value = intPush
                                                    .ExecuteNonQuery()
                                                End With
                                                '二つめの仮想点を記録する
                                                With InsCom
                                                    .Parameters("@strSokutenmei").Value = "仮想点"
                                                    .Parameters("@bytSokutenKubun").Value = 1
                                                    .Parameters("@sngRuikadoryo").Value = Format(Adval / 100, "0.00")
                                                    .Parameters("@sngruikakyori").Value = Format(SpanNext2 / 100, "0.00") - intBDmax
                                                    .Parameters("@bytPush1").Value = intPush
                                                    .Parameters("@bytPush2").Value = 0
                                                    .ExecuteNonQuery()
                                                End With
                                                enmMassStatus = 2
                                                Exit Do
                                            Case Is > intBDmax * 100
                                                ' While the gap is still longer, the partner segment
                                                ' shifts back one row: the old row0 becomes the far
                                                ' end (Adval3/span3), and the row before it becomes
                                                ' row0.
                                                index2 = index2 - 1
                                                row = rs.Rows(index2)
                                                Adval3 = Adval0
                                                span3 = span0
                                                Adval0 = row("sngRuikadoryo") * 100
                                                span0 = row("sngruikakyori") * 100
                                        End Select
                                    Loop Until (intPushStatus = 1 And Adval2 < Adval0) Or (intPushStatus = 2 And Adval2 > Adval0)

                            End Select
                        End If
                    End If
                End If
            End If

nextFind3:
            ' Status 1 tries the very next row as a start. Status 2 skips to the next flagged row
            ' after index1; if there is none, index1 is set to Count so the While ends.
            Select Case enmMassStatus
                Case 1
                    index1 = index1 + 1
                    rowCur = rs.Rows(index1)
                Case 2
                    flgFind1 = False
                    Dim blnFindCyoten As Boolean = False
                    For i = index1 + 1 To rs.Rows.Count - 1
                        rowCur = rs.Rows(i)
                        If rowCur("bytFlgcyoten") > 0 Then
                            index1 = i
                            blnFindCyoten = True
                            Exit For
                        End If
                    Next i
                    If blnFindCyoten = False Then
                        index1 = rs.Rows.Count
                    End If
            End Select
        End While

        ' Pass two walks the same in-memory rs from the start again, so the virtual points just
        ' inserted are not seen here. It handles windows with three or more flagged points. Once a
        ' start meets a long gap, flgFind1 stays True across status-1 steps, so a short gap at a
        ' following start slides back along the previous segment.
        index1 = 0
        flgFind1 = False
        rowCur = rs.Rows(index1)

        While index1 < rs.Rows.Count - 1

            enmMassStatus = 1
            index0 = index1
            index2 = index0 + 1

            ' Unlike pass one, a start is skipped when its following row is the last row.
            If index2 < rs.Rows.Count - 1 Then
                row = rs.Rows(index2)
                Adval1 = rowCur("sngRuikadoryo") * 100
                span1 = rowCur("sngruikakyori") * 100
                Adval2 = row("sngRuikadoryo") * 100
                span2 = row("sngruikakyori") * 100
                ' On a flat segment, flgFind2 is cleared, so no pair is sought from this start.
                Select Case rowCur("sngRuikadoryo")
                    Case Is < row("sngRuikadoryo")
                        intPushStatus = 1 '流用土求めて
                        flgFind2 = Jyudan_FindNext(rs, index2, rowCur("sngRuikadoryo"), intPushStatus)
                    Case Is > row("sngRuikadoryo")
                        intPushStatus = 2 '流用土求めて
                        flgFind2 = Jyudan_FindNext(rs, index2, rowCur("sngRuikadoryo"), intPushStatus)
                    Case Else
                        flgFind2 = False
                End Select
                If flgFind2 = True Then '流用土求めて
                    row = rs.Rows(index2)
                    Adval3 = row("sngRuikadoryo") * 100
                    span3 = row("sngruikakyori") * 100
                    indexPair = index2
                    ' The Jyunban window is the same as in pass one, excluding flagged ends.
                    nextPushStart = IIf(rowCur("bytflgcyoten") > 0, rowCur("lngJyunban") + 1, rowCur("lngJyunban"))
                    nextPushEnd = IIf(row("bytflgcyoten") > 0, row("lngJyunban") - 1, row("lngJyunban"))

                    '注意 ２点または１点の仮想点が入る場合の計算
                    Dim flgFindCyoten As Boolean = False
                    ' The code looks backward from just before the partner for any flagged row. If
                    ' there is none, the count query is skipped and the status stays 1.
                    For i = index2 - 1 To 0 Step -1
                        row = rs.Rows(i)
                        If row("bytFlgcyoten") > 0 Then
                            index2 = i
                            flgFindCyoten = True
                            Exit For
                        End If
                    Next i
                    If flgFindCyoten = True Then
                        strSQL = "SELECT Min(dat_JyudanRyuyo.sngRuikaDoryo) AS sngRuikaDoryoMin, Max(dat_JyudanRyuyo.sngRuikaDoryo) AS sngRuikaDoryoMax, Count(dat_JyudanRyuyo.bytSekkeijyotai) AS lngCount"
                        strSQL = strSQL & " From dat_JyudanRyuyo"
                        strSQL = strSQL & " WHERE (((dat_JyudanRyuyo.bytFlgCyoten)>0) AND ((dat_JyudanRyuyo.bytSekkeijyotai)=" & planMode & ") AND ((dat_JyudanRyuyo.lngJyunban) Between " & nextPushStart & " And " & nextPushEnd & "));"
                        rsD = OpenRecordset(strSQL, MyDB)
                        If rsD.Rows.Count > 0 Then
                            ' rowCount is typed Object here, so column access is late-bound.
                            ' DataRow lookup by name ignores letter case, which lets the reads of
                            ' 'sngRuikadoryoMIN' and 'sngRuikadoryoMAX' find the
                            ' 'sngRuikaDoryoMin' and 'sngRuikaDoryoMax' aliases.
                            Dim rowCount As Object = rsD.Rows(0)
                            If rowCount("lngCount") >= 3 Then
                                ' With three or more flagged points between start and partner, the
                                ' geometry is the same as in pass one. SpanNext is the
                                ' partner-segment distance at the start's amount, and span is the
                                ' gap from the start.
                                index2 = indexPair
                                index2 = index2 - 1
                                row = rs.Rows(index2)
                                Adval0 = row("sngRuikadoryo") * 100
                                span0 = row("sngruikakyori") * 100
                                '傾き
                                If Adval0 = Adval3 Then
                                    a3 = 0
                                Else
                                    a3 = (span3 - span0) / (Adval0 - Adval3)
                                End If

                                If span3 = span0 Then
                                    a4 = 0
                                Else
                                    a4 = (Adval0 - Adval3) / (span3 - span0)
                                End If

                                SpanNext = span3 - a3 * (Adval1 - Adval3)
                                span = SpanNext - span1

                                Dim byteCyoten As Byte = rowCur("bytflgcyoten")

                                ' Select Case True runs the first Case whose expression is True.
                                ' The first Case covers an exact gap, or a short gap from a
                                ' flagged or first start, and pairs the start with one virtual
                                ' point as in pass one, without the bytSokutenKubun marking.
                                Select Case True
                                    Case span = intBDmax * 100, span < intBDmax * 100 And (byteCyoten > 0 Or index1 = 0)
                                        intPush = intPush + 1
                                        With InsCom
                                            .Parameters("@strSokutenmei").Value = "仮想点"
                                            .Parameters("@bytSokutenKubun").Value = 1
                                            .Parameters("@sngRuikadoryo").Value = rowCur("sngRuikadoryo")
                                            .Parameters("@sngruikakyori").Value = Format(SpanNext / 100, "0.00")
                                            .Parameters("@bytPush2").Value = intPush
                                            .Parameters("@bytPush1").Value = 0
                                            .ExecuteNonQuery()
                                        End With
                                        strSQL = "update dat_JyudanRyuyo set bytPush1 = " & intPush & " where (bytSekkeijyotai = " & planMode & ") and (lngJyunban=" & rowCur("lngJyunban") & ")"
                                        Using cmd As New OleDb.OleDbCommand(strSQL, MyDB)
                                            cmd.ExecuteNonQuery()
                                        End Using
                                        enmMassStatus = 2
                                    ' A short gap from an ordinary start is only handled when a
                                    ' previous start met a long gap (flgFind1); otherwise the
                                    ' status stays 1 and the next row is tried. The start side is
                                    ' then re-based on the segment ending at index0, and index1
                                    ' moves back to index0 − 1 with it.
                                    Case span < intBDmax * 100
                                        If flgFind1 = True Then
                                            index1 = index0
                                            rowCur = rs.Rows(index1)
                                            Adval2 = rowCur("sngRuikadoryo") * 100
                                            span2 = rowCur("sngruikakyori") * 100
                                            index1 = index1 - 1
                                            rowCur = rs.Rows(index1)
                                            Adval1 = rowCur("sngRuikadoryo") * 100
                                            span1 = rowCur("sngruikakyori") * 100
                                            If Adval2 = Adval1 Then
                                                a1 = 0
                                            Else
                                                a1 = (span2 - span1) / (Adval2 - Adval1)
                                            End If
                                            If span2 = span1 Then
                                                a2 = 0
                                            Else
                                                a2 = (Adval2 - Adval1) / (span2 - span1)
                                            End If

                                            ' The shortfall is split as in pass one but measured
                                            ' along the start segment with a1. SpanNext2 = span2 −
                                            ' span and Adval = Adval2 − span × a2 place the
                                            ' crossing before the start row.
                                            span = intBDmax * 100 - span
                                            span = a1 * (span / (a1 + a3))
                                            SpanNext2 = span2 - span
                                            Select Case intPushStatus
                                                Case 1 '流用土求めて
                                                    Adval = Adval2 - span * a2
                                                Case 2
                                                    Adval = Adval2 - span * a2
                                            End Select
                                            ' The pair is only written if Adval lies outside the
                                            ' amounts of the flagged points in the window: below
                                            ' the smallest when rising, above the largest when
                                            ' falling. The aggregates are multiplied by 100 to
                                            ' match. Either way, the start is finished.
                                            If (intPushStatus = 1 And rowCount("sngRuikadoryoMIN") * 100 > Adval) Or (intPushStatus = 2 And rowCount("sngRuikadoryoMAX") * 100 < Adval) Then
                                                intPush = intPush + 1
                                                With InsCom
                                                    '必要なら仮想点を分決する
                                                    .Parameters("@strSokutenmei").Value = "仮想点"
                                                    .Parameters("@bytSokutenKubun").Value = 1
                                                    .Parameters("@sngRuikadoryo").Value = Format(Adval / 100, "0.00")
                                                    .Parameters("@sngruikakyori").Value = Format(SpanNext2 / 100, "0.00")
                                                    .Parameters("@bytPush1").Value = intPush
                                                    .Parameters("@bytPush2").Value = 0
                                                    .ExecuteNonQuery()
                                                End With
                                                With InsCom
                                                    .Parameters("@strSokutenmei").Value = "仮想点"
                                                    .Parameters("@bytSokutenKubun").Value = 1
                                                    .Parameters("@sngRuikadoryo").Value = Format(Adval / 100, "0.00")
                                                    ' With Option Strict Off, + between the formatted
                                                    ' string and intBDmax converts the string to a
                                                    ' number, so this adds intBDmax to the distance.
                                                    ' This point lies intBDmax after the first at the
                                                    ' same amount and carries bytPush2.
                                                    .Parameters("@sngruikakyori").Value = Format(SpanNext2 / 100, "0.00") + intBDmax
                                                    .Parameters("@bytPush1").Value = 0
                                                    .Parameters("@bytPush2").Value = intPush
                                                    .ExecuteNonQuery()
                                                End With
                                            End If
                                            enmMassStatus = 2
                                        End If
                                    Case span > intBDmax * 100
                                        ' A long gap sets flgFind1, so a short gap at the
                                        ' following start is resolved by sliding back. The test
                                        ' groups as (rising And next below row0) Or (falling And
                                        ' next above row0), because And binds tighter than Or.
                                        flgFind1 = True
                                        If intPushStatus = 1 And Adval2 < Adval0 Or intPushStatus = 2 And Adval2 > Adval0 Then
                                            ' Here the gap is measured from the next row. SpanNext
                                            ' is the partner-segment distance at Adval2, and span
                                            ' is its gap to the next row.
                                            SpanNext = span3 - a3 * (Adval2 - Adval3)
                                            span = SpanNext - span2
                                            Select Case span
                                                Case intBDmax * 100
                                                    ' On an exact gap, if the next row's amount passes
                                                    ' the flagged-range test, index1 moves on by one.
                                                    ' That next row becomes rowCur and is paired
                                                    ' (bytPush1) with a virtual point at SpanNext
                                                    ' (bytPush2). The status becomes 2 whether or not
                                                    ' the test passed.
                                                    If (intPushStatus = 1 And rowCount("sngRuikadoryoMIN") * 100 > Adval2) Or (intPushStatus = 2 And rowCount("sngRuikadoryoMAX") * 100 < Adval2) Then
                                                        intPush = intPush + 1
                                                        index1 = index1 + 1
                                                        rowCur = rs.Rows(index1)
                                                        With InsCom
                                                            .Parameters("@strSokutenmei").Value = "仮想点"
                                                            .Parameters("@bytSokutenKubun").Value = 1
                                                            .Parameters("@sngRuikadoryo").Value = rowCur("sngRuikadoryo")
                                                            .Parameters("@sngruikakyori").Value = Format(SpanNext / 100, "0.00")
                                                            .Parameters("@bytPush1").Value = 0
                                                            .Parameters("@bytPush2").Value = intPush
                                                            .ExecuteNonQuery()
                                                        End With
                                                        strSQL = "update dat_JyudanRyuyo set bytPush1 = " & intPush & " where (bytSekkeijyotai = " & planMode & ") and (lngJyunban=" & rowCur("lngJyunban") & ")"
                                                        Using cmd As New OleDb.OleDbCommand(strSQL, MyDB)
                                                            cmd.ExecuteNonQuery()
                                                        End Using
                                                    End If
                                                    enmMassStatus = 2
                                                Case Is < intBDmax * 100
                                                    ' On a short gap from the next row, the shortfall is
                                                    ' split along the start segment. Two virtual points
                                                    ' intBDmax apart are added at amount Adval, subject
                                                    ' to the same flagged-range test.
                                                    If Adval2 = Adval1 Then
                                                        a1 = 0
                                                    Else
                                                        a1 = (span2 - span1) / (Adval2 - Adval1)
                                                    End If
                                                    If span2 = span1 Then
                                                        a2 = 0
                                                    Else
                                                        a2 = (Adval2 - Adval1) / (span2 - span1)
                                                    End If

                                                    span = intBDmax * 100 - span
                                                    span = a1 * (span / (a1 + a3))
                                                    SpanNext2 = span2 - span
                                                    Select Case intPushStatus
                                                        Case 1
                                                            Adval = Adval2 - span * a2
                                                        Case 2
                                                            Adval = Adval2 - span * a2
                                                    End Select
                                                    If (intPushStatus = 1 And rowCount("sngRuikadoryoMIN") * 100 > Adval) Or (intPushStatus = 2 And rowCount("sngRuikadoryoMAX") * 100 < Adval) Then
                                                        intPush = intPush + 1
                                                        With InsCom
                                                            '必要なら仮想点を分決する
                                                            .Parameters("@strSokutenmei").Value = "仮想点"
                                                            .Parameters("@bytSokutenKubun").Value = 1
                                                            .Parameters("@sngRuikadoryo").Value = Format(Adval / 100, "0.00")
                                                            .Parameters("@sngruikakyori").Value = Format(SpanNext2 / 100, "0.00")
                                                            .Parameters("@bytPush1").Value = intPush
                                                            .Parameters("@bytPush2").Value = 0
                                                            .ExecuteNonQuery()
                                                        End With
                                                        With InsCom
                                                            .Parameters("@strSokutenmei").Value = "仮想点"
                                                            .Parameters("@bytSokutenKubun").Value = 1
                                                            .Parameters("@sngRuikadoryo").Value = Format(Adval / 100, "0.00")
                                                            .Parameters("@sngruikakyori").Value = Format(SpanNext2 / 100, "0.00") + intBDmax
                                                            .Parameters("@bytPush1").Value = 0
                                                            .Parameters("@bytPush2").Value = intPush
                                                            .ExecuteNonQuery()
                                                        End With

                                                    End If
                                                    enmMassStatus = 2
                                            End Select
                                        Else
                                            ' The next row has not passed row0's level, so the gap
                                            ' is measured at row0's amount on the start segment
                                            ' instead. A gap above intBDmax matches neither Case
                                            ' and leaves the status at 1.
                                            If Adval2 = Adval1 Then
                                                a1 = 0
                                            Else
                                                a1 = (span2 - span1) / (Adval2 - Adval1)
                                            End If
                                            If span2 = span1 Then
                                                a2 = 0
                                            Else
                                                a2 = (Adval2 - Adval1) / (span2 - span1)
                                            End If
                                            SpanNext2 = span1 + a1 * (Adval0 - Adval1)
                                            span = span0 - SpanNext2
                                            Select Case span
                                                Case intBDmax * 100
                                                    ' On an exact gap, a virtual point on the start
                                                    ' segment at row0's amount gets bytPush2, and the
                                                    ' real row0 (row here) gets bytPush1. index1 also
                                                    ' moves on by one, which changes where the search
                                                    ' for the next flagged row begins.
                                                    If (intPushStatus = 1 And rowCount("sngRuikadoryoMIN") * 100 > Adval0) Or (intPushStatus = 2 And rowCount("sngRuikadoryoMAX") * 100 < Adval0) Then
                                                        intPush = intPush + 1
                                                        index1 = index1 + 1
                                                        rowCur = rs.Rows(index1)
                                                        With InsCom
                                                            .Parameters("@strSokutenmei").Value = "仮想点"
                                                            .Parameters("@bytSokutenKubun").Value = 1
                                                            .Parameters("@sngRuikadoryo").Value = row("sngRuikadoryo")
                                                            .Parameters("@sngruikakyori").Value = Format(SpanNext2 / 100, "0.00")
                                                            .Parameters("@bytPush1").Value = 0
                                                            .Parameters("@bytPush2").Value = intPush
                                                            .ExecuteNonQuery()
                                                        End With
                                                        strSQL = "update dat_JyudanRyuyo set bytPush1 = " & intPush & " where (bytSekkeijyotai = " & planMode & ") and (lngJyunban=" & row("lngJyunban") & ")"
                                                        Using cmd As New OleDb.OleDbCommand(strSQL, MyDB)
                                                            cmd.ExecuteNonQuery()
                                                        End Using
                                                    End If
                                                    enmMassStatus = 2
                                                Case Is < intBDmax * 100
                                                    ' On a short gap at row0, the shortfall is split
                                                    ' along the partner segment with a3, giving
                                                    ' SpanNext2 = span0 + span. The points are written
                                                    ' at SpanNext2 − intBDmax with bytPush1 and at
                                                    ' SpanNext2 with bytPush2.
                                                    span = intBDmax * 100 - span
                                                    span = a3 * (span / (a1 + a3))
                                                    SpanNext2 = span0 + span
                                                    Select Case intPushStatus
                                                        Case 1
                                                            Adval = Adval0 - span * a4
                                                        Case 2
                                                            Adval = Adval0 - span * a4
                                                    End Select
                                                    If (intPushStatus = 1 And rowCount("sngRuikadoryoMIN") * 100 > Adval) Or (intPushStatus = 2 And rowCount("sngRuikadoryoMAX") * 100 < Adval) Then
                                                        intPush = intPush + 1
                                                        With InsCom
                                                            '必要なら仮想点を分決する
                                                            .Parameters("@strSokutenmei").Value = "仮想点"
                                                            .Parameters("@bytSokutenKubun").Value = 1
                                                            .Parameters("@sngRuikadoryo").Value = Format(Adval / 100, "0.00")
                                                            .Parameters("@sngruikakyori").Value = Format(SpanNext2 / 100, "0.00") - intBDmax
                                                            .Parameters("@bytPush1").Value = intPush
                                                            .Parameters("@bytPush2").Value = 0
                                                            .ExecuteNonQuery()
                                                        End With
                                                        With InsCom
                                                            .Parameters("@strSokutenmei").Value = "仮想点"
                                                            .Parameters("@bytSokutenKubun").Value = 1
                                                            .Parameters("@sngRuikadoryo").Value = Format(Adval / 100, "0.00")
                                                            .Parameters("@sngruikakyori").Value = Format(SpanNext2 / 100, "0.00")
                                                            .Parameters("@bytPush2").Value = intPush
                                                            .Parameters("@bytPush1").Value = 0
                                                            .ExecuteNonQuery()
                                                        End With

                                                    End If
                                                    enmMassStatus = 2
                                            End Select
                                        End If
                                End Select
                            Else
                                ' Windows with fewer than three flagged points belong to pass one,
                                ' so this start is finished here.
                                enmMassStatus = 2
                            End If
                        End If
                    End If
                End If
            End If

            ' The advance rule is the same as in pass one. Status 2 clears flgFind1, so it only
            ' carries over status-1 steps.
            Select Case enmMassStatus
                Case 1
                    index1 = index1 + 1
                    rowCur = rs.Rows(index1)
                Case 2
                    flgFind1 = False
                    Dim blnFindCyoten As Boolean = False
                    For i = index1 + 1 To rs.Rows.Count - 1
                        rowCur = rs.Rows(i)
                        If rowCur("bytFlgcyoten") > 0 Then
                            index1 = i
                            blnFindCyoten = True
                            Exit For
                        End If
                    Next i
                    If blnFindCyoten = False Then
                        index1 = rs.Rows.Count
                    End If
            End Select
        End While

        '逆戻し対応
        strSQL = "SELECT dat_JyudanRyuyo.*"
        strSQL = strSQL & " From dat_JyudanRyuyo"
        strSQL = strSQL & " WHERE (((dat_JyudanRyuyo.bytSekkeijyotai)=" & planMode & ") and ((dat_JyudanRyuyo.strSokutenmei)<>'仮想点'))"
        strSQL = strSQL & " ORDER BY dat_JyudanRyuyo.sngRuikakyori, dat_JyudanRyuyo.lngJyunban"
        ' The reverse pass reloads the real points, so the bytPush1 and bytPush2 values written by
        ' the forward passes are visible in rs. Virtual points stay excluded.
        rs = OpenRecordset(strSQL, MyDB)

        ' The reverse pass starts at the last point. Through label 20 and nextfind6 it visits that
        ' point and then each flagged row going backwards, pairing each with an earlier point at
        ' the same amount.
        index1 = rs.Rows.Count - 1
        rowCur = rs.Rows(index1)
20:
        enmMassStatus = 1
        index0 = index1
        index2 = index0 - 1
        row = rs.Rows(index2)
        ' The search needs a sloped segment, so a flat run ending at the start is skipped
        ' backwards until the two rows differ. Reaching the first row ends the pass.
        Do While row("sngRuikadoryo") = rowCur("sngRuikadoryo")
            index1 = index1 - 1
            index2 = index2 - 1
            If index1 = 0 Then
                GoTo nextfind6
            End If
            rowCur = rs.Rows(index1)
            row = rs.Rows(index2)
        Loop
        If index1 <= 0 Then
            GoTo nextfind6
        End If

        Adval1 = rowCur("sngRuikadoryo") * 100
        span1 = rowCur("sngruikakyori") * 100
        Adval2 = row("sngRuikadoryo") * 100
        span2 = row("sngruikakyori") * 100

        ' Jyudan_FindPrev looks for an earlier row at the start's amount, and the partner is then
        ' read from rs.Rows(index2). Equal amounts do not reach this point after the flat skip
        ' above.
        Select Case rowCur("sngRuikadoryo")
            Case Is < row("sngRuikadoryo")
                intPushStatus = 1
                flgFind2 = Jyudan_FindPrev(rs, index2, rowCur("sngRuikadoryo"), intPushStatus)
            Case Is > row("sngRuikadoryo")
                intPushStatus = 2
                flgFind2 = Jyudan_FindPrev(rs, index2, rowCur("sngRuikadoryo"), intPushStatus)
        End Select
        If flgFind2 = True Then
            row = rs.Rows(index2)
            Adval0 = row("sngRuikadoryo") * 100
            span0 = row("sngruikakyori") * 100
            indexPair = index2
            ' The window runs from the partner to the start, again dropping flagged ends. Here the
            ' partner's Jyunban is the lower bound of the Between.
            nextPushStart = IIf(row("bytflgcyoten") > 0, row("lngJyunban") + 1, row("lngJyunban"))
            nextPushEnd = IIf(rowCur("bytflgcyoten") > 0, rowCur("lngJyunban") - 1, rowCur("lngJyunban"))
            strSQL = "SELECT Min(dat_JyudanRyuyo.sngRuikaDoryo) AS sngRuikaDoryoMin, Max(dat_JyudanRyuyo.sngRuikaDoryo) AS sngRuikaDoryoMax, Count(dat_JyudanRyuyo.bytSekkeijyotai) AS lngCount"
            strSQL = strSQL & " From dat_JyudanRyuyo"
            strSQL = strSQL & " WHERE (((dat_JyudanRyuyo.bytFlgCyoten)>0) AND ((dat_JyudanRyuyo.bytSekkeijyotai)=" & planMode & ") AND ((dat_JyudanRyuyo.lngJyunban) Between " & nextPushStart & " And " & nextPushEnd & "));"
            rsD = OpenRecordset(strSQL, MyDB)
            ' Any flagged point in the window is enough for the reverse pass. The partner segment
            ' runs from the partner (row0 role) to the row after it (Adval3/span3).
            If rsD.Rows.Count > 0 AndAlso rsD.Rows(0)("lngCount") >= 1 Then
                index2 = indexPair + 1
                row = rs.Rows(index2)
                Adval3 = row("sngRuikadoryo") * 100
                span3 = row("sngruikakyori") * 100

                If Adval0 = Adval3 Then
                    a3 = 0
                Else
                    a3 = (span3 - span0) / (Adval0 - Adval3)
                End If

                If span3 = span0 Then
                    a4 = 0
                Else
                    a4 = (Adval0 - Adval3) / (span3 - span0)
                End If

                ' SpanNext is the distance on the partner segment at the start's amount. Example:
                ' partner (1000, 300), next row (1100, 200) and start amount 250 give a3 = 100/100
                ' = 1 and SpanNext = 1000 − 1×(250 − 300) = 1050. If the crossing lands exactly on
                ' the next row of a sloped segment, it is moved back one hundredth so it does not
                ' share that row's distance.
                SpanNext = span0 - a3 * (Adval1 - Adval0)
                If SpanNext = span3 And span3 <> span0 Then
                    SpanNext = SpanNext - 1
                End If
                ' The partner lies earlier, so span is negative, and its absolute value is
                ' compared with intBDmax below. With a start at 1500 in the example above, span is
                ' −450.
                span = SpanNext - span1

                Dim byteCyoten As Byte = rowCur("bytflgcyoten")
                ' A virtual point is added only when the gap is at most intBDmax, the start is not
                ' already a pair end (bytPush2 > 0 in the reloaded row), and foundOsusume returns
                ' False for this amount and distance. The virtual point takes bytPush1 and the
                ' start takes bytPush2.
                If intBDmax * 100 >= Math.Abs(span) And Not rowCur("bytPush2") > 0 And Not foundOsusume(planMode, rowCur("sngRuikadoryo"), Format(SpanNext / 100, "0.00")) Then
                    intPush = intPush + 1
                    With InsCom
                        .Parameters("@strSokutenmei").Value = "仮想点"
                        .Parameters("@bytSokutenKubun").Value = 1
                        .Parameters("@sngRuikadoryo").Value = rowCur("sngRuikadoryo")
                        .Parameters("@sngruikakyori").Value = Format(SpanNext / 100, "0.00")
                        .Parameters("@bytPush1").Value = intPush
                        .Parameters("@bytPush2").Value = 0
                        .ExecuteNonQuery()
                    End With
                    strSQL = "update dat_JyudanRyuyo set bytPush2 = " & intPush & " where (bytSekkeijyotai = " & planMode & ") and (lngJyunban=" & rowCur("lngJyunban") & ")"
                    Using cmd As New OleDb.OleDbCommand(strSQL, MyDB)
                        cmd.ExecuteNonQuery()
                    End Using
                End If
            End If
        End If
nextfind6:
        ' From nextfind6, the next start is the nearest flagged row before index1. If there is
        ' none, or if the current start is the first row, the pass ends at nextFind8.
        If index1 = 0 Then
            GoTo nextFind8
        End If
        Dim complete2 As Boolean = False
        For i = index1 - 1 To 0 Step -1
            rowCur = rs.Rows(i)
            If rowCur("bytFLGcyoten") > 0 Then
                complete2 = True
                index1 = i
                Exit For
            End If
        Next i
        If complete2 = True Then
            GoTo 20
        End If
nextFind8:

        '流用上限量をマスカーブデータに設定 20000/(最大量の高さ-最小量の高さ)
        strSQL = "SELECT Max(dat_JyudanRyuyo.sngRuikakyori) AS maxkyo, Min(dat_JyudanRyuyo.sngRuikakyori) AS minkyo, Max(dat_JyudanRyuyo.sngRuikaDoryo) AS maxdo, Min(dat_JyudanRyuyo.sngRuikaDoryo) AS mindo"
        strSQL = strSQL & " From dat_JyudanRyuyo"
        strSQL = strSQL & " WHERE (((dat_JyudanRyuyo.bytSekkeijyotai)=" & planMode & "))"
        rs = OpenRecordset(strSQL, MyDB)
        rowCur = rs.Rows(0)

        ' If both distance extremes are zero, or both amount extremes are zero, the data is
        ' treated as unusable. The user is warned and the function still returns True without
        ' writing coordinates.
        If (rowCur("MaxKyo") = 0 And rowCur("minKyo") = 0) Or (rowCur("MaxDo") = 0 And rowCur("minDo") = 0) Then
            rs.Dispose()
            rs = Nothing
            rsD = Nothing
            MsgBox("調書に適用される工種もしくは土質が選択されていないか、流用可能な土量がありません。" & vbCrLf & _
                    "土積調書計算（マスカーブ）は続行できません。", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            JyudanPushKeisan1 = True
            Exit Function
        End If

        ' The ranges are computed in VB before concatenation, since arithmetic binds tighter than
        ' &, so the SQL receives constants. X = sngRuikaKyori × 20000 / (MaxKyo − MinKyo);
        ' example: MaxKyo 500 and MinKyo 0 give a factor of 4, and distance 250 maps to 2500 × 4 =
        ' 10000. Y = (MaxDo − amount) × 20526 / (MaxDo − MinDo), so the largest amount maps to 0
        ' and the smallest to 20526; example: MaxDo 300 and MinDo −100 map amount −100 to 4000 ×
        ' 5.1315 = 20526.
        strSQL = "UPDATE dat_JyudanRyuyo SET dat_JyudanRyuyo.lngZhyouX = 20000 / " & rowCur("MaxKyo") * 10 - rowCur("Minkyo") * 10 & " *(sngRuikaKyori*10), dat_JyudanRyuyo.lngZhyouY = 20526/" & rowCur("MaxDo") * 10 - rowCur("minDo") * 10 & "*((" & rowCur("MaxDo") & "- sngruikadoryo) * 10)"
        strSQL = strSQL & " WHERE (((dat_JyudanRyuyo.bytSekkeijyotai)=" & planMode & "));"
        Using cmd As New OleDb.OleDbCommand(strSQL, MyDB)
            cmd.ExecuteNonQuery()
        End Using

        rs.Dispose()
        rs = Nothing
        rsD = Nothing

        ' True is returned on the normal path as well as on the no-data path above.
        JyudanPushKeisan1 = True

    End Function

End Class
