' Lets the user pick a point on the longitudinal profile in PicMain and pair it with the later
' point where the cumulative value (sngRuikadoryo) comes back to the same level, then records that
' pairing in dat_JyudanRyuyo_Tmp. Ryuyo_right finds the partner point, draws a horizontal line to
' it, checks overlaps with Chk_Line, asks for a method, and writes the start row, the end row or a
' new virtual point. SetAvgKyori supplies the distance stored with the pairing. Ryuyo_Change only
' edits the method of a pairing that already exists. Both paths share the form field bytRyuyoHou,
' then rebuild data through Change_BDDT and SetRsJyudan before redrawing and re-selecting
' intCurPoint.
Partial Public Class frmJyudanRyuyou
    Inherits System.Windows.Forms.Form

#Region "メンバー定義"


    '測量図ファイルオープンの為の変数

#End Region

    ''' <summary>
    ''' 流用方法を変更します
    ''' </summary>
    Private Sub Ryuyo_Change()
        Try
            Dim rsData As DataRow
            ' Works on the currently selected row of rsJyudan, so intCurPoint must index a loaded
            ' row before this is called.
            rsData = rsJyudan.Rows.Item(Me.intCurPoint)

            ' A method of 0 means no pairing has been set on this row, so nothing happens and no
            ' dialog opens.
            If rsData.Item("bytRyuyoHou") > 0 Then
                Using FRM = New frmJyudanRyuyouModify()
                    With FRM

                        .Ryuyohou = rsData.Item("bytRyuyoHou")
                        .ShowDialog()

                        ' Cancelling leaves both the table and bytRyuyoHou untouched.
                        If .DialogResult = Windows.Forms.DialogResult.Cancel Then
                            Exit Sub
                        End If

                        ' bytRyuyoHou is a form-level field, not a local, and Ryuyo_right writes
                        ' the same field.
                        bytRyuyoHou = .Ryuyohou
                    End With
                End Using


                Dim kahifuku As String
                Dim kakutyou As String

                ' Method 3 is never stored: it is resolved from the stored sngKoutenKyori, e.g.
                ' with intBDmax = 5 a distance of 4.5 becomes 1 and 5.5 becomes 2.
                If bytRyuyoHou = 3 Then
                    If rsData.Item("sngKoutenKyori") <= intBDmax Then
                        bytRyuyoHou = 1
                    Else
                        bytRyuyoHou = 2
                    End If
                End If

                ' strBDZ is kept in step with the method: "B" for method 1 and "D" for every other
                ' value.
                kahifuku = IIf(bytRyuyoHou = 1, "B", "D")
                kakutyou = "update dat_JyudanRyuyo_Tmp"
                kakutyou = kakutyou & " set "
                kakutyou = kakutyou & " bytRyuyoHou=?"
                kakutyou = kakutyou & " ,strBDZ=?"
                kakutyou = kakutyou & " WHERE bytSekkeijyotai=?"
                kakutyou = kakutyou & " AND lngJyunban=?"
                kakutyou = kakutyou & " AND lngZhyouX=?"
                kakutyou = kakutyou & " AND lngZhyouY=?"

                ' OleDb matches "?" placeholders by position, not by name, so the parameters must
                ' be added in exactly the order of the SET and WHERE clauses. The four WHERE
                ' columns identify the single row being edited.
                Using MyCommand As New System.Data.OleDb.OleDbCommand(kakutyou, MyDB)
                    MyCommand.Parameters.AddWithValue("@bytRyuyoHou", CInt(bytRyuyoHou))
                    MyCommand.Parameters.AddWithValue("@strBDZ", kahifuku)
                    MyCommand.Parameters.AddWithValue("@bytSekkeijyotai", rsData.Item("bytSekkeijyotai"))
                    MyCommand.Parameters.AddWithValue("@lngJyunban", rsData.Item("lngJyunban"))
                    MyCommand.Parameters.AddWithValue("@lngZhyouX", rsData.Item("lngZhyouX"))
                    MyCommand.Parameters.AddWithValue("@lngZhyouY", rsData.Item("lngZhyouY"))
                    MyCommand.ExecuteNonQuery()
                End Using

                ' The derived table is rebuilt first, then rsJyudan is reloaded from the database,
                ' so the redraw and the re-selection below see the new method.
                Call Change_BDDT()
                Call SetRsJyudan()
                Call Load_point(intMinZhyouX, intMaxZhyouX, 0)
                '再度同じ点をクリック
                Call PointClick(intCurPoint)
            End If
        Catch ex As Exception
            ' Any failure in the dialog, the update or the refresh calls ends here with a message,
            ' and the user is not told which step failed.
            MsgBox("予期せぬエラーです。" & vbCrLf & "エラーコード：" & Str(Err.Number) & vbCrLf & Err.Description, vbExclamation + vbOKOnly, "エラー")
        End Try
    End Sub


    ''' <summary>
    ''' Returns True when the rows strictly between the two X positions hold as many pairing starts
    ''' (intRyuyoNo1 &gt; 0) as pairing ends (intRyuyoNo2 &gt; 0). For example, one start with no
    ''' matching end gives 1 vs 0 and returns False. When lngX1 &gt;= lngX2, no row qualifies, both
    ''' counts are 0, and the result is True.
    ''' </summary>
    Public Function Chk_Line(ByVal lngX1 As Long, ByVal lngX2 As Long) As Boolean
        Dim str As String
        Dim rsNo1 As DataTable
        Dim rsNo2 As DataTable

        str = "SELECT dat_JyudanRyuyo_Tmp.intRyuyoNo1"
        str = str & " From dat_JyudanRyuyo_Tmp"
        ' The bounds are exclusive, so rows lying exactly on either end position are not counted.
        str = str & " WHERE (((dat_JyudanRyuyo_Tmp.intRyuyoNo1)>0) and (dat_JyudanRyuyo_Tmp.lngZhyouX< " & lngX2 & ") and (dat_JyudanRyuyo_Tmp.lngZhyouX> " & lngX1 & "));"
        rsNo1 = sdmCommon.OpenRecordset(str, Me.MyDB)
        str = "SELECT dat_JyudanRyuyo_Tmp.intRyuyoNo2"
        str = str & " From dat_JyudanRyuyo_Tmp"
        str = str & " WHERE (((dat_JyudanRyuyo_Tmp.intRyuyoNo2)>0) and (dat_JyudanRyuyo_Tmp.lngZhyouX< " & lngX2 & ") and (dat_JyudanRyuyo_Tmp.lngZhyouX> " & lngX1 & "));"
        rsNo2 = sdmCommon.OpenRecordset(str, Me.MyDB)

        ' Only the counts are compared, not which pairing numbers they belong to.
        If rsNo1.Rows.Count = rsNo2.Rows.Count Then
            Chk_Line = True
        Else
            Chk_Line = False
        End If

        rsNo1.Dispose()
        rsNo2.Dispose()

    End Function

    ''' <summary>
    ''' 平均距離を計算します
    ''' </summary>
    Public Function SetAvgKyori(ByVal intbook1 As Integer, ByVal intbook2 As Integer, ByVal lngNewY As Long) As Single
        ' Finds where the horizontal level lngNewY first crosses the profile after row intbook1
        ' and last crosses it before row intbook2, converts each crossing X into a cumulative
        ' distance, and returns the absolute gap rounded to 0.01. The result is 0 when no crossing
        ' follows intbook1.
        Dim rsWork As DataRow
        Dim lngX1 As Long
        Dim lngY1 As Long
        Dim sngCurKyori As Single
        Dim lngWork1 As Long
        Dim lngWork2 As Long
        Dim lngX2 As Long
        Dim lngY2 As Long
        Dim sngWorkKyori As Single
        Dim curKyori As Single
        Dim PrevCurKyori As Single
        Dim lngPrev As Integer
        Dim sngA As Single


        '直線の方程式を計算
        lngPrev = -1

        '前の点を決定(新しいpoint...新しくプロットする点)
        rsWork = rsJyudan.Rows.Item(intbook1)
        ' The scan direction depends on which side of lngNewY the start row lies. It stops at the
        ' first later row on the other side, and that row and the one before it bracket the
        ' crossing.
        If rsWork.Item("lngZhyouY") > lngNewY Then
            '新しい点のY座標は連続している2点の間にあります。
            For intbook1 = intbook1 + 1 To rsJyudan.Rows.Count - 1
                rsWork = rsJyudan.Rows.Item(intbook1)
                If rsWork.Item("lngZhyouY") < lngNewY Then
                    lngPrev = intbook1
                    Exit For
                End If
            Next
        Else
            '新しい点のY座標は連続している2点のY座標より高い位置にあります。
            For intbook1 = intbook1 + 1 To rsJyudan.Rows.Count - 1
                rsWork = rsJyudan.Rows.Item(intbook1)
                If rsWork.Item("lngZhyouY") > lngNewY Then
                    lngPrev = intbook1
                    Exit For
                End If
            Next intbook1
        End If

        ' No crossing was found, so the function returns the default Single value 0.
        If lngPrev = -1 Then
            Exit Function
        End If


        lngX1 = rsWork.Item("lngZhyouX")
        lngY1 = rsWork.Item("lngZhyouY")
        curKyori = rsWork.Item("sngruikakyori")

        ' Row lngPrev - 1 is the last row still on the start side, so the crossing lies on the
        ' segment between it and row lngPrev.
        rsWork = rsJyudan.Rows.Item(lngPrev - 1)
        lngX2 = rsWork.Item("lngZhyouX")
        lngY2 = rsWork.Item("lngZhyouY")
        PrevCurKyori = rsWork.Item("sngruikakyori")

        ' A vertical segment crosses at its own X, so the crossing row's cumulative distance is
        ' used directly.
        If lngX1 = lngX2 Then
            lngWork1 = lngX1
            sngCurKyori = curKyori
        Else
            ' This is the intercept a of y = a + b*x through (X1,Y1) and (X2,Y2). For example,
            ' (200,50) and (100,150) give b = -1 and a = (100*50 - 200*150)/(100-200) = 250.
            sngA = (lngX2 * lngY1 - lngX1 * lngY2) / (lngX2 - lngX1)
            If CDbl((lngY1 - lngY2) / (lngX1 - lngX2)) = 0 Then
                lngWork2 = 0
            Else
                ' Solves a + b*x = lngNewY for x, so x = (lngNewY - a)/b. Continuing the example
                ' with lngNewY = 100 gives (250-100)/-1/-1 = 150. A flat segment gives 0. The
                ' result is stored in a Long, so it is rounded.
                lngWork2 = (sngA - lngNewY) / -1 / CDbl(((lngY1 - lngY2) / (lngX1 - lngX2)))
            End If
            ' Converts the crossing X to a distance using the crossing row's ratio of distance to
            ' X. With sngruikakyori 20 at X 200, x 150 gives 15.00.
            sngCurKyori = Format(lngWork2 * (curKyori / lngX1), "0.00")
        End If

        '次の点を決定
        rsWork = rsJyudan.Rows.Item(intbook2)
        ' Same crossing search for the end side, walking backwards from intbook2 toward row 0, so
        ' the bracketing pair here is lngPrev and lngPrev + 1.
        If rsWork.Item("lngZhyouY") > lngNewY Then
            '新しい点のY座標は連続している2点の間にあります。
            For intbook2 = intbook2 - 1 To 0 Step -1
                rsWork = rsJyudan.Rows.Item(intbook2)
                If rsWork.Item("lngZhyouY") < lngNewY Then
                    lngPrev = intbook2
                    Exit For
                End If
            Next
        Else
            '新しい点のY座標は連続している2点のY座標より高い位置にあります。
            For intbook2 = intbook2 - 1 To 0 Step -1
                rsWork = rsJyudan.Rows.Item(intbook2)
                If rsWork.Item("lngZhyouY") > lngNewY Then
                    lngPrev = intbook2
                    Exit For
                End If
            Next
        End If

        ' rsWork now holds the row where the backward scan stopped.
        lngX1 = rsWork.Item("lngZhyouX")
        lngY1 = rsWork.Item("lngZhyouY")
        curKyori = rsWork.Item("sngruikakyori")

        ' The neighbour after it closes the segment, and its distance is also the fallback used
        ' when X1 is 0.
        rsWork = rsJyudan.Rows.Item(lngPrev + 1)
        lngX2 = rsWork.Item("lngZhyouX")
        lngY2 = rsWork.Item("lngZhyouY")
        PrevCurKyori = rsWork.Item("sngruikakyori")

        If lngX1 = lngX2 Then
            lngWork1 = lngX1
            sngWorkKyori = curKyori
        Else
            ' A crossing row at X 0 cannot give a distance-per-X ratio, so half the neighbour's
            ' cumulative distance is used instead.
            If lngX1 = 0 Then
                sngWorkKyori = PrevCurKyori / 2
            Else


                'y=a1+b1*x
                '直線と直線の交点まで
                sngA = (lngX2 * lngY1 - lngX1 * lngY2) / (lngX2 - lngX1)

                'y=a2+b2*x=-1/b1
                '直線と直線の交点からの水平線上のY座標求める
                If CDbl((lngY1 - lngY2) / (lngX1 - lngX2)) = 0 Then
                    lngWork2 = 0
                Else
                    lngWork2 = (sngA - lngNewY) / -1 / CDbl(((lngY1 - lngY2) / (lngX1 - lngX2)))
                End If

                '深さを求める
                sngWorkKyori = Format(lngWork2 * (curKyori / lngX1), "0.00")
            End If
        End If

        Dim kyori As Single
        ' Format rounds to two decimals and the result is converted back to Single. Taking the
        ' absolute value makes the result independent of which crossing lies further along.
        kyori = Format(Math.Abs(sngWorkKyori - sngCurKyori), "0.00")
        SetAvgKyori = kyori

    End Function

    ''' <summary>
    ''' クリック地点を基に流用方法を設定
    ''' </summary>
    Private Sub Ryuyo_right()
        ' Starting from the selected point, finds the first later point whose sngRuikadoryo
        ' returns to the same value (or the interpolated position where it would), draws the
        ' horizontal link on PicMain, and after confirmation stores the pairing. When the match is
        ' not an exact existing value, a new virtual row is inserted at the interpolated position
        ' to act as the pairing's end.
        Dim objGraphicsimg As Graphics
        objGraphicsimg = AutoGraphics(Me.PicMain, False)
        Dim direction As Boolean

        Dim lngWorkZhyouX2 As Long
        Dim lngWorkZhyouX3 As Integer
        Dim SngWorkRuikaKyori As Single
        Dim SngWorkRuikaKyori2 As Single
        Dim SngWorkRuikaKyori3 As Single
        Dim StartPoint As Point
        Dim ExtPoint As Point
        Dim Multiple As Boolean
        Dim lngDistY As Single
        Dim zhyou1y As Long
        Dim intBegin As Integer  'rsJyudanの添字に仮想点を追加する前の開始添字を格納
        Dim intEnd As Integer    'rsJyudanの添字に仮想点が格納されている最終添字を格納
        Dim kahifuku As String
        Dim AvgKyori As Single

        '既に流用設定済みの場合は流用設定できない
        Dim rsData As DataRow
        rsData = rsJyudan.Rows.Item(Me.intCurPoint)

        ' A row that already starts a pairing is refused, so each point starts at most one
        ' pairing.
        If Val(cvNullToString(rsData.Item("intRyuyoNo1"))) > 0 Then
            MsgBox("既に流用が設定されています。", vbInformation, My.Application.Info.Title)
            Exit Sub
        End If
        ' The selected point's cumulative value is the level every later point is compared
        ' against.
        SngWorkRuikaKyori2 = rsData.Item("sngRuikadoryo")

        ' The last measured point has no following point, so nothing can be paired from it.
        If Me.intCurPoint + 1 > intMaxsoku Then
            Exit Sub
        Else
            intEnd = Me.intCurPoint + 1   ' 仮想点挿入直後のrsJyudanの添字を格納
            Dim rsBackData As DataRow
            rsBackData = rsJyudan.Rows.Item(Me.intCurPoint + 1)
            SngWorkRuikaKyori3 = rsBackData.Item("sngRuikadoryo")

            ' If the next point has the same value, the profile is flat here and the method does
            ' nothing.
            If SngWorkRuikaKyori2 <> SngWorkRuikaKyori3 Then
                intBegin = Me.intCurPoint

                '実線部分の現在の点と流用先の距離の取得
                Dim checkpoint As Long
                ' Finds the first later row that starts a pairing or carries bytFlgCyoten. The
                ' height passed to SetAvgKyori is set to the integer midpoint of that row's Y and
                ' the selected Y. If no such row exists, the height stays 0.
                For i As Integer = Me.intCurPoint + 1 To rsJyudan.Rows.Count - 1
                    rsBackData = rsJyudan.Rows.Item(i)
                    ' Both sides are compared as strings, so a null field becomes "" and does not
                    ' count. A single-digit value such as "5" sorts after "0".
                    If ("" & rsBackData.Item("intRyuyoNo1") > "0" Or "" & rsBackData.Item("bytFlgCyoten") > "0") Then
                        checkpoint = rsBackData.Item("lngZhyouY")
                        If checkpoint + rsData.Item("lngZhyouY") = 0 Then
                            checkpoint = 0
                        Else
                            ' The integer division truncates, e.g. Y values 101 and 200 give 150.
                            checkpoint = (checkpoint + rsData.Item("lngZhyouY")) \ 2
                        End If
                        Exit For
                    End If
                Next i


                '自分と同じ量の地点を前方に探索
                Dim sngKyori As Integer

                sngKyori = -1
                ' If the profile rises after the selected point, the search looks for the first
                ' later value at or below it. If it falls, the search looks for the first value at
                ' or above it. That row is the first one back at or past the selected level.
                For i As Integer = Me.intCurPoint + 1 To rsJyudan.Rows.Count - 1
                    rsBackData = rsJyudan.Rows.Item(i)
                    If SngWorkRuikaKyori2 < SngWorkRuikaKyori3 Then
                        If rsBackData.Item("sngRuikadoryo") <= SngWorkRuikaKyori2 Then
                            sngKyori = i
                            Exit For
                        End If
                    Else
                        If rsBackData.Item("sngRuikadoryo") >= SngWorkRuikaKyori2 Then
                            sngKyori = i
                            Exit For
                        End If
                    End If
                Next i


                ' -1 means the value never returns within rsJyudan, and no pairing is made.
                ' Otherwise intEnd and the average distance are taken from the found row.
                If sngKyori <> -1 Then '自分と流用先が範囲内に存在する場合
                    intEnd = sngKyori   ' 流用先が仮想点挿入直後のrsJyudanの添字を格納

                    '平均距離算出
                    AvgKyori = SetAvgKyori(intBegin, intEnd, checkpoint)

                    ' This X is replaced later by an interpolated X when the found row's value
                    ' does not match exactly.
                    lngWorkZhyouX2 = rsBackData.Item("lngZhyouX")
                    'PicMainにプロット
                    StartPoint = New Point(0, 0)
                    ExtPoint = New Point(0, 0)

                    StartPoint.X = rsData.Item("lngZhyouX")
                    StartPoint.Y = rsData.Item("lngZhyouY")

                    ' An exact match can pair with the found row itself. Otherwise Multiple marks
                    ' that a virtual end point must be inserted.
                    If rsBackData.Item("sngRuikadoryo") = rsData.Item("sngRuikadoryo") Then
                        ExtPoint.X = IIf(rsBackData.Item("lngZhyouX") > intMaxZhyouX, intMaxZhyouX, rsBackData.Item("lngZhyouX"))
                        ExtPoint.Y = rsBackData.Item("lngZhyouY")
                        lngDistY = Format(rsBackData.Item("sngruikakyori") - rsData.Item("sngruikakyori"), "0.00")
                        Multiple = False
                    Else
                        Multiple = True
                        Dim zhyou1kyori As Long
                        Dim zhyou1Ruika As Long
                        Dim zhyou2x As Long
                        Dim zhyou2y As Long
                        Dim zhyou2kyori As Long
                        Dim zhyou2Ruika As Long
                        Dim zhyou3x As Long
                        Dim zhyou3y As Long
                        Dim kyori3 As Single
                        Dim zhyou3Ruika As Long
                        Dim kyori As Long

                        ' Values are held in hundredths as Long, so the interpolation below works
                        ' on integers and is divided by 100 afterwards.
                        zhyou1Ruika = rsData.Item("sngRuikadoryo") * 100
                        zhyou1kyori = rsData.Item("sngruikakyori") * 100
                        zhyou1y = rsData.Item("lngZhyouY")
                        zhyou2Ruika = rsBackData.Item("sngRuikadoryo") * 100
                        zhyou2kyori = rsBackData.Item("sngruikakyori") * 100
                        zhyou3x = rsBackData.Item("lngZhyouX")
                        zhyou3y = rsBackData.Item("lngZhyouY")
                        kyori3 = rsBackData.Item("sngruikakyori")

                        '地点を計算
                        '直線上の座標と現象項目から流用先のy座標を求める
                        rsBackData = rsJyudan.Rows.Item(sngKyori - 1)
                        ' zhyou3Ruika and kyori come from the row just before the match, which
                        ' lies on the other side of the selected level. kyori3 is overwritten with
                        ' that row's distance.
                        zhyou3Ruika = rsBackData.Item("sngRuikadoryo") * 100
                        kyori = rsBackData.Item("sngruikakyori") * 100
                        zhyou2x = rsBackData.Item("lngZhyouX")
                        zhyou2y = rsBackData.Item("lngZhyouY")
                        kyori3 = rsBackData.Item("sngruikakyori")

                        ' When the two rows share an X, the crossing is taken at that X and at the
                        ' earlier row's distance. The direction flag later also marks the matched
                        ' row.
                        If zhyou2x = zhyou3x Then
                            direction = True
                            lngWorkZhyouX2 = zhyou2x
                            SngWorkRuikaKyori = kyori3
                            lngDistY = Format(SngWorkRuikaKyori - rsData.Item("sngruikakyori"), "0.00")
                        Else
                            direction = False
                            Dim ztmp As Single
                            If zhyou2Ruika = zhyou3Ruika Then
                                ztmp = 0
                            Else
                                ' ztmp is the distance change per unit of value between the two
                                ' rows. For example, values 2.00 and 1.00 at distances 10.00 and
                                ' 20.00 give ztmp = (2000-1000)/(100-200) = -10. For a selected
                                ' value of 1.50 the distance becomes (1000 + -10*(150-200))/100 =
                                ' 15.00.
                                ztmp = (zhyou2kyori - kyori) / (zhyou2Ruika - zhyou3Ruika)
                            End If
                            '傾き
                            Dim ytmp As Single
                            If kyori = zhyou2kyori Then
                                ytmp = 0
                            Else
                                ytmp = (zhyou2Ruika - zhyou3Ruika) / (zhyou2kyori - kyori)
                            End If

                            'y=a1+b1*x
                            'X値はy座標(流用先)軸でのX値
                            'Y値はy座標(流用先)軸でのY値
                            SngWorkRuikaKyori = Format(CLng(kyori + ztmp * (zhyou1Ruika - zhyou3Ruika)) / 100, "0.00")
                            lngDistY = Format(SngWorkRuikaKyori - rsData.Item("sngruikakyori"), "0.00")
                            ' Converts the interpolated distance to an X coordinate by scaling it
                            ' linearly with the fixed width 20000 over the MaxKyo to minkyo span.
                            lngWorkZhyouX2 = 20000 / (MaxKyo * 10 - minkyo * 10) * (SngWorkRuikaKyori * 10)
                        End If
                        ExtPoint.X = lngWorkZhyouX2
                    End If

                    ' The drawn end is clamped to the largest X shown, but lngWorkZhyouX2 keeps
                    ' the unclamped value for the checks and the insert.
                    If ExtPoint.X > intMaxZhyouX Then
                        ExtPoint.X = intMaxZhyouX
                    End If

                    ' Both ends go through the same shift, offset and scale used for the plotted
                    ' points. The end Y reuses the start Y, so the line is always horizontal.
                    StartPoint.X = StartPoint.X - intMinZhyouX   ' intMinZhyouX...Xの最小値
                    ExtPoint.X = ExtPoint.X - intMinZhyouX

                    StartPoint.X = (StartPoint.X + PlusX) * ScaleFactorX
                    StartPoint.Y = (StartPoint.Y - intMinZhyouY + PlusY) * ScaleFactorY
                    ExtPoint.X = (ExtPoint.X + PlusX) * ScaleFactorX
                    ExtPoint.Y = StartPoint.Y
                    Using linePen As New Pen(Color.Black)
                        objGraphicsimg.DrawLine(linePen, StartPoint, ExtPoint)
                    End Using


                    Me.Refresh()

                    ' The check runs between the start X and the possibly interpolated end X. An
                    ' unbalanced count only warns the user, and answering No redraws and restores
                    ' the selection without writing anything.
                    If Chk_Line(rsData.Item("lngZhyouX"), lngWorkZhyouX2) = False Then
                        If vbNo = MsgBox("不適当な流用の可能性があります。設定を実行しますか？", vbCritical + vbYesNo + vbQuestion, My.Application.Info.Title) Then
                            Call Load_point(intMinZhyouX, intMaxZhyouX, 0)
                            '再度同じ点をクリック
                            Call PointClick(intCurPoint)
                            Exit Sub
                        End If
                    End If

                    ' The dialog opens on method 3, so confirming without a change lets the
                    ' distance decide the method.
                    Using FRM = New frmJyudanRyuyouModify()
                        With FRM

                            .Ryuyohou = 3
                            .ShowDialog()

                            If .DialogResult = Windows.Forms.DialogResult.Cancel Then
                                Call Load_point(intMinZhyouX, intMaxZhyouX, 0)
                                '再度同じ点をクリック
                                Call PointClick(intCurPoint)
                                Exit Sub
                            End If

                            bytRyuyoHou = .Ryuyohou
                        End With
                    End Using

                    lngDistY = Math.Abs(lngDistY)
                    ' Method 3 is resolved the same way as in Ryuyo_Change, but with this freshly
                    ' computed distance.
                    If bytRyuyoHou = 3 Then

                        If lngDistY <= intBDmax Then
                            bytRyuyoHou = 1
                        Else
                            bytRyuyoHou = 2
                        End If
                    End If

                    '流用先座標を設定
                    lngWorkZhyouX3 = rsData.Item("lngZhyouX") + 1

                    ' "B" for method 1 and "D" otherwise, the same rule Ryuyo_Change applies when
                    ' editing.
                    kahifuku = IIf(bytRyuyoHou = 1, "B", "D")

                    Dim sysSQL As String
                    sysSQL = "update dat_JyudanRyuyo_Tmp"
                    sysSQL = sysSQL & " set intRyuyoNo1=?"
                    sysSQL = sysSQL & " , sngKoutenKyori=?"
                    sysSQL = sysSQL & " , sngRyuAvgKyori=?"
                    sysSQL = sysSQL & " , bytRyuyoHou=?"
                    sysSQL = sysSQL & " , strBDZ=?"

                    sysSQL = sysSQL & " WHERE bytSekkeijyotai=?"
                    sysSQL = sysSQL & " AND lngJyunban=?"
                    sysSQL = sysSQL & " AND lngZhyouX=?"
                    sysSQL = sysSQL & " AND lngZhyouY=?"

                    ' The selected row becomes the start of pairing number intRyucnt + 1, and the
                    ' end row receives the same number in intRyuyoNo2, which is how starts and
                    ' ends are matched. Parameters are positional.
                    Using MyCommand As New System.Data.OleDb.OleDbCommand(sysSQL, MyDB)
                        MyCommand.Parameters.AddWithValue("@intRyuyoNo1", intRyucnt + 1)
                        MyCommand.Parameters.AddWithValue("@sngKoutenKyori", Math.Abs(lngDistY))
                        MyCommand.Parameters.AddWithValue("@sngRyuAvgKyori", AvgKyori)
                        MyCommand.Parameters.AddWithValue("@bytRyuyoHou", CInt(bytRyuyoHou))
                        MyCommand.Parameters.AddWithValue("@strBDZ", kahifuku)
                        MyCommand.Parameters.AddWithValue("@bytSekkeijyotai", rsData.Item("bytSekkeijyotai"))
                        MyCommand.Parameters.AddWithValue("@lngJyunban", rsData.Item("lngJyunban"))
                        MyCommand.Parameters.AddWithValue("@lngZhyouX", rsData.Item("lngZhyouX"))
                        MyCommand.Parameters.AddWithValue("@lngZhyouY", rsData.Item("lngZhyouY"))
                        MyCommand.ExecuteNonQuery()
                    End Using

                    If Multiple Then
                        lngWorkZhyouX3 = lngWorkZhyouX2 - 1

                        ' The virtual row takes the selected point's Y and cumulative value at the
                        ' interpolated X and distance, with lngJyunban 0 and bytSokutenKubun 2.
                        ' The seven parameters fill the "?" placeholders in column order.
                        sysSQL = "INSERT INTO dat_JyudanRyuyo_Tmp("
                        sysSQL = sysSQL & "bytSekkeijyotai,lngJyunban,strsokutenmei,lngZhyouX,lngZhyouY,sngruikakyori,sngRuikadoryo,intRyuyoNo1,intRyuyoNo2,bytSokutenKubun,strBDZ) "
                        sysSQL = sysSQL & " VALUES("

                        sysSQL = sysSQL & "?,0" & ",'仮想点',"
                        sysSQL = sysSQL & "?,?,?"
                        sysSQL = sysSQL & ",?,0,?"
                        sysSQL = sysSQL & ",2,?"
                        sysSQL = sysSQL & ")"

                        Using MyCommand As New System.Data.OleDb.OleDbCommand(sysSQL, MyDB)
                            MyCommand.Parameters.AddWithValue("@bytSekkeijyotai", CInt(sdmCommon.planMode))
                            MyCommand.Parameters.AddWithValue("@lngZhyouX", lngWorkZhyouX2)
                            MyCommand.Parameters.AddWithValue("@lngZhyouY", zhyou1y)
                            MyCommand.Parameters.AddWithValue("@sngruikakyori", SngWorkRuikaKyori)
                            MyCommand.Parameters.AddWithValue("@sngRuikadoryo", SngWorkRuikaKyori2)
                            MyCommand.Parameters.AddWithValue("@intRyuyoNo2", intRyucnt + 1)
                            MyCommand.Parameters.AddWithValue("@strBDZ", kahifuku)
                            MyCommand.ExecuteNonQuery()
                        End Using

                        '新しく追加した仮想点の座標がintMaxZhyouXより小さかった場合
                        'intEndPointを一つ伸ばす
                        If lngWorkZhyouX2 <= intMaxZhyouX Then
                            ' Only a virtual point that lands inside the visible X range extends
                            ' intEndPoint.
                            intEndPoint = intEndPoint + 1
                        End If


                        rsBackData = rsJyudan.Rows.Item(intEnd)
                        ' The matched row is marked with bytSokutenKubun 3 when the crossing came
                        ' from a shared X, or when the interpolated distance equals that row's own
                        ' distance.
                        If direction Or rsBackData.Item("sngruikakyori") = SngWorkRuikaKyori Then
                            sysSQL = "update dat_JyudanRyuyo_Tmp"
                            sysSQL = sysSQL & " set bytSokutenKubun=3"
                            sysSQL = sysSQL & " WHERE bytSekkeijyotai=?"
                            sysSQL = sysSQL & " AND lngJyunban=?"
                            sysSQL = sysSQL & " AND lngZhyouX=?"
                            sysSQL = sysSQL & " AND lngZhyouY=?"

                            Using MyCommand As New System.Data.OleDb.OleDbCommand(sysSQL, MyDB)
                                MyCommand.Parameters.AddWithValue("@bytSekkeijyotai", rsBackData.Item("bytSekkeijyotai"))
                                MyCommand.Parameters.AddWithValue("@lngJyunban", rsBackData.Item("lngJyunban"))
                                MyCommand.Parameters.AddWithValue("@lngZhyouX", rsBackData.Item("lngZhyouX"))
                                MyCommand.Parameters.AddWithValue("@lngZhyouY", rsBackData.Item("lngZhyouY"))
                                MyCommand.ExecuteNonQuery()
                            End Using
                        End If
                    Else

                        ' Exact match: no row is inserted, and the found row itself becomes the
                        ' end of the pairing.
                        sysSQL = "update dat_JyudanRyuyo_Tmp"
                        sysSQL = sysSQL & " set intRyuyoNo2=?"
                        sysSQL = sysSQL & " , strBDZ=?"
                        sysSQL = sysSQL & " WHERE bytSekkeijyotai=?"
                        sysSQL = sysSQL & " AND lngJyunban=?"
                        sysSQL = sysSQL & " AND lngZhyouX=?"
                        sysSQL = sysSQL & " AND lngZhyouY=?"

                        ' rsBackData here is still the matched row found by the forward search, so
                        ' its four key columns pick out that single row.
                        Using MyCommand As New System.Data.OleDb.OleDbCommand(sysSQL, MyDB)
                            MyCommand.Parameters.AddWithValue("@intRyuyoNo2", intRyucnt + 1)
                            MyCommand.Parameters.AddWithValue("@strBDZ", kahifuku)
                            MyCommand.Parameters.AddWithValue("@bytSekkeijyotai", rsBackData.Item("bytSekkeijyotai"))
                            MyCommand.Parameters.AddWithValue("@lngJyunban", rsBackData.Item("lngJyunban"))
                            MyCommand.Parameters.AddWithValue("@lngZhyouX", rsBackData.Item("lngZhyouX"))
                            MyCommand.Parameters.AddWithValue("@lngZhyouY", rsBackData.Item("lngZhyouY"))
                            MyCommand.ExecuteNonQuery()
                        End Using
                    End If

                    '深さ、幅員テーブルを更新
                    Call Change_BDDT()

                    '測点情報を更新
                    Call SetRsJyudan()

                    '現在の点をクリック
                    Call Load_point(intMinZhyouX, intMaxZhyouX, 0)
                    '再度同じ点をクリック
                    Call PointClick(intCurPoint)
                End If
            End If
        End If

    End Sub

End Class
