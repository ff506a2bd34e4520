' Rebuilds the earth-volume statement data for the current design state (planMode). It clears that
' state's rows in dat_DosekiCyosyo and dat_JyudanRyuyo, then seeds dat_DosekiCyosyo with
' per-station, per-soil sums from dat_Risseki. It then walks the stations of dat_Sokuten in order,
' deriving further numbered categories from rows already written; each later query reads back rows
' inserted earlier in the same pass, so the order of steps inside the loop decides the figures. A
' station's target volume is allocated across soil rows in a priority order chosen by bytYusen,
' and the leftover is added to a running total carried from station to station. That total and the
' cumulative distance go to dat_JyudanRyuyo, where stations at which the total changes direction
' are flagged. Option Strict Off lets the string results of Format be assigned straight to Double
' variables and parameter values throughout.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Partial Public Class ClsKeisan

    ''' <summary>
    ''' Returns True once every station has been processed, and False when the design state has no
    ''' soils. No return type is declared, so the result comes back as Object. bytYusen picks the
    ''' column used to order soils during allocation: 0 sorts by bytRyuyoJyun2, and any other value
    ''' sorts by bytRyuyoJyun1.
    ''' </summary>
    Public Function CyosyoKeisan(ByVal bytYusen As Byte)
        '土積調書
        Dim SQL As String
        ' Holds the design state's soil list. It stays open after the check because the station
        ' loop iterates it again to produce the per-soil categories 6, 12, 13, 14, 16 and 17.
        Dim r As DataTable
        '指定した設計状態の調書に適用される土質が存在するか？
        SQL = "SELECT dat_Doshitu.bytDoshituID, dat_Doshitu.strHenkaC"
        SQL = SQL + " From dat_Doshitu"
        SQL = SQL + " WHERE (((dat_Doshitu.bytSekkeijyotai)=" & CStr(planMode) & "));"

        r = sdmCommon.OpenRecordset(SQL, MyDB)
        ' With no soil rows there is nothing to apportion. The method stops here, before anything
        ' is deleted, so earlier results for this design state are left untouched.
        If r.Rows.Count <= 0 Then
            r.Dispose()
            MsgBox("調書に適用される土質が存在しません。" & vbCrLf & "「３．計算及び積算条件の設定」を確認して下さい。", MsgBoxStyle.Information)
            CyosyoKeisan = False
            Exit Function
        End If

        '当データを削除する
        SQL = "Delete dat_DosekiCyosyo.*"
        SQL = SQL + " From dat_DosekiCyosyo"
        SQL = SQL + " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & "));"
        ' Earlier statement rows for this design state are removed first, so the INSERT ... SELECT
        ' steps and the per-station inserts below do not add to stale figures. Rows of other
        ' design states are kept.
        Using cm1 As OleDbCommand = New OleDbCommand(SQL, MyDB)
            cm1.ExecuteNonQuery()
        End Using

        ' The longitudinal table is cleared for the same reason, since each run rewrites one row
        ' per station into it.
        SQL = "Delete dat_JyudanRyuyo.*"
        SQL = SQL + " From dat_JyudanRyuyo"
        SQL = SQL + " WHERE (((dat_JyudanRyuyo.bytSekkeijyotai)=" & CStr(planMode) & "));"
        Using cm99 As OleDbCommand = New OleDbCommand(SQL, MyDB)
            cm99.ExecuteNonQuery()
        End Using


        '数量(掘削)の作成
        SQL = "INSERT INTO dat_DosekiCyosyo ( bytSekkeijyotai, strCyoshoBunrui, lngJyunban, bytDoshituID, sglDoryo )"
        ' Sums volumes per station, category and soil for soils flagged blnMoridoJyoken1. Rows
        ' with intKosyuID 18 are first multiplied by the soil's strHenkaC read as a number through
        ' Val; other rows are taken as they are. Null, blank and '5' categories are excluded here.
        SQL = SQL + " SELECT dat_Risseki.bytSekkeijyotai, dat_Risseki.strCyoshoBunrui, dat_Risseki.lngJyunban, dat_Risseki.bytDoshituID, Sum(IIf([intKosyuID]=18,[sngRisseki]*Val([strHenkaC]),[sngRisseki])) AS sum_doryo"
        SQL = SQL + " FROM dat_Risseki INNER JOIN dat_Doshitu ON (dat_Risseki.bytSekkeijyotai = dat_Doshitu.bytSekkeijyotai) AND (dat_Risseki.bytDoshituID = dat_Doshitu.bytDoshituID)"
        SQL = SQL + " Where ((dat_Doshitu.blnMoridoJyoken1 = True)"

        SQL = SQL + " and (dat_Risseki.bytSekkeijyotai=" & CStr(planMode) & ") AND (Not (dat_Risseki.strCyoshoBunrui) Is Null And (dat_Risseki.strCyoshoBunrui)<>'' And (dat_Risseki.strCyoshoBunrui)<>'5'))"
        SQL = SQL + " GROUP BY dat_Risseki.bytSekkeijyotai, dat_Risseki.strCyoshoBunrui, dat_Risseki.lngJyunban, dat_Risseki.bytDoshituID"


        Using cm1 As OleDbCommand = New OleDbCommand(SQL, MyDB)
            cm1.ExecuteNonQuery()
        End Using


        ' Category '5' rows get the same summation but without the blnMoridoJyoken1 condition, so
        ' every soil of the design state contributes to them.
        SQL = "INSERT INTO dat_DosekiCyosyo ( bytSekkeijyotai, strCyoshoBunrui, lngJyunban, bytDoshituID, sglDoryo )"
        SQL = SQL + " SELECT dat_Risseki.bytSekkeijyotai, dat_Risseki.strCyoshoBunrui, dat_Risseki.lngJyunban, dat_Risseki.bytDoshituID, Sum(IIf([intKosyuID]=18,[sngRisseki]*Val([strHenkaC]),[sngRisseki])) AS sum_doryo"
        SQL = SQL + " FROM dat_Risseki INNER JOIN dat_Doshitu ON (dat_Risseki.bytSekkeijyotai = dat_Doshitu.bytSekkeijyotai) AND (dat_Risseki.bytDoshituID = dat_Doshitu.bytDoshituID)"
        SQL = SQL + " where (((dat_Risseki.bytSekkeijyotai)=" & CStr(planMode) & ") AND (Not (dat_Risseki.strCyoshoBunrui) Is Null And (dat_Risseki.strCyoshoBunrui)<>'' And (dat_Risseki.strCyoshoBunrui)='5'))"
        SQL = SQL + " GROUP BY dat_Risseki.bytSekkeijyotai, dat_Risseki.strCyoshoBunrui, dat_Risseki.lngJyunban, dat_Risseki.bytDoshituID"

        Using cm2 As OleDbCommand = New OleDbCommand(SQL, MyDB)
            cm2.ExecuteNonQuery()
        End Using

        '土質未指定の土量を積算数量へ
        SQL = "INSERT INTO dat_DosekiCyosyo ( bytSekkeijyotai, strCyoshoBunrui, lngJyunban, bytDoshituID, sglDoryo )"
        ' Rows whose bytDoshituID is 0 have no matching dat_Doshitu row and would be dropped by
        ' the joins above. They are summed here without any conversion factor, and this query
        ' includes category '5'.
        SQL = SQL + " SELECT dat_Risseki.bytSekkeijyotai, dat_Risseki.strCyoshoBunrui, dat_Risseki.lngJyunban, dat_Risseki.bytDoshituID, Sum(dat_Risseki.sngRisseki) AS sngRissekiの合計"
        SQL = SQL + " FROM dat_Risseki"
        SQL = SQL + " where (((dat_Risseki.bytSekkeijyotai)=" & CStr(planMode) & ") AND (Not (dat_Risseki.strCyoshoBunrui) Is Null And (dat_Risseki.strCyoshoBunrui)<>'') AND ((dat_Risseki.bytDoshituID)=0))"
        SQL = SQL + " GROUP BY dat_Risseki.bytSekkeijyotai, dat_Risseki.strCyoshoBunrui, dat_Risseki.lngJyunban, dat_Risseki.bytDoshituID"
        Using cm3 As OleDbCommand = New OleDbCommand(SQL, MyDB)
            cm3.ExecuteNonQuery()
        End Using


        '小数点エラー対応
        SQL = "UPDATE dat_DosekiCyosyo SET dat_DosekiCyosyo.sglDoryo = Format([sglDoryo],'0.0')"
        SQL = SQL + " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & "));"
        ' Rounds every stored volume of this design state to one decimal through the SQL Format
        ' function, before the station loop reads them back.
        Using cm4 As OleDbCommand = New OleDbCommand(SQL, MyDB)
            cm4.ExecuteNonQuery()
        End Using

        '土積調書データの作成（前半）
        SQL = "SELECT dat_Sokuten.*"
        SQL = SQL + " From dat_Sokuten"
        SQL = SQL + " WHERE (((dat_Sokuten.bytSekkeijyotai)=" & CStr(planMode) & ")"
        ' When the start and end sequence numbers are equal, the range filter is skipped and every
        ' station of the design state is processed.
        If lngStartJyunban <> lngEndJyunban Then
            SQL = SQL + " and (dat_Sokuten.lngJyunban between " & CStr(lngStartJyunban) & " and " & CStr(lngEndJyunban) & " )"
        End If
        ' Stations must come in lngJyunban order, because the cumulative distance, the running
        ' volume and the turning-point check all depend on the previous station.
        SQL = SQL + " ) ORDER BY dat_Sokuten.lngJyunban, dat_Sokuten.bytSekkeijyotai;"

        Dim r0 As DataTable
        r0 = sdmCommon.OpenRecordset(SQL, MyDB)

        ' This shared insert serves every derived category. The design state is concatenated into
        ' the text, while the other four values are set per row through the parameters.
        SQL = "insert into dat_DosekiCyosyo (bytSekkeijyotai,strCyoshoBunrui,bytDoshituID,lngJyunban,sglDoryo)"
        SQL = SQL + "values (" & CStr(planMode) & ",@strCyoshoBunrui,@bytDoshituID,@lngJyunban,@sglDoryo)"
        Dim ocmd1 As OleDbCommand = New OleDbCommand(SQL, MyDB)
        ' OleDb binds these parameters by position, not by name. They are added in the same order
        ' as the placeholders in the VALUES list, and reordering either one misplaces the values.
        ocmd1.Parameters.Add("@strCyoshoBunrui", OleDbType.Char)
        ocmd1.Parameters.Add("@bytDoshituID", OleDbType.Integer)
        ocmd1.Parameters.Add("@lngJyunban", OleDbType.Integer)
        ocmd1.Parameters.Add("@sglDoryo", OleDbType.[Single])

        ' This second shared insert writes one row per station to dat_JyudanRyuyo with an empty
        ' strBDZ. Its parameters likewise follow the placeholder order.
        SQL = "insert into dat_JyudanRyuyo(bytSekkeijyotai,lngJyunban,strSokutenmei,sngruikakyori,sngRuikadoryo,strBDZ)"
        SQL = SQL + "values (" & CStr(planMode) & ",@lngJyunban,@strSokutenmei,@sngruikakyori,@sngRuikadoryo,'')"
        Dim ocmd2 As OleDbCommand = New OleDbCommand(SQL, MyDB)
        ocmd2.Parameters.Add("@lngJyunban", OleDbType.Integer)
        ocmd2.Parameters.Add("@strSokutenmei", OleDbType.Char)
        ocmd2.Parameters.Add("@sngruikakyori", OleDbType.[Single])
        ocmd2.Parameters.Add("@sngRuikadoryo", OleDbType.[Single])

        ' The progress label and meter on objFrmKeisan stay visible for the whole station loop.
        objFrmKeisan.Label1.Visible = True
        objFrmKeisan.Label1.Text = "土積調書データ（前半）作成中・・・"
        objFrmKeisan.csmeter1.Visible = True
        objFrmKeisan.csmeter1.Minimum = 0    'スケール最小目盛り値を設定
        ' The meter's maximum is the station count. The loop sets it to i + 1, so it reaches the
        ' maximum on the last station.
        objFrmKeisan.csmeter1.Maximum = r0.Rows.Count    'スケール最大目盛り値を設定
        objFrmKeisan.csmeter1.Value = 0    'メーター現在表示目盛りの設定

        ' The first station is the origin, so at least one station row is required. It gets a
        ' cumulative distance and volume of 0 and no derived categories, because the loop below
        ' starts at index 1.
        Dim dbw0 As DataRow = r0.Rows(0)

        'dat_JyudanRyuyoへ累加距離の書込み
        '距離標"No.0"の書込み
        ocmd2.Parameters.Item("@lngJyunban").Value = dbw0("lngJyunban")
        ocmd2.Parameters.Item("@strSokutenmei").Value = dbw0("strSokutenmei")
        ocmd2.Parameters.Item("@sngruikakyori").Value = 0
        ocmd2.Parameters.Item("@sngRuikadoryo").Value = 0
        ocmd2.ExecuteNonQuery()

        Dim sngKakyori0 As Double
        Dim KakyoriFlg As Byte
        Dim sngCyotankyori As Double
        Dim CyouCyo As Long
        ' CyouCyo is the sequence number of the previous station and sngCyotankyori its running
        ' volume. KakyoriFlg records whether that volume was last rising (1), falling (2) or not
        ' yet moving (0). All three start from the origin, whose running volume is 0.
        CyouCyo = dbw0("lngJyunban")
        sngKakyori0 = 0
        KakyoriFlg = 0
        sngCyotankyori = 0

        Dim r2 As DataTable
        Dim i As Integer

        ' The origin counts as the first processed station on the meter.
        objFrmKeisan.csmeter1.Value = 1
        objFrmKeisan.Refresh()

        ' Each pass handles one station. Within a pass the derived categories are written in
        ' dependency order, since later queries read back rows inserted earlier in the same pass.
        For i = 1 To r0.Rows.Count - 1
            Dim dbw1 As DataRow = r0.Rows(i)
            objFrmKeisan.csmeter1.Value = i + 1
            objFrmKeisan.Picture1.Refresh()

            ' DoEvents lets the form repaint and handle input during a long run.
            Application.DoEvents()

            ' In VB.NET a local declared with Dim and no initializer inside a loop body keeps its
            ' value from the previous pass. sngCyo9 relies on this to accumulate the running
            ' volume across stations, starting from 0.
            Dim sngCyo9 As Double
            Dim sngCyo10 As Double
            Dim sngCyo11 As Double
            Dim sngDoryo As Double
            Dim sngDoryoBt As Double
            Dim sngDosekiDX As Double

            ' Sums categories '1' to '3' per soil for this station, together with that soil's
            ' strHenkaC.
            SQL = "SELECT dat_DosekiCyosyo.bytDoshituID, dat_Doshitu.strHenkaC, Sum(dat_DosekiCyosyo.sglDoryo) AS sum_sglDoryo"
            SQL = SQL + " FROM dat_DosekiCyosyo INNER JOIN dat_Doshitu ON (dat_DosekiCyosyo.bytSekkeijyotai = dat_Doshitu.bytSekkeijyotai) AND (dat_DosekiCyosyo.bytDoshituID = dat_Doshitu.bytDoshituID)"
            SQL = SQL + " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND ((dat_DosekiCyosyo.lngJyunban)=" & dbw1("lngJyunban") & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui)='1' Or (dat_DosekiCyosyo.strCyoshoBunrui)='2' Or (dat_DosekiCyosyo.strCyoshoBunrui)='3'))"
            SQL = SQL + " GROUP BY dat_DosekiCyosyo.bytDoshituID, dat_Doshitu.strHenkaC;"
            r2 = sdmCommon.OpenRecordset(SQL, MyDB)

            '表７  調書摘要データの作成
            '調書摘要データの作成１（土量計上）

            For Each dbw2 As DataRow In r2.Rows
                ocmd1.Parameters.Item("@strCyoshoBunrui").Value = "4"
                ocmd1.Parameters.Item("@bytDoshituID").Value = dbw2("bytDoshituID")
                ocmd1.Parameters.Item("@lngJyunban").Value = dbw1("lngJyunban")
                ' Category '4' is the sum rounded to two decimals times the factor rounded to two
                ' decimals. For example, a sum of 10.5 with strHenkaC '0.9' gives 10.50 × 0.90 =
                ' 9.45.
                ocmd1.Parameters.Item("@sglDoryo").Value = Format(CDbl(Format(dbw2("sum_sglDoryo"), "0.00")) * CDbl(Format(Val(dbw2("strHenkaC")), "0.00")), "0.00")
                ocmd1.ExecuteNonQuery()

            Next

            '調書摘要データの作成２（搬出土量計上）
            SQL = "SELECT dat_DosekiCyosyo.strCyoshoBunrui,dat_DosekiCyosyo.bytDoshituID, dat_DosekiCyosyo.sglDoryo"
            ' This is the base query for the station. Each lookup below appends a category and
            ' soil condition, and only the first matching row is read.
            SQL = SQL + " From dat_DosekiCyosyo"
            SQL = SQL + " WHERE (dat_DosekiCyosyo.bytSekkeijyotai=" & CStr(planMode) & ") AND (dat_DosekiCyosyo.lngJyunban=" & dbw1("lngJyunban") & ")"

            ' Iterates every soil of the design state from the opening query, not only soils that
            ' received a category '4' row. A soil without one still gets a category '6' row.
            For Each dbw2 As DataRow In r.Rows
                Using cm2 As OleDbCommand = New OleDbCommand(SQL + " And (strCyoshoBunrui='4') AND (bytDoshituID=" & dbw2("bytDoshituID") & ")", MyDB)
                    Using myReader As OleDbDataReader = cm2.ExecuteReader()
                        If myReader.HasRows Then
                            myReader.Read()
                            sngDoryo = myReader("sglDoryo")
                            '発生土量へ代入
                        Else
                            sngDoryo = 0
                        End If
                    End Using
                End Using

                Using cm9 As OleDbCommand = New OleDbCommand(SQL + " And (strCyoshoBunrui='5') AND (bytDoshituID=" & dbw2("bytDoshituID") & ")", MyDB)
                    Using myReader As OleDbDataReader = cm9.ExecuteReader()
                        If myReader.HasRows Then
                            myReader.Read()
                            sngDosekiDX = myReader("sglDoryo")
                        Else
                            sngDosekiDX = 0
                        End If
                    End Using
                End Using
                ocmd1.Parameters.Item("@strCyoshoBunrui").Value = "6"
                ocmd1.Parameters.Item("@bytDoshituID").Value = dbw2("bytDoshituID")
                ocmd1.Parameters.Item("@lngJyunban").Value = dbw1("lngJyunban")
                ' Category '6' is category '4' minus category '5' for the soil, with 0 used for
                ' whichever is missing. For example, 9.45 − 12.00 = −2.55. Negative results feed
                ' category '20' below.
                ocmd1.Parameters.Item("@sglDoryo").Value = Format(sngDoryo - sngDosekiDX, "0.00")
                ocmd1.ExecuteNonQuery()

                ' Categories 7, 8, 9, 10 and 11 are each multiplied by the soil's factor and
                ' written as 12, 13, 14, 16 and 17. Nothing is written when the source row is
                ' absent. Category 15 is produced later, from category 6.
                Using cm9 As OleDbCommand = New OleDbCommand(SQL + " And (strCyoshoBunrui='7') AND (bytDoshituID=" & dbw2("bytDoshituID") & ")", MyDB)
                    Using myReader As OleDbDataReader = cm9.ExecuteReader()
                        If myReader.HasRows Then
                            myReader.Read()
                            ocmd1.Parameters.Item("@strCyoshoBunrui").Value = "12"
                            ocmd1.Parameters.Item("@bytDoshituID").Value = dbw2("bytDoshituID")
                            ocmd1.Parameters.Item("@lngJyunban").Value = dbw1("lngJyunban")
                            ' Unlike category '4', only the volume is rounded before multiplying;
                            ' the factor is used unrounded.
                            ocmd1.Parameters.Item("@sglDoryo").Value = Format(CDbl(Format(myReader("sglDoryo"), "0.00")) * Val(dbw2("strHenkaC")), "0.00")
                            ocmd1.ExecuteNonQuery()
                        End If
                    End Using
                End Using

                Using cm9 As OleDbCommand = New OleDbCommand(SQL + " And (strCyoshoBunrui='8') AND (bytDoshituID=" & dbw2("bytDoshituID") & ")", MyDB)
                    Using myReader As OleDbDataReader = cm9.ExecuteReader()
                        If myReader.HasRows Then
                            myReader.Read()
                            ocmd1.Parameters.Item("@strCyoshoBunrui").Value = "13"
                            ocmd1.Parameters.Item("@bytDoshituID").Value = dbw2("bytDoshituID")
                            ocmd1.Parameters.Item("@lngJyunban").Value = dbw1("lngJyunban")
                            ocmd1.Parameters.Item("@sglDoryo").Value = Format(CDbl(Format(myReader("sglDoryo"), "0.00")) * Val(dbw2("strHenkaC")), "0.00")
                            ocmd1.ExecuteNonQuery()
                        End If
                    End Using
                End Using

                Using cm9 As OleDbCommand = New OleDbCommand(SQL + " And (strCyoshoBunrui='9') AND (bytDoshituID=" & dbw2("bytDoshituID") & ")", MyDB)
                    Using myReader As OleDbDataReader = cm9.ExecuteReader()
                        If myReader.HasRows Then
                            myReader.Read()
                            ocmd1.Parameters.Item("@strCyoshoBunrui").Value = "14"
                            ocmd1.Parameters.Item("@bytDoshituID").Value = dbw2("bytDoshituID")
                            ocmd1.Parameters.Item("@lngJyunban").Value = dbw1("lngJyunban")
                            ocmd1.Parameters.Item("@sglDoryo").Value = Format(CDbl(Format(myReader("sglDoryo"), "0.00")) * Val(dbw2("strHenkaC")), "0.00")
                            ocmd1.ExecuteNonQuery()
                        End If
                    End Using
                End Using


                Using cm9 As OleDbCommand = New OleDbCommand(SQL + " And (strCyoshoBunrui='10') AND (bytDoshituID=" & dbw2("bytDoshituID") & ")", MyDB)
                    Using myReader As OleDbDataReader = cm9.ExecuteReader()
                        If myReader.HasRows Then
                            myReader.Read()
                            ocmd1.Parameters.Item("@strCyoshoBunrui").Value = "16"
                            ocmd1.Parameters.Item("@bytDoshituID").Value = dbw2("bytDoshituID")
                            ocmd1.Parameters.Item("@lngJyunban").Value = dbw1("lngJyunban")
                            ocmd1.Parameters.Item("@sglDoryo").Value = Format(CDbl(Format(myReader("sglDoryo"), "0.00")) * Val(dbw2("strHenkaC")), "0.00")
                            ocmd1.ExecuteNonQuery()
                        End If
                    End Using
                End Using

                Using cm9 As OleDbCommand = New OleDbCommand(SQL + " And (strCyoshoBunrui='11') AND (bytDoshituID=" & dbw2("bytDoshituID") & ")", MyDB)
                    Using myReader As OleDbDataReader = cm9.ExecuteReader()
                        If myReader.HasRows Then
                            myReader.Read()
                            ocmd1.Parameters.Item("@strCyoshoBunrui").Value = "17"
                            ocmd1.Parameters.Item("@bytDoshituID").Value = dbw2("bytDoshituID")
                            ocmd1.Parameters.Item("@lngJyunban").Value = dbw1("lngJyunban")
                            ocmd1.Parameters.Item("@sglDoryo").Value = Format(CDbl(Format(myReader("sglDoryo"), "0.00")) * Val(dbw2("strHenkaC")), "0.00")
                            ocmd1.ExecuteNonQuery()
                        End If
                    End Using
                End Using

            Next

            '良質土量の集計
            sngCyo10 = 0

            SQL = "SELECT dat_DosekiCyosyo.*"
            SQL = SQL + " FROM dat_DosekiCyosyo"
            SQL = SQL + " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND ((dat_DosekiCyosyo.lngJyunban)=" & dbw1("lngJyunban") & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui)='6'));"
            r2 = sdmCommon.OpenRecordset(SQL, MyDB)
            ' Category '15' copies each soil's category '6' value with negatives clamped to 0. For
            ' example, −2.55 becomes 0 and 3.1 becomes 3.10.
            For Each dbw2 As DataRow In r2.Rows
                ocmd1.Parameters.Item("@strCyoshoBunrui").Value = "15"
                ocmd1.Parameters.Item("@bytDoshituID").Value = dbw2("bytDoshituID")
                ocmd1.Parameters.Item("@lngJyunban").Value = dbw1("lngJyunban")
                ocmd1.Parameters.Item("@sglDoryo").Value = IIf(dbw2("sglDoryo") < 0, 0.0F, Format(dbw2("sglDoryo"), "0.00"))
                ocmd1.ExecuteNonQuery()
            Next
            r2.Dispose()

            '小運搬距離の集計
            sngCyo11 = 0
            ' Sums only the negative category '6' values of this station.
            SQL = "SELECT Sum(dat_DosekiCyosyo.sglDoryo) AS sum_sglDoryo"
            SQL = SQL + " From dat_DosekiCyosyo"
            SQL = SQL + " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND ((dat_DosekiCyosyo.lngJyunban)=" & dbw1("lngJyunban") & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui)='6') AND ((dat_DosekiCyosyo.sglDoryo)<0))"
            r2 = sdmCommon.OpenRecordset(SQL, MyDB)

            ' An aggregate query without GROUP BY returns one row even when nothing matches, so
            ' one category '20' row is written per station. Its volume is 0 when the sum is null
            ' and the absolute value otherwise; for example, −2.55 and −1.00 give 3.55.
            For Each dbw2 As DataRow In r2.Rows
                ocmd1.Parameters.Item("@strCyoshoBunrui").Value = "20"
                ocmd1.Parameters.Item("@bytDoshituID").Value = 0
                ocmd1.Parameters.Item("@lngJyunban").Value = dbw1("lngJyunban")
                ocmd1.Parameters.Item("@sglDoryo").Value = 0

                If Not IsDBNull(dbw2("sum_sglDoryo")) Then ocmd1.Parameters.Item("@sglDoryo").Value = Format(Math.Abs(dbw2("sum_sglDoryo")), "0.00")
                ocmd1.ExecuteNonQuery()
            Next
            r2.Dispose()
            ' sngCyo11 becomes the total of categories '19' to '23' for the station, which
            ' includes the category '20' row just written. Category '24' stores that total.
            SQL = "SELECT Sum(dat_DosekiCyosyo.sglDoryo) AS sum_sglDoryo"
            SQL = SQL + " From dat_DosekiCyosyo"
            SQL = SQL + " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND ((dat_DosekiCyosyo.lngJyunban)=" & dbw1("lngJyunban") & ") AND (((dat_DosekiCyosyo.strCyoshoBunrui)='19') OR ((dat_DosekiCyosyo.strCyoshoBunrui)='20') OR ((dat_DosekiCyosyo.strCyoshoBunrui)='21') OR ((dat_DosekiCyosyo.strCyoshoBunrui)='22') OR ((dat_DosekiCyosyo.strCyoshoBunrui)='23')))"
            r2 = sdmCommon.OpenRecordset(SQL, MyDB)

            If r2.Rows.Count > 0 Then
                sngCyo11 = Format(r2.Rows(0)("sum_sglDoryo"), "0.00")
            End If
            r2.Dispose()


            ocmd1.Parameters.Item("@strCyoshoBunrui").Value = "24"
            ocmd1.Parameters.Item("@bytDoshituID").Value = 0
            ocmd1.Parameters.Item("@lngJyunban").Value = dbw1("lngJyunban")
            ocmd1.Parameters.Item("@sglDoryo").Value = sngCyo11
            ocmd1.ExecuteNonQuery()

            Dim sngBcyo11 As Double
            ' sngBcyo11 keeps the total as the fixed target for the allocation below. sngCyo11
            ' shrinks as volume is assigned, and sngDoryoBt accumulates the volumes offered so
            ' far. sngDoryoBt is not reset between the groups that follow, so categories 12–14,
            ' then 15, then 16, then 17 draw on the target in that order.
            sngBcyo11 = sngCyo11
            '埋戻し土量
            sngDoryoBt = 0
            SQL = "SELECT dat_DosekiCyosyo.*"
            SQL = SQL + " FROM dat_DosekiCyosyo INNER JOIN dat_Doshitu ON (dat_DosekiCyosyo.bytDoshituID = dat_Doshitu.bytDoshituID) AND (dat_DosekiCyosyo.bytSekkeijyotai = dat_Doshitu.bytSekkeijyotai)"
            SQL = SQL + " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND ((dat_DosekiCyosyo.lngJyunban)=" & dbw1("lngJyunban") & ") AND (dat_DosekiCyosyo.strCyoshoBunrui IN ('12','13','14')))"
            ' Rows are ordered by the priority column chosen by bytYusen and then by category
            ' text, so the soil ranked first is assigned first.
            SQL = SQL + " ORDER BY " & IIf(bytYusen = 0, "dat_Doshitu.bytRyuyoJyun2 ", "dat_Doshitu.bytRyuyoJyun1") & ",strCyoshoBunrui"
            r2 = sdmCommon.OpenRecordset(SQL, MyDB)

            For Each dbw2 As DataRow In r2.Rows
                ' Each source category has its own pair of output codes: 12 writes 25 and 33, 13
                ' writes 26 and 34, and 14 writes 27 and 35. The three branches are otherwise
                ' identical.
                Select Case dbw2("strCyoshoBunrui")
                    Case "12"
                        ocmd1.Parameters.Item("@strCyoshoBunrui").Value = "25"
                        ocmd1.Parameters.Item("@bytDoshituID").Value = dbw2("bytDoshituID")
                        ocmd1.Parameters.Item("@lngJyunban").Value = dbw1("lngJyunban")
                        sngDoryo = 0
                        ' This allocation rule is shared by every group below. A row is assigned
                        ' in full while the running total stays below the target. The row that
                        ' reaches or passes the target gets only the remainder, and later rows get
                        ' 0. With a target of 10 and rows of 4, 8 and 5, the rows get 4, 6 and 0.
                        ' With positive row volumes, a target of 0 or less leaves every assignment
                        ' at 0.
                        If dbw2("sglDoryo") = 0 Then
                            sngDoryo = 0
                        Else
                            sngDoryoBt = Format(sngDoryoBt + dbw2("sglDoryo"), "0.00")
                            If sngDoryoBt < sngBcyo11 Then
                                sngDoryo = dbw2("sglDoryo")
                                sngCyo11 = Format(sngCyo11 - dbw2("sglDoryo"), "0.00")

                            Else
                                If sngBcyo11 > 0 Then
                                    sngDoryo = sngCyo11
                                    sngCyo11 = 0
                                End If
                            End If
                        End If
                        ocmd1.Parameters.Item("@sglDoryo").Value = sngDoryo
                        ocmd1.ExecuteNonQuery()
                        ocmd1.Parameters.Item("@strCyoshoBunrui").Value = "33"
                        ocmd1.Parameters.Item("@bytDoshituID").Value = dbw2("bytDoshituID")
                        ocmd1.Parameters.Item("@lngJyunban").Value = dbw1("lngJyunban")
                        ' The unassigned part (row volume minus assignment) goes to the paired
                        ' category and is added to sngCyo10. With the rows 4, 8 and 5 above, the
                        ' unassigned parts are 0, 2 and 5, so sngCyo10 becomes 7.
                        ocmd1.Parameters.Item("@sglDoryo").Value = Format(IIf(dbw2("sglDoryo") = 0, 0, dbw2("sglDoryo") - sngDoryo), "0.00")
                        sngCyo10 = Format(sngCyo10 + ocmd1.Parameters.Item("@sglDoryo").Value, "0.00")
                        ocmd1.ExecuteNonQuery()
                    Case "13"
                        ocmd1.Parameters.Item("@strCyoshoBunrui").Value = "26"
                        ocmd1.Parameters.Item("@bytDoshituID").Value = dbw2("bytDoshituID")
                        ocmd1.Parameters.Item("@lngJyunban").Value = dbw1("lngJyunban")
                        sngDoryo = 0
                        If dbw2("sglDoryo") = 0 Then
                            sngDoryo = 0
                        Else
                            sngDoryoBt = Format(sngDoryoBt + dbw2("sglDoryo"), "0.00")
                            If sngDoryoBt < sngBcyo11 Then
                                sngDoryo = dbw2("sglDoryo")
                                sngCyo11 = Format(sngCyo11 - dbw2("sglDoryo"), "0.00")
                            Else
                                If sngBcyo11 > 0 Then
                                    sngDoryo = sngCyo11
                                    sngCyo11 = 0
                                End If
                            End If
                        End If
                        ocmd1.Parameters.Item("@sglDoryo").Value = sngDoryo
                        ocmd1.ExecuteNonQuery()
                        ocmd1.Parameters.Item("@strCyoshoBunrui").Value = "34"
                        ocmd1.Parameters.Item("@bytDoshituID").Value = dbw2("bytDoshituID")
                        ocmd1.Parameters.Item("@lngJyunban").Value = dbw1("lngJyunban")
                        ocmd1.Parameters.Item("@sglDoryo").Value = Format(IIf(dbw2("sglDoryo") = 0, 0, dbw2("sglDoryo") - sngDoryo), "0.00")
                        sngCyo10 = Format(sngCyo10 + ocmd1.Parameters.Item("@sglDoryo").Value, "0.00")
                        ocmd1.ExecuteNonQuery()
                    Case "14"
                        ocmd1.Parameters.Item("@strCyoshoBunrui").Value = "27"
                        ocmd1.Parameters.Item("@bytDoshituID").Value = dbw2("bytDoshituID")
                        ocmd1.Parameters.Item("@lngJyunban").Value = dbw1("lngJyunban")
                        sngDoryo = 0
                        If dbw2("sglDoryo") = 0 Then
                            sngDoryo = 0
                        Else
                            sngDoryoBt = Format(sngDoryoBt + dbw2("sglDoryo"), "0.00")
                            If sngDoryoBt < sngBcyo11 Then
                                sngDoryo = dbw2("sglDoryo")
                                sngCyo11 = Format(sngCyo11 - dbw2("sglDoryo"), "0.00")
                            Else
                                If sngBcyo11 > 0 Then
                                    sngDoryo = sngCyo11
                                    sngCyo11 = 0
                                End If
                            End If
                        End If
                        ocmd1.Parameters.Item("@sglDoryo").Value = sngDoryo
                        ocmd1.ExecuteNonQuery()
                        ocmd1.Parameters.Item("@strCyoshoBunrui").Value = "35"
                        ocmd1.Parameters.Item("@bytDoshituID").Value = dbw2("bytDoshituID")
                        ocmd1.Parameters.Item("@lngJyunban").Value = dbw1("lngJyunban")
                        ocmd1.Parameters.Item("@sglDoryo").Value = Format(IIf(dbw2("sglDoryo") = 0, 0, dbw2("sglDoryo") - sngDoryo), "0.00")
                        sngCyo10 = Format(sngCyo10 + ocmd1.Parameters.Item("@sglDoryo").Value, "0.00")
                        ocmd1.ExecuteNonQuery()
                End Select
            Next
            r2.Dispose()



            '護岸工へ充当
            SQL = "SELECT dat_DosekiCyosyo.*"
            SQL = SQL + " FROM dat_DosekiCyosyo INNER JOIN dat_Doshitu ON (dat_DosekiCyosyo.bytDoshituID = dat_Doshitu.bytDoshituID) AND (dat_DosekiCyosyo.bytSekkeijyotai = dat_Doshitu.bytSekkeijyotai)"
            SQL = SQL + " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND ((dat_DosekiCyosyo.lngJyunban)=" & dbw1("lngJyunban") & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui)='15'))"
            ' Category '15' rows continue the same allocation. The assigned part is written as
            ' '28' and the remainder as '31'.
            SQL = SQL + " ORDER BY " & IIf(bytYusen = 0, "dat_Doshitu.bytRyuyoJyun2 ", "dat_Doshitu.bytRyuyoJyun1")

            r2 = sdmCommon.OpenRecordset(SQL, MyDB)
            For Each dbw2 As DataRow In r2.Rows
                '28
                ocmd1.Parameters.Item("@strCyoshoBunrui").Value = "28"
                ocmd1.Parameters.Item("@bytDoshituID").Value = dbw2("bytDoshituID")
                ocmd1.Parameters.Item("@lngJyunban").Value = dbw1("lngJyunban")
                sngDoryo = 0
                If dbw2("sglDoryo") = 0 Then
                    sngDoryo = 0
                Else
                    sngDoryoBt = Format(sngDoryoBt + dbw2("sglDoryo"), "0.00")
                    If sngDoryoBt < sngBcyo11 Then
                        sngDoryo = dbw2("sglDoryo")
                        sngCyo11 = Format(sngCyo11 - dbw2("sglDoryo"), "0.00")
                    Else
                        If sngBcyo11 > 0 Then
                            sngDoryo = sngCyo11
                            sngCyo11 = 0
                        End If
                    End If
                End If
                ocmd1.Parameters.Item("@sglDoryo").Value = sngDoryo
                ocmd1.ExecuteNonQuery()

                '31
                ocmd1.Parameters.Item("@strCyoshoBunrui").Value = "31"
                ocmd1.Parameters.Item("@bytDoshituID").Value = dbw2("bytDoshituID")
                ocmd1.Parameters.Item("@lngJyunban").Value = dbw1("lngJyunban")
                ocmd1.Parameters.Item("@sglDoryo").Value = Format(IIf(dbw2("sglDoryo") = 0, 0, dbw2("sglDoryo") - sngDoryo), "0.00")
                sngCyo10 = Format(sngCyo10 + ocmd1.Parameters.Item("@sglDoryo").Value, "0.00")
                ocmd1.ExecuteNonQuery()
            Next

            'ピッチャー設置（処分）工へ充当
            SQL = "SELECT dat_DosekiCyosyo.*"
            SQL = SQL + " FROM dat_DosekiCyosyo INNER JOIN dat_Doshitu ON (dat_DosekiCyosyo.bytDoshituID = dat_Doshitu.bytDoshituID) AND (dat_DosekiCyosyo.bytSekkeijyotai = dat_Doshitu.bytSekkeijyotai)"
            SQL = SQL + " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND ((dat_DosekiCyosyo.lngJyunban)=" & dbw1("lngJyunban") & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui)='16'))"
            ' Category '16' rows follow, with '29' for the assigned part and '32' for the
            ' remainder.
            SQL = SQL + " ORDER BY " & IIf(bytYusen = 0, "dat_Doshitu.bytRyuyoJyun2 ", "dat_Doshitu.bytRyuyoJyun1")

            r2 = sdmCommon.OpenRecordset(SQL, MyDB)
            For Each dbw2 As DataRow In r2.Rows
                '29
                ocmd1.Parameters.Item("@strCyoshoBunrui").Value = "29"
                ocmd1.Parameters.Item("@bytDoshituID").Value = dbw2("bytDoshituID")
                ocmd1.Parameters.Item("@lngJyunban").Value = dbw1("lngJyunban")
                sngDoryo = 0
                If dbw2("sglDoryo") = 0 Then
                    sngDoryo = 0
                Else
                    sngDoryoBt = Format(sngDoryoBt + dbw2("sglDoryo"), "0.00")
                    If sngDoryoBt < sngBcyo11 Then
                        sngDoryo = dbw2("sglDoryo")
                        sngCyo11 = Format(sngCyo11 - dbw2("sglDoryo"), "0.00")
                    Else
                        If sngBcyo11 > 0 Then
                            sngDoryo = sngCyo11
                            sngCyo11 = 0
                        End If
                    End If
                End If
                ocmd1.Parameters.Item("@sglDoryo").Value = sngDoryo
                ocmd1.ExecuteNonQuery()

                '32
                ocmd1.Parameters.Item("@strCyoshoBunrui").Value = "32"
                ocmd1.Parameters.Item("@bytDoshituID").Value = dbw2("bytDoshituID")
                ocmd1.Parameters.Item("@lngJyunban").Value = dbw1("lngJyunban")
                ocmd1.Parameters.Item("@sglDoryo").Value = Format(IIf(dbw2("sglDoryo") = 0, 0, dbw2("sglDoryo") - sngDoryo), "0.00")
                sngCyo10 = Format(sngCyo10 + ocmd1.Parameters.Item("@sglDoryo").Value, "0.00")
                ocmd1.ExecuteNonQuery()
            Next
            '内部処分へ充当
            SQL = "SELECT dat_DosekiCyosyo.*"
            SQL = SQL + " FROM dat_DosekiCyosyo INNER JOIN dat_Doshitu ON (dat_DosekiCyosyo.bytDoshituID = dat_Doshitu.bytDoshituID) AND (dat_DosekiCyosyo.bytSekkeijyotai = dat_Doshitu.bytSekkeijyotai)"
            SQL = SQL + " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & CStr(planMode) & ") AND ((dat_DosekiCyosyo.lngJyunban)=" & dbw1("lngJyunban") & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui)='17'))"
            ' Category '17' rows come last, with '30' for the assigned part and '36' for the
            ' remainder.
            SQL = SQL + " ORDER BY " & IIf(bytYusen = 0, "dat_Doshitu.bytRyuyoJyun2 ", "dat_Doshitu.bytRyuyoJyun1")
            r2 = sdmCommon.OpenRecordset(SQL, MyDB)
            For Each dbw2 As DataRow In r2.Rows
                '30
                ocmd1.Parameters.Item("@strCyoshoBunrui").Value = "30"
                ocmd1.Parameters.Item("@bytDoshituID").Value = dbw2("bytDoshituID")
                ocmd1.Parameters.Item("@lngJyunban").Value = dbw1("lngJyunban")
                sngDoryo = 0
                If dbw2("sglDoryo") = 0 Then
                    sngDoryo = 0
                Else
                    sngDoryoBt = Format(sngDoryoBt + dbw2("sglDoryo"), "0.00")
                    If sngDoryoBt < sngBcyo11 Then
                        sngDoryo = dbw2("sglDoryo")
                        sngCyo11 = Format(sngCyo11 - dbw2("sglDoryo"), "0.00")
                    Else
                        If sngBcyo11 > 0 Then
                            sngDoryo = sngCyo11
                            sngCyo11 = 0
                        End If
                    End If
                End If
                ocmd1.Parameters.Item("@sglDoryo").Value = sngDoryo
                ocmd1.ExecuteNonQuery()

                '36
                ocmd1.Parameters.Item("@strCyoshoBunrui").Value = "36"
                ocmd1.Parameters.Item("@bytDoshituID").Value = dbw2("bytDoshituID")
                ocmd1.Parameters.Item("@lngJyunban").Value = dbw1("lngJyunban")
                ocmd1.Parameters.Item("@sglDoryo").Value = Format(IIf(dbw2("sglDoryo") = 0, 0, dbw2("sglDoryo") - sngDoryo), "0.00")
                sngCyo10 = Format(sngCyo10 + ocmd1.Parameters.Item("@sglDoryo").Value, "0.00")
                ocmd1.ExecuteNonQuery()
            Next

            '流用土量プラス（取り残し土量）
            ocmd1.Parameters.Item("@strCyoshoBunrui").Value = "37"
            ocmd1.Parameters.Item("@bytDoshituID").Value = 0
            ocmd1.Parameters.Item("@lngJyunban").Value = dbw1("lngJyunban")
            ' Category '37' is what this station adds to the running volume. With a negative
            ' target, '37' records only the leftovers, while sngCyo9 also gains the target's
            ' magnitude. Otherwise, if the volumes offered never reached the target, '37' is the
            ' shortfall as a negative number, e.g. 17 − 20 = −3. If they did reach it, '37' is the
            ' leftover total, e.g. 7.
            If sngBcyo11 < 0 Then
                ocmd1.Parameters.Item("@sglDoryo").Value = sngCyo10
                sngCyo9 = Format(sngCyo9 + sngCyo10 + Math.Abs(sngBcyo11), "0.00")
            Else
                ocmd1.Parameters.Item("@sglDoryo").Value = Format(IIf(sngDoryoBt < sngBcyo11, sngDoryoBt - sngBcyo11, sngCyo10), "0.00")
                sngCyo9 = Format(sngCyo9 + ocmd1.Parameters.Item("@sglDoryo").Value, "0.00")
            End If
            ocmd1.ExecuteNonQuery()

            '流用量計
            ocmd1.Parameters.Item("@strCyoshoBunrui").Value = "38"
            ocmd1.Parameters.Item("@bytDoshituID").Value = 0
            ocmd1.Parameters.Item("@lngJyunban").Value = dbw1("lngJyunban")
            ' Category '38' stores the running volume after this station, the same value written
            ' to dat_JyudanRyuyo below.
            ocmd1.Parameters.Item("@sglDoryo").Value = sngCyo9
            ocmd1.ExecuteNonQuery()

            '各断面の累加距離「３・４・５・６」を計算
            sngKakyori0 = CDbl(Format(sngKakyori0 + Val(dbw1("strTankyo")), "0.00"))
            ocmd2.Parameters.Item("@lngJyunban").Value = dbw1("lngJyunban")
            ocmd2.Parameters.Item("@strSokutenmei").Value = dbw1("strSokutenmei")
            ocmd2.Parameters.Item("@sngruikakyori").Value = sngKakyori0
            ocmd2.Parameters.Item("@sngRuikadoryo").Value = sngCyo9

            ocmd2.ExecuteNonQuery()

            ' Detects turning points of the running volume. When the direction reverses, the
            ' previous station's row gets bytflgcyoten set to the old direction: 1 marks a peak
            ' and 2 a trough. Equal consecutive values leave the state unchanged. For example,
            ' running volumes 5, 8, 6 set the flag to 1 at 5 and keep it at 8; at 6, the station
            ' with 8 is marked 1 and the flag switches to 2.
            Select Case KakyoriFlg
                Case 0
                    If sngCyotankyori < sngCyo9 Then
                        KakyoriFlg = 1
                    ElseIf sngCyotankyori > sngCyo9 Then
                        KakyoriFlg = 2
                    End If
                Case 1
                    If sngCyotankyori > sngCyo9 Then
                        ' CyouCyo still holds the previous station here, which is the extreme
                        ' point. It is moved forward only after the Select.
                        SQL = "update dat_JyudanRyuyo set bytflgcyoten=" & KakyoriFlg & " where bytSekkeijyotai=" & CStr(planMode) & " and lngJyunban=" & CyouCyo
                        Using cm9 As OleDbCommand = New OleDbCommand(SQL, MyDB)
                            cm9.ExecuteNonQuery()
                        End Using
                        KakyoriFlg = 2
                    End If
                Case 2
                    If sngCyotankyori < sngCyo9 Then
                        SQL = "update dat_JyudanRyuyo set bytflgcyoten=" & KakyoriFlg & " where bytSekkeijyotai=" & CStr(planMode) & " and lngJyunban=" & CyouCyo
                        Using cm9 As OleDbCommand = New OleDbCommand(SQL, MyDB)
                            cm9.ExecuteNonQuery()
                        End Using
                        KakyoriFlg = 1
                    End If
            End Select
            ' The current station becomes the comparison point for the next pass.
            CyouCyo = dbw1("lngJyunban")
            sngCyotankyori = sngCyo9

        Next

        ' The last station is never flagged, because a turning point is only recognised once the
        ' following station shows the reversal.
        r0.Dispose()

        CyosyoKeisan = True
        r0 = Nothing

        r2 = Nothing
        r = Nothing
    End Function

End Class
