' Builds the earthwork volume rows in dat_Risseki for the current planMode from the cross-section
' areas in dat_Danmenseki and the station distances in dat_Sokuten. The plan's existing rows are
' deleted first. Each distinct combination of work type, soil type and classification is then
' walked station by station, pairing each station with the one before it. The average of the two
' areas times the distance gives the volume, and one reused parameterized command inserts one row
' per station per combination, while objFrmKeisan shows progress.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Partial Public Class ClsKeisan

    ''' <summary>
    ''' When blnHenshin is True, the distance for a station and combination comes from
    ''' dat_Henshin.sngHTankyo if that value exists and is nonzero; otherwise, and whenever
    ''' blnHenshin is False, it comes from the station's strTankyo text.
    ''' </summary>
    Private Sub DoryoKeisan(ByVal blnHenshin As Boolean)

        Dim strSQL As String

        Dim dbDanmen As DataTable
        Dim lngBase As DataTable
        ' Area at the earlier station of the current pair (the 上割 value).
        Dim dblKamiDanmenseki As Double
        ' Area at the current station of the pair (the 下割 value).
        Dim dblShitaDanmenseki As Double
        Dim dblDanmenseki As Double
        Dim dblKyori As Double
        ' Distance between the earlier and current station, used as the multiplier for the average
        ' area.
        Dim dblHTankyo As Double
        ' iii indexes the current station row in lngBase; its paired earlier station is iii - 1.
        Dim iii As Long
        Dim jjj As Long
        ' ppp is the total number of inner iterations and ccc counts the completed ones; their
        ' ratio drives the progress meter.
        Dim ppp As Long
        Dim ccc As Long
        Dim strErr As String = ""

        '###227 2016/10/10 障害No.2-727 ADD　土量計算書 単位相違　_start
        strSQL = "Delete dat_Risseki.*"
        strSQL = strSQL & " From dat_Risseki"
        ' Only rows of the current planMode are removed, so other plans' results stay and this
        ' plan's rows are rebuilt from scratch.
        strSQL = strSQL & " WHERE (((dat_Risseki.bytSekkeijyotai)=" & planMode & "));"
        Using cm = New OleDbCommand(strSQL, MyDB)
            cm.ExecuteNonQuery()
        End Using
        ' A nonzero intPSW shows strErr in a critical message box and terminates the whole
        ' application with End.
        If intPSW <> 0 Then
            MsgBox(strErr, vbCritical)
            End
        End If
        '###227 2016/10/10 障害No.2-727 ADD　土量計算書 単位相違　_end

        '###227 2016/10/10 障害No.2-727 MOD　土量計算書 単位相違　_start
        strSQL = "SELECT dat_Danmenseki.intKosyuID, dat_Danmenseki.intDoshituID, dat_Kosyu.strCyoshoBunrui"
        strSQL = strSQL & " FROM dat_Danmenseki INNER JOIN dat_Kosyu ON (dat_Danmenseki.bytSekkeijyotai = dat_Kosyu.bytSekkeijyotai) AND (dat_Danmenseki.intKosyuID = dat_Kosyu.intKosyuID)"
        strSQL = strSQL & " Where (((dat_Danmenseki.bytSekkeijyotai) = " & planMode & "))"
        ' Grouping on the three columns yields one row per distinct combination, and each
        ' combination becomes an independent series of output rows.
        strSQL = strSQL & " GROUP BY dat_Danmenseki.intKosyuID, dat_Danmenseki.intDoshituID, dat_Kosyu.strCyoshoBunrui;"
        dbDanmen = OpenRecordset(strSQL, MyDB)
        With dbDanmen
            ' With no cross-section data nothing is inserted, so dat_Risseki holds no rows for
            ' this plan after the delete above.
            If dbDanmen.Rows.Count > 0 Then
                '###227 2016/10/10 障害No.2-727 MOD　土量計算書 単位相違　_end
                '###227 2016/10/10 障害No.2-727 MOD　土量計算書 単位相違　_start
                strSQL = "Insert into dat_Risseki(bytSekkeijyotai,lngJyunban,bytDoshituID,intKosyuID,strCyoshoBunrui,sngAvgDanmenseki,sngrisseki) Values(" & planMode & ",@lngJyunban,@bytDoshituID,@intKosyuID,@strCyoshoBunrui,@sngAvgDanmenseki,@sngrisseki)"

                ' The insert is prepared once and reused for every row by changing only parameter
                ' values. OleDb binds parameters by position, so the Add order below must match
                ' the order of the placeholders in the VALUES list.
                Dim cmd As OleDbCommand
                cmd = New OleDbCommand(strSQL, MyDB)
                cmd.Parameters.Add("@lngJyunban", OleDbType.Integer)
                cmd.Parameters.Add("@bytDoshituID", OleDbType.Integer)
                cmd.Parameters.Add("@intKosyuID", OleDbType.Integer)
                cmd.Parameters.Add("@strCyoshoBunrui", OleDbType.Char)
                cmd.Parameters.Add("@sngAvgDanmenseki", OleDbType.Single)
                cmd.Parameters.Add("@sngrisseki", OleDbType.Single)

                '###227 2014/01/15 ----------------------------------------Start
                '全計算書移行対応
                strSQL = "SELECT dat_Sokuten.*"
                strSQL = strSQL & " From dat_Sokuten"
                strSQL = strSQL & " WHERE (((dat_Sokuten.bytSekkeijyotai)=" & planMode & ")"
                ' When start and end are equal the range filter is left out and every station of
                ' the plan is used.
                If lngStartJyunban <> lngEndJyunban Then
                    strSQL = strSQL & " and (dat_Sokuten.lngJyunban between " & lngStartJyunban & " and " & lngEndJyunban & " )"
                End If
                ' Ordering by lngJyunban makes neighbouring rows in lngBase neighbouring stations,
                ' which the pairing of iii and iii - 1 depends on.
                strSQL = strSQL & " ) ORDER BY dat_Sokuten.lngJyunban, dat_Sokuten.bytSekkeijyotai;"

                lngBase = OpenRecordset(strSQL, MyDB)
                '###227 2014/01/15 ----------------------------------------End

                objFrmKeisan.Label1.Visible = True
                objFrmKeisan.Label1.Text = "土量計算書データ作成中・・・"
                objFrmKeisan.csmeter1.Visible = True
                objFrmKeisan.csmeter1.Value = 0
                objFrmKeisan.csmeter1.Minimum = 0
                objFrmKeisan.csmeter1.Maximum = 100
                objFrmKeisan.Refresh()

                ' Each combination processes every station except the first, so 3 combinations and
                ' 11 stations give ppp = 3 × 10 = 30. With a single station ppp is 0, but the
                ' inner loop then never runs, so the division below is never reached.
                ppp = dbDanmen.Rows.Count * (lngBase.Rows.Count - 1)
                Dim lngRS As DataRow
                lngRS = lngBase.Rows.Item(0)
                ' jjj holds the first station's number for the zero rows written before each
                ' combination's loop.
                jjj = lngRS.Item("lngJyunban")
                For Each rowDanmen As DataRow In dbDanmen.Rows
                    ' The first station has no earlier neighbour, so each combination gets a row
                    ' there with zero average area and zero volume.
                    cmd.Parameters("@lngJyunban").Value = jjj
                    cmd.Parameters("@bytDoshituID").Value = rowDanmen.Item("intDoshituID")
                    cmd.Parameters("@intKosyuID").Value = rowDanmen.Item("intKosyuID")
                    cmd.Parameters("@strCyoshoBunrui").Value = rowDanmen.Item("strCyoshoBunrui")
                    cmd.Parameters("@sngAvgDanmenseki").Value = 0
                    cmd.Parameters("@sngrisseki").Value = 0
                    '###227 2016/10/10 障害No.2-727 MOD　土量計算書 単位相違　_end

                    cmd.ExecuteNonQuery()
                    ' Stations are visited from the last down to the second, so rows are inserted
                    ' in descending station order, each carrying the current station's lngJyunban.
                    For iii = lngBase.Rows.Count - 1 To 1 Step -1

                        ccc = ccc + 1
                        ' ccc keeps counting across combinations, so the meter rises once from 0
                        ' to 100 over the whole run; DoEvents lets the form repaint during the
                        ' long loop.
                        objFrmKeisan.csmeter1.Value = (ccc / ppp) * 100
                        Application.DoEvents()
                        Dim dbDanmenROW As Object = lngBase.Rows(iii - 1)
                        lngRS = lngBase.Rows(iii)
                        cmd.Parameters("@lngJyunban").Value = lngRS.Item("lngJyunban")
                        cmd.Parameters("@bytDoshituID").Value = rowDanmen.Item("intDoshituID")
                        cmd.Parameters("@intKosyuID").Value = rowDanmen.Item("intKosyuID")
                        cmd.Parameters("@strCyoshoBunrui").Value = rowDanmen.Item("strCyoshoBunrui")

                        '---------------------------------------------------------'
                        '       上割 　                                          '
                        '---------------------------------------------------------'
                        '※上割がある場合

                        '###227 2014/01/15 変更 ----------------------------------------Start
                        '全計算書移行対応
                        strSQL = "SELECT dat_Danmenseki.bytSekkeijyotai, dat_Danmenseki.lngJyunban, dat_Danmenseki.intKosyuID, dat_Danmenseki.intDoshituID, dat_Danmenseki.strDanmenseki"
                        strSQL = strSQL & " FROM dat_Danmenseki"
                        ' This WHERE clause is shared by the two area lookups below, which differ
                        ' only in the station number appended to it.
                        strSQL = strSQL & " WHERE (dat_Danmenseki.bytSekkeijyotai=" & planMode & ") And ((intKosyuID) = " & rowDanmen.Item("intKosyuID") & ") And ((intDoshituID) = " & rowDanmen.Item("intDoshituID") & ")"
                        Using cm = New OleDbCommand(strSQL & " And  ((lngJyunban) = " & dbDanmenROW("lngJyunban") & ")", MyDB)

                            '###227 2014/01/15 ----------------------------------------End

                            '# 0.00 と 0  Now ・2014.02.21
                            '# digit浮動小数点の計算結果が０でない問題
                            '# 外部へ出力しないで画面だけ表示なので対応しない識別ID:#001
                            Using dr = cm.ExecuteReader()
                                ' A missing row, a null or an empty string all give an area of 0.
                                ' Val reads the leading number of the text, so "12.5" gives 12.5
                                ' and non-numeric text gives 0.
                                If dr.HasRows = True Then
                                    '###227 2016/10/10 障害No.2-727 MOD　土量計算書 単位相違　_start
                                    dr.Read()
                                    If IsDBNull(dr.Item("strDanmenseki")) OrElse dr("strDanmenseki") = "" Then
                                        dblKamiDanmenseki = 0
                                    Else
                                        dblKamiDanmenseki = Val(dr.Item("strDanmenseki"))
                                    End If

                                    '###227 2016/10/10 障害No.2-727 MOD　土量計算書 単位相違　_end
                                Else
                                    dblKamiDanmenseki = 0
                                End If
                            End Using
                        End Using

                        '------------------------------------------------
                        '       下割
                        '------------------------------------------------
                        Using cm = New OleDbCommand(strSQL & " And  ((lngJyunban) = " & lngRS.Item("lngJyunban") & ")", MyDB)
                            '#### 同一jyunbanの異なるdoshituIDの値が全部０になる問題対応:#002
                            Using dr = cm.ExecuteReader()
                                ' Same lookup for the current station, giving the lower area with
                                ' the same zero rules.
                                With dr
                                    If dr.HasRows = True Then
                                        '###227 2016/10/10 障害No.2-727 MOD　土量計算書 単位相違　_start
                                        dr.Read()
                                        If IsDBNull(.Item("strDanmenseki")) OrElse .Item("strDanmenseki") = "" Then
                                            dblShitaDanmenseki = 0
                                        Else
                                            dblShitaDanmenseki = Val(.Item("strDanmenseki"))
                                        End If
                                        '###227 2016/10/10 障害No.2-727 MOD　土量計算書 単位相違　_end
                                    Else
                                        dblShitaDanmenseki = 0
                                    End If
                                End With
                            End Using
                        End Using


                        '------------------------------------------------'
                        '           h 表単価                             '
                        '------------------------------------------------'
                        If blnHenshin = False Then

                            ' Without dat_Henshin the distance is parsed from the station's
                            ' strTankyo text, with null or empty giving 0.
                            If IsDBNull(lngRS.Item("strTankyo")) OrElse lngRS.Item("strTankyo") = "" Then
                                dblHTankyo = 0
                            Else
                                dblHTankyo = Val(lngRS.Item("strTankyo"))
                            End If
                        Else
                            '###227 2014/01/15 ----------------------------------------Start
                            '全計算書移行対応
                            strSQL = "SELECT dat_Henshin.*"
                            strSQL = strSQL & " FROM dat_Henshin"

                            '###227 2016/10/10 障害No.2-727 MOD　土量計算書 単位相違　_start
                            strSQL = strSQL & " WHERE ((dat_Henshin.bytSekkeijyotai)=" & planMode & ") And ((lngJyunban)=" & lngRS.Item("lngJyunban") & ") AND ((intKosyuID)=" & rowDanmen.Item("intKosyuID") & ") AND ((intDoshituID)=" & rowDanmen.Item("intDoshituID") & ")"
                            '###227 2014/01/15 ----------------------------------------End

                            Using cm = New OleDbCommand(strSQL, MyDB)
                                Using dr = cm.ExecuteReader()
                                    If dr.HasRows = True Then
                                        dr.Read()

                                        ' A null or zero sngHTankyo counts as not set and falls
                                        ' back to the station's strTankyo, just as a missing
                                        ' dat_Henshin row does below.
                                        If IsDBNull(dr.Item("sngHTankyo")) OrElse (dr.Item("sngHTankyo") = 0) Then  '###227
                                            If IsDBNull(lngRS.Item("strTankyo")) OrElse lngRS.Item("strTankyo") = "" Then
                                                dblHTankyo = 0
                                            Else
                                                dblHTankyo = Val(lngRS.Item("strTankyo"))
                                            End If
                                        Else
                                            dblHTankyo = dr.Item("sngHTankyo")
                                        End If
                                    Else
                                        If IsDBNull(lngRS.Item("strTankyo")) OrElse lngRS.Item("strTankyo") = "" Then
                                            dblHTankyo = 0
                                        Else
                                            dblHTankyo = Val(lngRS.Item("strTankyo"))
                                        End If
                                    End If
                                End Using
                            End Using
                            '###227 2016/10/10 障害No.2-727 MOD　土量計算書 単位相違　_end
                        End If
                        '---------------------------'
                        '   データ格納             '
                        '---------------------------'

                        Select Case rowDanmen.Item("intKosyuID")
                                '-----------------------------'
                                '      井戸                   '
                                '-----------------------------'
                            Case 30, 31
                                '###227 2014/01/15 追加 ----------------------------------------Start
                                '全計算書移行対応
                                cmd.Parameters("@sngAvgDanmenseki").Value = 0.0F
                                ' For work types 30 and 31 no averaging is done. The average area
                                ' is stored as 0 and the volume is the current station's area
                                ' rounded to one decimal, so the distance and the earlier
                                ' station's area are not used.
                                cmd.Parameters("@sngrisseki").Value = Math.Round(dblShitaDanmenseki, 1, MidpointRounding.AwayFromZero)
                                '###227 2014/01/15 ----------------------------------------End

                                '-----------------------------'
                                '       その他                '
                                '-----------------------------'
                            Case Else
                                ' Format returns text that Option Strict Off converts back to
                                ' Double. The sum is therefore rounded to two decimals before
                                ' halving, and the half is rounded to two decimals again.
                                dblDanmenseki = Format((dblKamiDanmenseki + dblShitaDanmenseki), "0.00")
                                ' A zero sum skips the arithmetic and stores zero for both values.
                                If dblDanmenseki <> 0 Then
                                    dblDanmenseki = Format(dblDanmenseki / 2, "0.00")
                                    ' Worked example: upper 10.5 and lower 12.3 sum to 22.8 and
                                    ' halve to 11.4. With a distance of 12.5 the product 142.5
                                    ' becomes Math.Round(14250) / 100 = 142.5 and is stored as
                                    ' 142.5. Math.Round without a mode rounds halves to even,
                                    ' unlike the away-from-zero rounding in the next step.
                                    dblKyori = Math.Round(dblDanmenseki * dblHTankyo * 100) / 100
                                    cmd.Parameters("@sngAvgDanmenseki").Value = dblDanmenseki
                                    cmd.Parameters("@sngrisseki").Value = Math.Round(dblKyori, 1, MidpointRounding.AwayFromZero)

                                Else
                                    cmd.Parameters("@sngAvgDanmenseki").Value = 0
                                    cmd.Parameters("@sngrisseki").Value = 0
                                End If
                        End Select
                        ' One row per station pair is written here, after every parameter has been
                        ' set for that pair.
                        cmd.ExecuteNonQuery()
                        '###227 2016/10/10 障害No.2-727 MOD　土量計算書 単位相違　_end
                    Next iii
                Next
                ' The progress controls are hidden once all combinations are done.
                objFrmKeisan.Label1.Visible = False
                objFrmKeisan.csmeter1.Visible = False
                lngBase.Dispose()
                lngBase = Nothing
            End If
            ' Disposed inside the With whether or not any cross-section rows were found.
            dbDanmen.Dispose()
            dbDanmen = Nothing
        End With
    End Sub
End Class
