' Runs the 手前計算 for the current planMode over a range of survey points. The caller first passes in
' the option-settings form and the progress form. Main_Maekeisan then opens the Tmp.ewj work
' database and reads dat_KeisanJyoken to decide which steps run. When eccentricity is enabled,
' HoseiTankyo asks Check_Henshin whether every point with an eccentric offset has a curve radius,
' then recomputes sngHTankyo in dat_Henshin for each pair of consecutive points.
' setFormObjectMaekeisan must run before each Main_Maekeisan, because a run uses both forms and
' disposes the progress form when it ends.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Partial Public Class ClsKeisan

    Private objFrmKeisan As frmKeisan
    ''' <summary>
    ''' Held as Object, so its Left and Top are reached by late binding, which Option Strict Off
    ''' allows. Main_Maekeisan moves this form to the top-left corner during a run and puts it back
    ''' afterwards.
    ''' </summary>
    Private objFrmSettei As Object 'frmMaeKeisanOption
    Private blnHantei As Boolean
    Private intPSW As Integer
    ''' <summary>
    ''' Inclusive lngJyunban range for HoseiTankyo, copied from Main_Maekeisan's arguments. When the
    ''' start equals the end, no range filter is applied and every point with a radius is used.
    ''' </summary>
    Private lngStartJyunban As Long '追加 20091105
    Private lngEndJyunban As Long   '追加 20091105
    ''' <summary>
    ''' Work database connection, opened by load_wspdb at the start of Main_Maekeisan and closed by
    ''' Unload_wspdb. Every query in this class runs on it.
    ''' </summary>
    Private MyDB As OleDbConnection
    '
    ' 手前計算オプション設定画面オブジェクトのインスタンスをメンバー変数に代入するメソッド
    '
    Public Function setFormObjectMaekeisan(ByVal obj1 As Object, ByVal obj2 As Object) As Boolean

        On Error GoTo sdmKeisanError

        ' Only stores the references. The method returns False only after an unexpected runtime
        ' error has been shown in a message box.
        objFrmSettei = obj1
        objFrmKeisan = obj2
        Return True


exit_sdmKeisanError:
        Exit Function

sdmKeisanError:

        MsgBox("予期せぬエラーです。" & vbCrLf & _
                "エラーコード：" & Str(Err.Number) & vbCrLf & _
                Err.Description, MsgBoxStyle.Exclamation, "エラー")
        setFormObjectMaekeisan = False
        Resume exit_sdmKeisanError
    End Function
    ''' <summary>
    ''' Releases the connection and both form references. Calling it when the connection is already
    ''' closed or Nothing does no harm, because Unload_wspdb swallows the exception.
    ''' </summary>
    Public Sub UnLoadCalcScope()
        Unload_wspdb()
        objFrmSettei = Nothing
        objFrmKeisan = Nothing
    End Sub
    '****************************************************
    '***** Private Sub/Function *************************
    '****************************************************
    Private Sub load_wspdb()
        MyDB = OpenDatabase("Tmp.ewj", GPath)
    End Sub
    Private Sub Unload_wspdb()
        ' Any exception from Close, including the one raised when MyDB is Nothing, is swallowed so
        ' this cleanup can run more than once.
        Try
            MyDB.Close()
        Catch ex As Exception

        End Try
        MyDB = Nothing
    End Sub
    '******************************************
    '　機能　：　手前計算プロセスの実行
    '　戻り値：　True  - 変更・計算を行った場合
    '******************************************
    Public Function Main_Maekeisan(ByVal lngSt As Integer, ByVal lngEnd As Integer) As Boolean

        On Error GoTo sdmKeisanError
        Dim lngTop As Long, lngLeft As Long
        Dim blnDosekiKeisan As Boolean, blnHenshin As Boolean, bytYuusen As Byte
        Dim dt As DataTable
        Dim strSQL As String

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        lngStartJyunban = lngSt
        lngEndJyunban = lngEnd

        Main_Maekeisan = False

        ' The progress form must not be disposed yet. The cleanup block disposes it, so each run
        ' needs a fresh form passed through setFormObjectMaekeisan.
        objFrmKeisan.Show((frmMother))

        ' The settings form's position is saved here and restored in the cleanup block, which both
        ' normal completion and the error handler reach.
        lngLeft = objFrmSettei.Left
        lngTop = objFrmSettei.Top
        objFrmSettei.Top = 0
        objFrmSettei.Left = 0

        ' Shifts the progress form right by two thirds of its own width, so a form 300 wide moves
        ' 200 to the right.
        objFrmKeisan.Left = objFrmKeisan.Left + (objFrmKeisan.Width / 1.5)

        Application.DoEvents()

        load_wspdb()

        ' dataMode 0 runs the full sequence driven by dat_KeisanJyoken. Any other value runs only
        ' DoryoKeisan, with its flag False.
        If dataMode = 0 Then

            strSQL = "SELECT dat_KeisanJyoken.blnHenshin, dat_KeisanJyoken.blnDosekiKeisan, dat_KeisanJyoken.bytYuusen" & _
                     " From dat_KeisanJyoken" & _
                     " WHERE (((dat_KeisanJyoken.bytSekkeijyotai)=" & planMode & "));"
            dt = OpenRecordset(strSQL, MyDB)

            ' Only the first condition row for planMode is read. If there is none, Rows(0) raises
            ' an error that goes to the handler, and the run returns False.
            With dt.Rows(0)
                blnHenshin = .Item("blnHenshin")
                blnDosekiKeisan = .Item("blnDosekiKeisan")
                bytYuusen = .Item("bytYuusen")
            End With
            dt.Dispose()

            If blnHenshin = True Then
                ' When the eccentricity check fails, the run stops before DoryoKeisan and returns
                ' False after closing the database and disposing the progress form.
                If HoseiTankyo() = False Then
                    Unload_wspdb()
                    objFrmKeisan.Dispose()
                    Exit Function
                End If
            End If

            Call DoryoKeisan(blnHenshin)

            If blnDosekiKeisan = True Then
                ' JyudanPushKeisan1 runs only when CyosyoKeisan, given the priority value, returns
                ' True.
                If CyosyoKeisan(bytYuusen) Then
                    Call JyudanPushKeisan1()
                End If
            End If
            Call setProcState(planMode, 9, 1)
        Else    '簡易修正計測
            Call DoryoKeisan(False)

            Call setProcState(planMode, 25, 1)
        End If
        ' Execution falls through into the cleanup block, so True is returned only after the
        ' database is closed and the settings form is restored.
        Main_Maekeisan = True
exit_sdmKeisanError:
        Unload_wspdb()
        objFrmKeisan.Dispose()
        objFrmSettei.Top = lngTop
        objFrmSettei.Left = lngLeft

        Application.DoEvents()

        System.Windows.Forms.Cursor.Current = Cursors.Default

        Return Main_Maekeisan
sdmKeisanError:
        ' The cursor is reset before the message box so the user is not left with a wait cursor.
        ' Resume then continues at the shared cleanup.
        System.Windows.Forms.Cursor.Current = Cursors.Default
        MsgBox("予期せぬエラーです。" & vbCrLf & _
                "エラーコード：" & Str(Err.Number) & vbCrLf & _
                Err.Description, MsgBoxStyle.Exclamation, "エラー")
        Main_Maekeisan = False
        Resume exit_sdmKeisanError
    End Function
    '以下追加
    '2010.08.11 修正
    '*******************************************************
    '* 偏心距離を補正計算する
    '*******************************************************
    Private Function HoseiTankyo() As Boolean
        Dim blnReturn As Boolean
        Dim SQLText As String, dtDosekiDep As DataTable, dtHenshin As DataTable, dtDosekiDepView As DataTable
        Dim tankyo1 As Double, tankyo2 As Double, tankyoam As Double
        Dim i As Long
        Dim sngHankei As Double

        ' Returns False only when Check_Henshin refuses the data. When there is nothing to
        ' correct, it still returns True.
        blnReturn = False

        If Check_Henshin() = True Then
            blnReturn = True
            SQLText = "SELECT dat_Henshin.intKosyuID, dat_Henshin.intDoshituID"
            SQLText = SQLText & " From dat_Henshin"
            SQLText = SQLText & " WHERE (((dat_Henshin.bytSekkeijyotai)=" & planMode & "))"
            SQLText = SQLText & " GROUP BY dat_Henshin.intKosyuID, dat_Henshin.intDoshituID"
            ' One row per distinct intKosyuID and intDoshituID pair that has eccentricity rows in
            ' this plan state; each pair is corrected separately.
            dtDosekiDep = OpenRecordset(SQLText, MyDB)
            If dtDosekiDep.Rows.Count > 0 Then
                objFrmKeisan.Label1.Visible = True
                objFrmKeisan.csmeter1.Visible = True
                objFrmKeisan.Label1.Text = "偏心距離計算書作成中・・・"
                objFrmKeisan.Refresh()
                SQLText = "SELECT dat_Sokuten.*"
                SQLText = SQLText & " From dat_Sokuten"
                ' Only points with a nonzero radius are loaded, ordered by lngJyunban, so
                ' neighbouring rows are the candidates for consecutive points.
                SQLText = SQLText & " WHERE (((dat_Sokuten.bytSekkeijyotai)=" & planMode & ") AND ((dat_Sokuten.intHankei)<>0)"
                If lngStartJyunban <> lngEndJyunban Then '追加 20091105
                    SQLText = SQLText & " and (dat_Sokuten.lngJyunban between " & lngStartJyunban & " and " & lngEndJyunban & " )"
                End If
                SQLText = SQLText & " ) ORDER BY dat_Sokuten.lngJyunban, dat_Sokuten.bytSekkeijyotai;"
                dtDosekiDepView = OpenRecordset(SQLText, MyDB)
                If dtDosekiDepView.Rows.Count > 0 Then
                    objFrmKeisan.csmeter1.Value = 0
                    objFrmKeisan.csmeter1.Minimum = 0
                    ' Each pair makes Count-1 steps, so the meter ends exactly at its maximum: 2
                    ' pairs and 5 points give 2*4 = 8. With one point the loop below does not run,
                    ' and the maximum is set to 1 instead of 0.
                    If dtDosekiDepView.Rows.Count = 1 Then
                        objFrmKeisan.csmeter1.Maximum = 1
                    Else
                        objFrmKeisan.csmeter1.Maximum = dtDosekiDep.Rows.Count * (dtDosekiDepView.Rows.Count - 1)
                    End If
                    For Each rDosekiDep As DataRow In dtDosekiDep.Rows
                        ' Walks backward from the last point, pairing point i with the row before
                        ' it.
                        For i = dtDosekiDepView.Rows.Count - 1 To 1 Step -1
                            objFrmKeisan.csmeter1.Value = objFrmKeisan.csmeter1.Value + 1
                            objFrmKeisan.Picture1.Refresh()
                            System.Windows.Forms.Application.DoEvents()
                            With dtDosekiDepView.Rows(i - 1)
                                ' Only adjacent sequence numbers count. If points 12 and 14 end up
                                ' next to each other because 13 has radius 0 or lies outside the
                                ' range, nothing is written for 14.
                                If dtDosekiDepView.Rows(i).Item("lngJyunban") - dtDosekiDepView.Rows(i - 1).Item("lngJyunban") = 1 Then
                                    SQLText = "SELECT dat_Henshin.bytSekkeijyotai, dat_Henshin.lngJyunban, dat_Henshin.intKosyuID, dat_Henshin.intDoshituID, dat_Henshin.strHenshin, dat_Henshin.sngHTankyo"
                                    SQLText = SQLText & " From dat_Henshin"
                                    SQLText = SQLText & " WHERE (((dat_Henshin.bytSekkeijyotai)=" & planMode & ")"
                                    SQLText = SQLText & " AND ((dat_Henshin.lngJyunban)=" & CStr(dtDosekiDepView.Rows(i - 1).Item("lngJyunban")) & ")"
                                    SQLText = SQLText & " AND ((dat_Henshin.intKosyuID)=" & CStr(rDosekiDep.Item("intKosyuID")) & ")"
                                    SQLText = SQLText & " AND ((dat_Henshin.intDoshituID)=" & CStr(rDosekiDep.Item("intDoshituID")) & "));"
                                    dtHenshin = OpenRecordset(SQLText, MyDB)
                                    If dtHenshin.Rows.Count > 0 Then
                                        With dtHenshin.Rows(0)
                                            ' The previous point's offset. A missing row or an
                                            ' empty strHenshin counts as 0.
                                            tankyo1 = Val(IIf(.Item("strHenshin") = "", 0, .Item("strHenshin")))
                                        End With
                                    Else
                                        tankyo1 = 0
                                    End If
                                    dtHenshin.Dispose()
                                    SQLText = "SELECT dat_Henshin.bytSekkeijyotai, dat_Henshin.lngJyunban, dat_Henshin.intKosyuID, dat_Henshin.intDoshituID, dat_Henshin.strHenshin, dat_Henshin.sngHTankyo"
                                    SQLText = SQLText & " From dat_Henshin"
                                    SQLText = SQLText & " WHERE (((dat_Henshin.bytSekkeijyotai)=" & planMode & ")"
                                    SQLText = SQLText & " AND ((dat_Henshin.lngJyunban)=" & CStr(dtDosekiDepView.Rows(i).Item("lngJyunban")) & ")"
                                    SQLText = SQLText & " AND ((dat_Henshin.intKosyuID)=" & CStr(rDosekiDep.Item("intKosyuID")) & ")"
                                    SQLText = SQLText & " AND ((dat_Henshin.intDoshituID)=" & CStr(rDosekiDep.Item("intDoshituID")) & "));"
                                    dtHenshin = OpenRecordset(SQLText, MyDB)
                                    ' If the current point already has a row, an UPDATE is
                                    ' prepared. Otherwise an INSERT creates the row with an empty
                                    ' strHenshin, and its offset is taken as 0. Both statements
                                    ' carry the single @sngHTankyo placeholder filled below.
                                    If dtHenshin.Rows.Count > 0 Then
                                        With dtHenshin.Rows(0)
                                            SQLText = "update dat_Henshin set sngHTankyo=@sngHTankyo "
                                            SQLText = SQLText & " WHERE (((dat_Henshin.bytSekkeijyotai)=" & planMode & ")"
                                            SQLText = SQLText & " AND ((dat_Henshin.lngJyunban)=" & CStr(dtDosekiDepView.Rows(i).Item("lngJyunban")) & ")"
                                            SQLText = SQLText & " AND ((dat_Henshin.intKosyuID)=" & CStr(rDosekiDep.Item("intKosyuID")) & ")"
                                            SQLText = SQLText & " AND ((dat_Henshin.intDoshituID)=" & CStr(rDosekiDep.Item("intDoshituID")) & "));"
                                            tankyo2 = Val(IIf(.Item("strHenshin") = "", 0, .Item("strHenshin")))
                                        End With
                                    Else
                                        SQLText = "insert into dat_Henshin(bytSekkeijyotai,lngJyunban,intKosyuID,intDoshituID,strHenshin,sngHTankyo)"
                                        SQLText += " values(" & planMode & "," & dtDosekiDepView.Rows(i).Item("lngJyunban") & "," & rDosekiDep.Item("intKosyuID") & "," & rDosekiDep.Item("intDoshituID") & "," & "'',@sngHTankyo)"
                                        tankyo2 = 0
                                    End If
                                    dtHenshin.Dispose()
                                    ' The current point's strTankyo is read with Val. Null or
                                    ' empty counts as 0, which makes the result 0.
                                    If IsDBNull(dtDosekiDepView.Rows(i).Item("strTankyo")) OrElse dtDosekiDepView.Rows(i).Item("strTankyo") = "" Then
                                        sngHankei = 0
                                    Else
                                        sngHankei = Val(dtDosekiDepView.Rows(i).Item("strTankyo"))
                                    End If
                                    tankyoam = tankyo1 + tankyo2
                                    If tankyoam <> 0 Then
                                        ' The two offsets are averaged, added to the radius and
                                        ' scaled by strTankyo: offsets 2 and 4, intHankei 300 and
                                        ' strTankyo 50 give (3+300)/300*50 = 50.5. When both
                                        ' offsets are 0, the stored value is 0, not the strTankyo
                                        ' value.
                                        tankyoam = ((tankyoam / 2) + dtDosekiDepView.Rows(i).Item("intHankei")) / dtDosekiDepView.Rows(i).Item("intHankei") * sngHankei
                                    End If
                                    Using UpdateCommand As New OleDbCommand(SQLText, MyDB)
                                        UpdateCommand.Parameters.Add("@sngHTankyo", OleDbType.Single)
                                        ' The value is rounded to two decimals as text before
                                        ' going into the Single parameter, so 50.5 is written as
                                        ' 50.50.
                                        UpdateCommand.Parameters("@sngHTankyo").Value = Format(tankyoam, "0.00")
                                        UpdateCommand.ExecuteNonQuery()
                                    End Using
                                End If
                            End With
                        Next
                    Next
                End If
                dtDosekiDepView.Dispose()
                objFrmKeisan.Label1.Visible = False
                objFrmKeisan.csmeter1.Visible = False
            End If
            dtDosekiDep.Dispose()
        End If

        Return blnReturn
    End Function
    Private Function Check_Henshin() As Boolean
        Dim blnCheck As Boolean
        Dim SQLText As String, dt As DataTable
        blnCheck = True
        ' Looks for points in this plan state whose strHenshin is a nonzero number while their
        ' intHankei is 0. Any such point makes Check_Henshin return False, so HoseiTankyo skips
        ' the correction and the run stops.
        SQLText = "SELECT dat_Sokuten.strSokutenmei" & _
                  "  FROM dat_Henshin INNER JOIN dat_Sokuten ON (dat_Henshin.bytSekkeijyotai = dat_Sokuten.bytSekkeijyotai) AND (dat_Henshin.lngJyunban = dat_Sokuten.lngJyunban)" & _
                  " WHERE (((abs(Val([strHenshin])))>0) AND ((dat_Sokuten.intHankei)=0) AND ((dat_Henshin.bytSekkeijyotai)=" & planMode & "));"
        dt = OpenRecordset(SQLText, MyDB)
        With dt
            If .Rows.Count > 0 Then
                With .Rows(0)
                    ' Only the first matching point is named. A Null name shows as empty brackets.
                    MsgBox("測点名：[" + IIf(IsDBNull(.Item("strSokutenmei")), "", .Item("strSokutenmei")) + "]の" + _
                            vbCr + "　曲線半径が入力されていません。" + _
                            vbCr + "処理を中止します。", MsgBoxStyle.Information)
                    blnCheck = False
                End With
            End If
            .Dispose()
        End With
        dt = Nothing
        Return blnCheck
    End Function
End Class
