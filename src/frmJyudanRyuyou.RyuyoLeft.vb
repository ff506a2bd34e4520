' Links the selected row of rsJyudan to an earlier row: Ryuyo_Left searches backwards for a row at
' or across the selected row's sngRuikadoryo, draws a horizontal line to it on PicMain, asks the
' user to confirm and pick a method, then writes the link to dat_JyudanRyuyo_Tmp. When no existing
' row sits at that sngRuikadoryo, it inserts an interpolated row. A link is a shared number,
' stored as intRyuyoNo2 on the selected row and as intRyuyoNo1 on the other end. Change_BDDT then
' rebuilds every row's strBDZ from all links, using Set_RyuyoJyokyo for the X range between the
' two ends. SaveData copies the temporary table into dat_JyudanRyuyo.
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Public Class frmJyudanRyuyou
    Inherits System.Windows.Forms.Form

    'フォーム上の変数

    Sub Ryuyo_Left()
        Dim g As Graphics = AutoGraphics(PicMain, False)
        Dim x1 As Long
        Dim y1 As Long
        Dim x2 As Long
        Dim lngIDO As Long
        Dim Yobi As Single
        Dim AvgKyori As Single
        Dim k3 As Single
        Dim blnIsHokan As Boolean
        Dim blnChk As Boolean
        Dim zhyouY1 As Long
        Dim bytRyuyoHouWork As Byte

        Dim drCopy As DataRow
        drCopy = rsJyudan.Rows(intCurPoint)

        ' A row that already has intRyuyoNo2 is the target end of a link, and it can hold only
        ' one.
        If VB.Val(sdmCommon2.cvNullToString(drCopy("intRyuyoNo2"))) > 0 Then
            MsgBox("既に流用が設定されています。", MsgBoxStyle.Information, My.Application.Info.Title)
            Exit Sub
        End If
        ' Yobi holds the selected row's sngRuikadoryo; the searches below compare other rows
        ' against this value.
        Yobi = drCopy("sngRuikadoryo") '流用深度取り得
        Dim dr As DataRow

        Dim i As Integer
        Dim PlusBDplace As Integer
        Dim sngCYuPlace As Single
        Dim findPoint As Integer
        Dim NextPoint As Integer

        ' The selected row needs index 2 or higher; indexes 0 and 1 return here without a message.
        If intCurPoint - 1 <= 0 Then
            Exit Sub
        End If

        dr = rsJyudan.Rows(intCurPoint - 1)
        PlusBDplace = intCurPoint - 1

        sngCYuPlace = dr("sngRuikadoryo")

        ' If the row just before has the same sngRuikadoryo, nothing is drawn or written.
        If Yobi = sngCYuPlace Then
            Exit Sub
        End If

        NextPoint = intCurPoint

        ' Finds the nearest earlier row that is already a link target or has bytFlgCyoten above
        ' "0" (compared as text), and takes the integer mean of its lngZhyouY and the selected
        ' row's Y; for example 120 and 81 give 201 \ 2 = 100. If no such row exists, zhyouY1 stays
        ' 0. The value is used only as an argument to SetAvgKyori.
        For i = intCurPoint - 1 To 0 Step -1 '前の行
            dr = rsJyudan.Rows(i)

            If dr("intRyuyoNo2") > 0 Or "" & dr("bytFlgCyoten") > "0" Then
                zhyouY1 = dr("lngZhyouY")

                If (zhyouY1 + drCopy("lngZhyouY")) = 0 Then
                    zhyouY1 = 0
                Else
                    zhyouY1 = (zhyouY1 + drCopy("lngZhyouY")) \ 2
                End If

                Exit For
            End If
        Next

        ' The search direction depends on the preceding row. If sngCYuPlace is above Yobi, the
        ' first earlier row with sngRuikadoryo <= Yobi is taken; otherwise the first with
        ' sngRuikadoryo >= Yobi is taken. Example: Yobi 3.0 with rows 2.0, 2.5, 3.5 going back
        ' picks the 3.5 row.
        findPoint = -1
        '矢印深度より流用点の深度が小さくてかつ一番大きい
        For i = intCurPoint - 1 To 0 Step -1 '前の行
            dr = rsJyudan.Rows(i)

            ' Inside this branch the loop always continues or exits, so the test below runs only
            ' when Yobi is greater than sngCYuPlace.
            If Yobi < sngCYuPlace Then
                If dr("sngRuikadoryo") > Yobi Then
                    Continue For
                Else
                    findPoint = i
                    Exit For
                End If
            End If
            If dr("sngRuikadoryo") >= Yobi Then
                findPoint = i
                Exit For
            End If
        Next
        ' If no earlier row crosses Yobi, the method returns before anything is drawn.
        If findPoint = -1 Then
            Exit Sub
        End If

        PlusBDplace = findPoint

        AvgKyori = SetAvgKyori(PlusBDplace, NextPoint, zhyouY1)

        Dim p2 As Point, p1 As Point
        Dim sngShaft As Single
        ' Exit For left dr on the row at findPoint; x1 is its X unless interpolation replaces it
        ' below.
        x1 = dr("lngZhyouX") '流用位置
        p1 = New Point(0, 0)
        p2 = New Point(0, 0)

        ' p1 is the selected point in data coordinates.
        p1.X = drCopy("lngZhyouX")
        p1.Y = drCopy("lngZhyouY")

        ' On an exact depth match, the link goes to the existing row. The line ends at that row's
        ' X, raised to intMinZhyouX if lower, and sngShaft is the sngruikakyori difference rounded
        ' to two decimals. No row is inserted.
        If dr("sngRuikadoryo") = drCopy("sngRuikadoryo") Then
            p2.X = IIf(dr("lngZhyouX") < intMinZhyouX, intMinZhyouX, dr("lngZhyouX"))
            p2.Y = dr("lngZhyouY")
            sngShaft = Format(dr("sngruikakyori") - drCopy("sngruikakyori"), "0.00")
            blnIsHokan = False
        Else
            ' Otherwise a new row will be inserted at Yobi. Depths and distances are scaled by 100
            ' into Long values, so the interpolation works in hundredths.
            blnIsHokan = True
            Dim lngFromDo As Long
            Dim lngToDo As Long, lngToKyori As Long
            Dim lngNextDo As Long, lngNextKyori As Long
            Dim k4 As Single

            lngFromDo = drCopy("sngRuikadoryo") * 100
            y1 = drCopy("lngZhyouY")
            lngToDo = dr("sngRuikadoryo") * 100
            lngToKyori = dr("sngruikakyori") * 100
            x2 = dr("lngZhyouX")

            '流用掘進座標の次の点を取得
            dr = rsJyudan.Rows(findPoint + 1)
            ' From here, dr refers to the row after findPoint, the neighbour toward the selected
            ' row; the bytSokutenKubun update after the insert acts on this row, not on the one at
            ' findPoint.
            lngNextDo = dr("sngRuikadoryo") * 100
            lngNextKyori = dr("sngruikakyori") * 100
            lngIDO = dr("lngZhyouX")
            k4 = dr("sngruikakyori")

            ' When both rows share an X, the new point copies that X and the neighbour's
            ' sngruikakyori directly.
            If lngIDO = x2 Then '流用掘進点と下位の点が同じx座標値なら
                blnChk = True
                x1 = lngIDO
                k3 = k4
                sngShaft = Format(k3 - drCopy("sngruikakyori"), "0.00")
            Else '流用掘進点の座標を推定する
                blnChk = False

                Dim DK1DK2 As Single '傾き tan45 1 tan135 -1
                ' Linear interpolation of distance against depth between the two rows; equal
                ' depths give slope 0 instead of a division by zero. Example: depths 1.00 and 3.00
                ' with distances 5.00 and 9.00 give slope 2, so Yobi 2.00 yields k3 = (500 + 2 *
                ' 100) / 100 = 7.00.
                If lngNextDo = lngToDo Then
                    DK1DK2 = 0
                Else
                    DK1DK2 = (lngNextKyori - lngToKyori) / (lngNextDo - lngToDo)
                End If
                k3 = Format(CLng(lngToKyori + DK1DK2 * (lngFromDo - lngToDo)) / 100, "0.00")
                sngShaft = Format(k3 - drCopy("sngruikakyori"), "0.00")
                ' The interpolated distance becomes an X value as 20000 * k3 / (MaxKyo - minkyo).
                x1 = 20000 / (MaxKyo * 10 - minkyo * 10) * (k3 * 10)
            End If
            p2.X = x1
        End If
        ' Keeps the end point from falling left of intMinZhyouX before the shift below.
        If p2.X < intMinZhyouX Then
            p2.X = intMinZhyouX
        End If

        ' Converts data coordinates to picture coordinates: subtract the minimum, add the
        ' PlusX/PlusY margin, then multiply by the scale factor. p2 reuses p1's Y, so the line is
        ' always horizontal.
        p1.X = p1.X - intMinZhyouX
        p2.X = p2.X - intMinZhyouX
        p1.X = (p1.X + PlusX) * ScaleFactorX
        p1.Y = (p1.Y - intMinZhyouY + PlusY) * ScaleFactorY
        p2.X = (p2.X + PlusX) * ScaleFactorX
        p2.Y = p1.Y

        Using pen As New Pen(Color.Black)
            g.DrawLine(pen, p1, p2)
        End Using
        Me.Refresh()

        ' If Chk_Line rejects the pair of X values and the user answers No, the points are
        ' reloaded, the selection is restored and nothing is written.
        If Chk_Line(x1, drCopy("lngZhyouX")) = False Then
            If MsgBoxResult.No = MsgBox("不適当な流用の可能性があります。設定を実行しますか？", MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, My.Application.Info.Title) Then
                Load_point(intMinZhyouX, intMaxZhyouX, 0)
                PointClick(intCurPoint)
                Exit Sub
            End If
        End If

        ' The dialog starts at method 3. On Cancel, the display is reset as above and nothing is
        ' written; otherwise the chosen method is kept in bytRyuyoHou.
        Using frmModify As New frmJyudanRyuyouModify
            With frmModify
                .Ryuyohou = 3
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.Cancel Then
                    Load_point(intMinZhyouX, intMaxZhyouX, 0)
                    PointClick(intCurPoint)
                    Exit Sub
                End If
                bytRyuyoHou = .Ryuyohou
            End With
        End Using

        sngShaft = Math.Abs(sngShaft)
        bytRyuyoHouWork = bytRyuyoHou


        ' Method 3 is resolved by the absolute sngShaft: up to intBDmax becomes 1, anything above
        ' becomes 2.
        If bytRyuyoHouWork = 3 Then
            If sngShaft <= intBDmax Then
                bytRyuyoHou = 1
            Else
                bytRyuyoHou = 2
            End If
        End If


        Dim bd As String
        Dim sqlstr As String

        ' Method 1 is stored as "B" in strBDZ, and any other method as "D".
        bd = IIf(bytRyuyoHou = 1, "B", "D")

        sqlstr = "update dat_JyudanRyuyo_Tmp"
        sqlstr = sqlstr & " set intRyuyoNo2=?"
        sqlstr = sqlstr & " , strBDZ=?"
        sqlstr = sqlstr & " WHERE bytSekkeijyotai=?"
        sqlstr = sqlstr & " AND lngJyunban=?"
        sqlstr = sqlstr & " AND lngZhyouX=?"
        sqlstr = sqlstr & " AND lngZhyouY=?"

        ' OleDb binds "?" placeholders by position, so the AddWithValue calls must follow the
        ' placeholder order; the names do not matter. The selected row becomes the link's target
        ' with number intRyucnt + 1.
        Using dbCommand As New System.Data.OleDb.OleDbCommand(sqlstr, MyDB)
            dbCommand.Parameters.AddWithValue("intRyuyoNo2", intRyucnt + 1)
            dbCommand.Parameters.AddWithValue("strBDZ", bd)
            dbCommand.Parameters.AddWithValue("bytSekkeijyotai", drCopy("bytSekkeijyotai"))
            dbCommand.Parameters.AddWithValue("lngJyunban", drCopy("lngJyunban"))
            dbCommand.Parameters.AddWithValue("lngZhyouX", drCopy("lngZhyouX"))
            dbCommand.Parameters.AddWithValue("lngZhyouY", drCopy("lngZhyouY"))
            dbCommand.ExecuteNonQuery()
        End Using

        If blnIsHokan Then
            ' The new row has lngJyunban 0, bytSokutenKubun 2 and the fixed name '仮想点'. It carries
            ' the link number in intRyuyoNo1 and takes the selected row's Y together with the
            ' interpolated X, distance and Yobi.
            sqlstr = "INSERT INTO dat_JyudanRyuyo_Tmp(bytSekkeijyotai,lngJyunban,strsokutenmei,lngZhyouX,lngZhyouY,sngruikakyori,sngRuikadoryo,intRyuyoNo1,intRyuyoNo2,bytSokutenKubun,strBDZ "
            sqlstr = sqlstr & " ,sngKoutenKyori,sngRyuAvgKyori,bytRyuyoHou)"
            sqlstr = sqlstr & " VALUES(?,0,'仮想点',?,?,?,?,?,0,2,?,?,?,?)"

            Using dbCommand As New System.Data.OleDb.OleDbCommand(sqlstr, MyDB)
                dbCommand.Parameters.AddWithValue("bytSekkeijyotai", CInt(sdmCommon.planMode))
                dbCommand.Parameters.AddWithValue("lngZhyouX", CInt(x1))
                dbCommand.Parameters.AddWithValue("lngZhyouY", CInt(y1))
                dbCommand.Parameters.AddWithValue("sngruikakyori", k3)
                dbCommand.Parameters.AddWithValue("sngRuikadoryo", Yobi)
                dbCommand.Parameters.AddWithValue("intRyuyoNo1", intRyucnt + 1)
                dbCommand.Parameters.AddWithValue("strBDZ", bd)
                dbCommand.Parameters.AddWithValue("sngKoutenKyori", Math.Abs(sngShaft))
                dbCommand.Parameters.AddWithValue("sngRyuAvgKyori", AvgKyori)
                dbCommand.Parameters.AddWithValue("bytRyuyoHou", bytRyuyoHou)
                dbCommand.ExecuteNonQuery()
            End Using
            ' Both indexes move up by one to account for the row just inserted before the table is
            ' reloaded.
            intCurPoint = intCurPoint + 1
            intEndPoint = intEndPoint + 1


            ' The neighbour row gets bytSokutenKubun 3 when the new point matches its distance.
            ' This is certain when both rows share an X, because k3 was copied from the neighbour,
            ' and otherwise happens only if the interpolation lands exactly on its sngruikakyori.
            If blnChk = True Or dr("sngruikakyori") = k3 Then
                sqlstr = "update dat_JyudanRyuyo_Tmp"
                sqlstr = sqlstr & " set bytSokutenKubun=3"
                sqlstr = sqlstr & " WHERE bytSekkeijyotai=?"
                sqlstr = sqlstr & " AND lngJyunban=?"
                sqlstr = sqlstr & " AND lngZhyouX=?"
                sqlstr = sqlstr & " AND lngZhyouY=?"

                Using dbCommand As New System.Data.OleDb.OleDbCommand(sqlstr, MyDB)
                    dbCommand.Parameters.AddWithValue("bytSekkeijyotai", dr("bytSekkeijyotai"))
                    dbCommand.Parameters.AddWithValue("lngJyunban", dr("lngJyunban"))
                    dbCommand.Parameters.AddWithValue("lngZhyouX", dr("lngZhyouX"))
                    dbCommand.Parameters.AddWithValue("lngZhyouY", dr("lngZhyouY"))
                    dbCommand.ExecuteNonQuery()
                End Using
            End If
        Else
            ' Without interpolation, dr was not moved, so the existing row at findPoint becomes
            ' the link's source.
            sqlstr = "update dat_JyudanRyuyo_Tmp"
            sqlstr = sqlstr & " set intRyuyoNo1=?"
            sqlstr = sqlstr & " , sngKoutenKyori=?"
            sqlstr = sqlstr & " , sngRyuAvgKyori=?"
            sqlstr = sqlstr & " , bytRyuyoHou=?"
            sqlstr = sqlstr & " , strBDZ=?"
            sqlstr = sqlstr & " WHERE bytSekkeijyotai=?"
            sqlstr = sqlstr & " AND lngJyunban=?"
            sqlstr = sqlstr & " AND lngZhyouX=?"
            sqlstr = sqlstr & " AND lngZhyouY=?"

            Using dbCommand As New System.Data.OleDb.OleDbCommand(sqlstr, MyDB)
                dbCommand.Parameters.AddWithValue("intRyuyoNo1", intRyucnt + 1)
                dbCommand.Parameters.AddWithValue("sngKoutenKyori", Math.Abs(sngShaft))
                dbCommand.Parameters.AddWithValue("sngRyuAvgKyori", AvgKyori)
                dbCommand.Parameters.AddWithValue("bytRyuyoHou", bytRyuyoHou)
                dbCommand.Parameters.AddWithValue("strBDZ", bd)
                dbCommand.Parameters.AddWithValue("bytSekkeijyotai", dr("bytSekkeijyotai"))
                dbCommand.Parameters.AddWithValue("lngJyunban", dr("lngJyunban"))
                dbCommand.Parameters.AddWithValue("lngZhyouX", dr("lngZhyouX"))
                dbCommand.Parameters.AddWithValue("lngZhyouY", dr("lngZhyouY"))
                dbCommand.ExecuteNonQuery()
            End Using
        End If

        ' strBDZ is rebuilt in the table first; only then is rsJyudan re-read and the picture
        ' redrawn from it.
        Change_BDDT()
        SetRsJyudan()  'レコードセットを取得しなおす
        Load_point(intMinZhyouX, intMaxZhyouX, 0)
        PointClick(intCurPoint)

    End Sub

    ''' <summary>
    ''' Sets strBDZ on every row whose lngZhyouX lies in the inclusive range intFromX to intToX;
    ''' Nothing is written as an empty string. If intFromX exceeds intToX, BETWEEN matches no rows.
    ''' Returns True on success; on any exception it shows the error and returns False.
    ''' </summary>
    Private Function Set_RyuyoJyokyo(ByVal intFromX As Integer, ByVal intToX As Integer, ByVal strBD As String) As Boolean
        Set_RyuyoJyokyo = False
        Try
            Dim SQL As String
            SQL = "UPDATE dat_JyudanRyuyo_Tmp SET dat_JyudanRyuyo_Tmp.strBDZ = ?"
            SQL = SQL & " WHERE (((dat_JyudanRyuyo_Tmp.lngZhyouX) Between ? And ?))"
            Using dbCommand As New System.Data.OleDb.OleDbCommand(SQL, MyDB)
                dbCommand.Parameters.AddWithValue("strBDZ", If(strBD, ""))
                dbCommand.Parameters.AddWithValue("intFromX", intFromX)
                dbCommand.Parameters.AddWithValue("intToX", intToX)
                dbCommand.ExecuteNonQuery()
            End Using
            Set_RyuyoJyokyo = True
        Catch ex As Exception
            MsgBox("予期せぬエラーです。" & vbCrLf & "エラーコード：" & Str(Err.Number) & vbCrLf & Err.Description, MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OKOnly, "エラー")
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds strBDZ for the whole table from scratch: every row is cleared, then each link is
    ''' applied again.
    ''' </summary>
    Private Sub Change_BDDT()
        Dim Sql As String
        Sql = "UPDATE dat_JyudanRyuyo_Tmp SET dat_JyudanRyuyo_Tmp.strBDZ = ''"

        Using dbCommand As New System.Data.OleDb.OleDbCommand(Sql, MyDB)
            dbCommand.ExecuteNonQuery()
        End Using

        Sql = "SELECT dat_JyudanRyuyo_Tmp.intRyuyoNo1, dat_JyudanRyuyo_Tmp.lngZhyouX, dat_JyudanRyuyo_Tmp.bytRyuyohou, dat_JyudanRyuyo_Tmp.strBDZ"
        Sql = Sql & " From dat_JyudanRyuyo_Tmp"
        Sql = Sql & " WHERE (((dat_JyudanRyuyo_Tmp.intRyuyoNo1)>0))"
        Sql = Sql & " ORDER BY dat_JyudanRyuyo_Tmp.intRyuyoNo1"
        Dim drFrom As DataTable = sdmCommon.OpenRecordset(Sql, MyDB)
        ' The key on intRyuyoNo1 lets each target find its source with Rows.Find; setting it
        ' throws if two rows share a source number.
        drFrom.PrimaryKey = New DataColumn() {drFrom.Columns("intRyuyoNo1")}

        Sql = "SELECT dat_JyudanRyuyo_Tmp.intRyuyoNo2, dat_JyudanRyuyo_Tmp.lngZhyouX, dat_JyudanRyuyo_Tmp.strBDZ"
        Sql = Sql & " From dat_JyudanRyuyo_Tmp"
        Sql = Sql & " WHERE (((dat_JyudanRyuyo_Tmp.intRyuyoNo2)>0))"
        ' Targets are processed by descending X. Where the ranges of several links overlap, the
        ' link processed later, the one with the smaller target X, leaves its mark.
        Sql = Sql & " ORDER BY dat_JyudanRyuyo_Tmp.lngZhyouX DESC"
        Dim dtTo As DataTable = sdmCommon.OpenRecordset(Sql, MyDB)

        For Each drTo As DataRow In dtTo.Rows
            Dim dr As DataRow = drFrom.Rows.Find(drTo("intRyuyoNo2"))
            Dim bytBD As String
            ' The mark comes from the source row's bytRyuyoHou: 1 gives "B", anything else gives
            ' "D".
            bytBD = IIf(dr("bytRyuyoHou") = 1, "B", "D")
            ' Marks the strip strictly between the two ends; for example, source X 100 and target
            ' X 500 marks X 101 to 499. Both end rows are then marked by link number.
            Set_RyuyoJyokyo(dr("lngZhyouX") + 1, drTo("lngZhyouX") - 1, bytBD)

            Sql = "UPDATE dat_JyudanRyuyo_Tmp SET dat_JyudanRyuyo_Tmp.strBDZ = ?"
            Sql = Sql & " WHERE (intRyuyoNo1=?"
            Sql = Sql & " or intRyuyoNo2=?)"

            Dim flg流用 As Boolean
            Using dbCommand As New System.Data.OleDb.OleDbCommand(Sql, MyDB)
                dbCommand.Parameters.AddWithValue("strBDZ", bytBD)
                dbCommand.Parameters.AddWithValue("intRyuyoNo1", drTo("intRyuyoNo2"))
                dbCommand.Parameters.AddWithValue("intRyuyoNo2", drTo("intRyuyoNo2"))
                dbCommand.ExecuteNonQuery()
            End Using
            flg流用 = False

            Sql = "SELECT dat_JyudanRyuyo_tmp.*"
            Sql = Sql & " From dat_JyudanRyuyo_tmp"
            Sql = Sql & " Where lngZhyouX=" & dr("lngZhyouX")
            ' Rows sharing the source's X are walked in bytSokutenKubun, then lngJyunban order.
            ' Every row after the source row gets the mark, while rows before it keep what they
            ' had. A single row at that X is left alone.
            Sql = Sql & " ORDER BY dat_JyudanRyuyo_Tmp.bytSokutenKubun, dat_JyudanRyuyo_tmp.lngJyunban"

            Using drAt As DataTable = sdmCommon.OpenRecordset(Sql, MyDB)
                If drAt.Rows.Count > 1 Then
                    For Each dr1 As DataRow In drAt.Rows
                        If flg流用 Then
                            Sql = "update dat_JyudanRyuyo_Tmp"
                            Sql = Sql & " set strBDZ=?"
                            Sql = Sql & " WHERE bytSekkeijyotai=?"
                            Sql = Sql & " AND lngJyunban=?"
                            Sql = Sql & " AND lngZhyouX=?"
                            Sql = Sql & " AND lngZhyouY=?"

                            Using dbCommand As New System.Data.OleDb.OleDbCommand(Sql, MyDB)
                                dbCommand.Parameters.AddWithValue("strBDZ", bytBD)
                                dbCommand.Parameters.AddWithValue("bytSekkeijyotai", dr1("bytSekkeijyotai"))
                                dbCommand.Parameters.AddWithValue("lngJyunban", dr1("lngJyunban"))
                                dbCommand.Parameters.AddWithValue("lngZhyouX", dr1("lngZhyouX"))
                                dbCommand.Parameters.AddWithValue("lngZhyouY", dr1("lngZhyouY"))
                                dbCommand.ExecuteNonQuery()
                            End Using
                        End If
                        If dr1("intRyuyoNo1") = drTo("intRyuyoNo2") Then
                            flg流用 = True
                        End If
                    Next
                End If
            End Using


            ' The flag is reset so the walk at the target's X starts unmarked.
            flg流用 = False

            Sql = "SELECT dat_JyudanRyuyo_tmp.*"
            Sql = Sql & " From dat_JyudanRyuyo_tmp"
            Sql = Sql & " Where lngZhyouX=" & drTo("lngZhyouX")
            ' At the target's X the sort is reversed, so the rows marked are those after the
            ' target row in descending bytSokutenKubun/lngJyunban order.
            Sql = Sql & " ORDER BY dat_JyudanRyuyo_Tmp.bytSokutenKubun DESC, dat_JyudanRyuyo_tmp.lngJyunban DESC"

            Using drAt As DataTable = sdmCommon.OpenRecordset(Sql, MyDB)
                If drAt.Rows.Count > 1 Then
                    For Each dr1 As DataRow In drAt.Rows
                        If flg流用 Then
                            Sql = "update dat_JyudanRyuyo_Tmp"
                            Sql = Sql & " set strBDZ=?"
                            Sql = Sql & " WHERE bytSekkeijyotai=?"
                            Sql = Sql & " AND lngJyunban=?"
                            Sql = Sql & " AND lngZhyouX=?"
                            Sql = Sql & " AND lngZhyouY=?"

                            Using dbCommand As New System.Data.OleDb.OleDbCommand(Sql, MyDB)
                                dbCommand.Parameters.AddWithValue("strBDZ", bytBD)
                                dbCommand.Parameters.AddWithValue("bytSekkeijyotai", dr1("bytSekkeijyotai"))
                                dbCommand.Parameters.AddWithValue("lngJyunban", dr1("lngJyunban"))
                                dbCommand.Parameters.AddWithValue("lngZhyouX", dr1("lngZhyouX"))
                                dbCommand.Parameters.AddWithValue("lngZhyouY", dr1("lngZhyouY"))
                                dbCommand.ExecuteNonQuery()
                            End Using
                        End If
                        If dr1("intRyuyoNo2") = drTo("intRyuyoNo2") Then
                            flg流用 = True
                        End If
                    Next
                End If
            End Using
        Next

    End Sub
    ''' <summary>
    ''' Replaces the saved rows for the current planMode: it deletes them from dat_JyudanRyuyo, then
    ''' appends every row of dat_JyudanRyuyo_Tmp. SELECT * relies on both tables having the same
    ''' column layout. Errors from either step are shown in a message box and not rethrown.
    ''' </summary>
    Public Sub SaveData()

        Try
            Dim Sql As String
            Sql = "Delete dat_JyudanRyuyo.bytSekkeijyotai"
            Sql = Sql & " From dat_JyudanRyuyo"
            Sql = Sql & " WHERE (((dat_JyudanRyuyo.bytSekkeijyotai)= ?));"

            Using dbCommand As New System.Data.OleDb.OleDbCommand(Sql, MyDB)
                dbCommand.Parameters.AddWithValue("bytSekkeijyotai", CInt(sdmCommon.planMode))
                dbCommand.ExecuteNonQuery()
            End Using

            Sql = "INSERT INTO dat_JyudanRyuyo"
            Sql = Sql & " SELECT dat_JyudanRyuyo_Tmp.*"
            Sql = Sql & " FROM dat_JyudanRyuyo_Tmp;"

            Using dbCommand As New System.Data.OleDb.OleDbCommand(Sql, MyDB)
                dbCommand.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            MsgBox("予期せぬエラーです。" & vbCrLf & "エラーコード：" & Str(Err.Number) & vbCrLf & Err.Description, MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OKOnly, "エラー")
        End Try
    End Sub

End Class
