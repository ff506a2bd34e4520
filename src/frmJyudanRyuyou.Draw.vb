' Draws and edits pairings between points of the dat_JyudanRyuyo_Tmp table. A row carrying number
' n in a start column (bytPush1 or intRyuyoNo1) is joined to the row carrying the same n in the
' matching end column (bytPush2 or intRyuyoNo2). Draw_Line plots those pairs on the existing
' PicMain bitmap, clipped to the intMin/intMax coordinate window and scaled by PlusX/PlusY and
' ScaleFactorX/ScaleFactorY. PointClick moves the highlighted label in LblPoints, whose indexes
' match row indexes of rsJyudan, and Chk_RYUYO walks rsJyudan to test whether neighbouring
' pairings line up. The cancel routines rewrite the table with SQL, then call SetRsJyudan and
' Load_point so that rsJyudan and the labels reflect the changed rows.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Partial Public Class frmJyudanRyuyou
    Inherits System.Windows.Forms.Form

#Region "メンバー変数定義"

#End Region

#Region "ローカル変数定義"
    '---------------------------------------------------------------------------
    ' 説明：データテーブル&レコードセット
    '__________________

#End Region

    ''' <summary>
    ''' Draws two passes of connecting lines. The first pass draws green dotted lines for
    ''' bytPush1/bytPush2 pairs, and the second draws solid lines labelled with their number for
    ''' intRyuyoNo1/intRyuyoNo2 pairs. In each pass a start row with number n is matched by key
    ''' lookup to the end row holding n.
    ''' </summary>
    Private Sub Draw_Line()
        ' False keeps the current PicMain image, so lines are drawn over what is already plotted;
        ' that image must already exist for Graphics.FromImage to succeed.
        Dim ngr As Graphics = AutoGraphics(PicMain, False)
        Dim rsPush1 As DataTable
        Dim rsPush2 As DataTable
        Dim x1 As Integer
        Dim x2 As Integer
        '--------------------
        '片押さえデータの取得
        '--------------------
        rsPush1 = OpenRecordset("SELECT dat_JyudanRyuyo_Tmp.bytPush1, dat_JyudanRyuyo_Tmp.lngZhyouX, dat_JyudanRyuyo_Tmp.lngZhyouY" & _
               " From dat_JyudanRyuyo_Tmp" & _
               " WHERE (((dat_JyudanRyuyo_Tmp.bytPush1)>0));", MyDB)
        rsPush2 = OpenRecordset("SELECT dat_JyudanRyuyo_Tmp.bytPush2, dat_JyudanRyuyo_Tmp.lngZhyouX, dat_JyudanRyuyo_Tmp.lngZhyouY" & _
               " From dat_JyudanRyuyo_Tmp" & _
               " WHERE (((dat_JyudanRyuyo_Tmp.bytPush2)>0));", MyDB)
        ' Making the end-number column the primary key lets Rows.Find match by number; setting it
        ' throws if two end rows share a number.
        rsPush2.PrimaryKey = {rsPush2.Columns("bytpush2")}
        Dim pen As Pen = New Pen(Color.Green)
        pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        For Each drowPush1 As DataRow In rsPush1.Rows
            Dim drowPush2 As DataRow = rsPush2.Rows.Find(drowPush1("bytPush1"))
            If drowPush2 IsNot Nothing AndAlso Not drowPush2.IsNull(0) Then
                ' The start X is clamped up to the left edge and the end X down to the right edge.
                ' Example: with a window of 100..500, a start at 80 and an end at 600 give x1=100
                ' and x2=500.
                If drowPush1("lngZhyouX") < intMinZhyouX Then
                    x1 = intMinZhyouX
                Else
                    x1 = drowPush1("lngZhyouX")
                End If

                If drowPush2("lngZhyouX") > intMaxZhyouX Then
                    x2 = intMaxZhyouX
                Else
                    x2 = drowPush2("lngZhyouX")
                End If
                ' A pair is skipped when it lies wholly left or right of the window, or when its
                ' start Y is outside the Y range. The end Y is not tested, so a drawn line can run
                ' past the window vertically.
                If x1 > intMaxZhyouX Or x2 < intMinZhyouX Or _
                  (drowPush1("lngZhyouY") < intMinZhyouY) Or (drowPush1("lngZhyouY") > intMaxZhyouY) Then

                Else
                    ' Shifting by intMinZhyouX makes the left edge zero. Continuing the example,
                    ' x1=0 and x2=400 are plotted at (0+PlusX)*ScaleFactorX and
                    ' (400+PlusX)*ScaleFactorX.
                    x1 = x1 - intMinZhyouX
                    x2 = x2 - intMinZhyouX
                    ngr.DrawLine(pen, (x1 + PlusX) * ScaleFactorX, (drowPush1("lngZhyouY") - intMinZhyouY + PlusY) * ScaleFactorY, (x2 + PlusX) * ScaleFactorX, (drowPush2("lngZhyouY") - intMinZhyouY + PlusY) * ScaleFactorY)
                End If
            End If
        Next
        '--------------------
        '横展張データの取得
        '--------------------
        rsPush1 = OpenRecordset("SELECT dat_JyudanRyuyo_Tmp.intRyuyoNo1, dat_JyudanRyuyo_Tmp.lngZhyouX, dat_JyudanRyuyo_Tmp.lngZhyouY, dat_JyudanRyuyo_Tmp.bytRyuyohou" & _
             " From dat_JyudanRyuyo_Tmp" & _
             " WHERE (((dat_JyudanRyuyo_Tmp.intRyuyoNo1)>0));", MyDB)
        rsPush2 = OpenRecordset("SELECT dat_JyudanRyuyo_Tmp.intRyuyoNo2, dat_JyudanRyuyo_Tmp.lngZhyouX, dat_JyudanRyuyo_Tmp.lngZhyouY" & _
                  " From dat_JyudanRyuyo_Tmp" & _
                  " WHERE (((dat_JyudanRyuyo_Tmp.intRyuyoNo2)>0));", MyDB)
        ' Same lookup as the first pass, now keyed on intRyuyoNo2.
        rsPush2.PrimaryKey = {rsPush2.Columns("intRyuyoNo2")}
        For Each drowPush1 As DataRow In rsPush1.Rows
            Dim drowPush2 As DataRow = rsPush2.Rows.Find(drowPush1("intRyuyoNo1"))
            If drowPush2 IsNot Nothing AndAlso Not drowPush2.IsNull(0) Then
                If drowPush1("lngZhyouX") < intMinZhyouX Then
                    x1 = intMinZhyouX
                Else
                    x1 = drowPush1("lngZhyouX")
                End If

                If drowPush2("lngZhyouX") > intMaxZhyouX Then
                    x2 = intMaxZhyouX
                Else
                    x2 = drowPush2("lngZhyouX")
                End If
                If x1 > intMaxZhyouX Or x2 < intMinZhyouX Or _
                   (drowPush1("lngZhyouY") < intMinZhyouY) Or (drowPush1("lngZhyouY") > intMaxZhyouY) Then

                Else
                    x1 = x1 - intMinZhyouX
                    x2 = x2 - intMinZhyouX
                    ' A bytRyuyoHou of 1 selects JYU_Blue; any other value, including 0, selects
                    ' JYU_RED.
                    Dim bColor As Color = IIf(drowPush1("bytRyuyoHou") = CByte(1), JYU_Blue, JYU_RED)
                    ngr.DrawLine(New Pen(bColor), (x1 + PlusX) * ScaleFactorX, (drowPush1("lngZhyouY") - intMinZhyouY + PlusY) * ScaleFactorY, (x2 + PlusX) * ScaleFactorX, (drowPush2("lngZhyouY") - intMinZhyouY + PlusY) * ScaleFactorY)
                    ' The number is written at the start point with its Y offset by -PlusY/2
                    ' instead of the line's +PlusY, so the text sits 1.5*PlusY units, before
                    ' scaling, above the line start.
                    TextRenderer.DrawText(ngr, drowPush1("intRyuyoNo1"), New Font("ＭＳ 明朝", 10), New Point((x1 + PlusX) * ScaleFactorX, (drowPush1("lngZhyouY") - intMinZhyouY - PlusY / 2) * ScaleFactorY), Color.Black)
                End If
            End If
        Next
        ' intRyucnt counts every row that has an intRyuyoNo1 number, including pairs that were
        ' skipped or had no end row.
        intRyucnt = rsPush1.Rows.Count
    End Sub
    ''' <summary>
    ''' Load stops with jyudanRyuyo_ABORT set when LOAD_TmpTable fails, so FormInitialize and the
    ''' first point load run only after the temporary table is filled.
    ''' </summary>
    Private Sub frmJyudanRyuyou_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        sdmCommon.drowPlanMode(lblSJ) ' modeの表示/非表示
        sdmCommon.WindowPOsi(Me)
        If Not LOAD_TmpTable() Then
            jyudanRyuyo_ABORT = True
            Exit Sub
        End If

        FormInitialize()
        ' Row 0 is then selected, but only if it passes the test in PointClick.
        Load_point(0, 0, 0)
        PointClick(0)
        ' Only direct children of pnlBtns whose type is exactly Button get the PreviewKeyDown
        ' handler; nested controls and Button subclasses are left out.
        For Each btn As Control In pnlBtns.Controls
            If btn.GetType Is GetType(Button) Then
                AddHandler btn.PreviewKeyDown, AddressOf SubPreviewKeyDown

            End If
        Next

    End Sub
    ''' <summary>
    ''' With blnReset the picture box gets a fresh blank bitmap as wide as its own client area but
    ''' as tall as the form's client area; without it the existing image is reused.
    ''' </summary>
    Public Function AutoGraphics(ByVal picSource As PictureBox, Optional ByVal blnReset As Boolean = True) As Graphics
        If blnReset Then picSource.Image = New Bitmap(picSource.ClientRectangle.Width, Me.ClientRectangle.Height)
        Return Graphics.FromImage(picSource.Image)
    End Function
    ''' <summary>
    ''' The label bitmap is created once and kept, so repeated calls draw on the same image.
    ''' </summary>
    Public Function AutoGraphics2(ByVal picSource As Label) As Graphics
        If picSource.Image Is Nothing Then picSource.Image = New Bitmap(picSource.ClientRectangle.Width, Me.ClientRectangle.Height)
        Return Graphics.FromImage(picSource.Image)
    End Function

    ''' <summary>
    ''' Returns a 15 by 100 pixel bitmap with the text running from bottom to top; text longer than
    ''' 100 pixels or taller than 15 is cut off at the bitmap edge.
    ''' </summary>
    Private Function GetRotatoTextImage(ByVal Strtext As String) As Bitmap

        Dim strText_Bit As New Bitmap(15, 100)

        'BitmapからGraphicsオブジェクトを作成する
        Dim strtext_gra As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(strText_Bit)

        'Graphicsオブジェクトの変換行列をリセットする
        strtext_gra.ResetTransform()

        '文字列を回転する
        strtext_gra.TranslateTransform(0, 100)
        ' Moving the origin to the bottom-left corner and then rotating by -90 degrees points the
        ' drawing x axis upward, so text drawn at 0,0 starts at the bottom edge.
        strtext_gra.RotateTransform(-90.0F)


        strtext_gra.DrawString(Strtext, New Font("ＭＳ 明朝", 10), Brushes.Black, 0, 0)

        Return strText_Bit

    End Function


    Private Sub frmJyudanRyuyou_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The parent form's MainMenu1 is hidden and shown again, and IsLoad becomes True only
        ' here, after Load has finished and the form is visible.
        frmMother.MainMenu1.Visible = False
        frmMother.MainMenu1.Visible = True
        IsLoad = True
    End Sub
    Private Sub frmJyudanRyuyou_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub
    Private Sub LblPoints_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The label's Tag holds its row index in rsJyudan. Option Strict Off lets the Tag object
        ' convert to Integer, and the conversion fails at run time if the Tag is not numeric.
        Dim Index As Integer = CType(sender, Label).Tag
        PointClick(Index)

    End Sub
    Private Sub frmJyudanRyuyou_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        ' After a resize, the same start and end range is reloaded in mode 1 and the current point
        ' is selected again.
        Load_point(intJyunbanSt, intJyunbanEn, 1)
        PointClick(intCurPoint)
    End Sub
    Private Sub btn_nextpage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_nextpage.Click
        PageofNext()
        PicMain.Focus()
    End Sub
    Private Sub btn_prevPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_prevPage.Click
        PageofPrevious()
        PicMain.Focus()
    End Sub

    Private Sub btnHani_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHani.Click
        ' The range dialog opens with the current start and end. Load_point runs only when the
        ' dialog closes with OK, using the values read back from it.
        Using frm As New frmJyuset()
            With frm
                .StSokuten = intJyunbanSt
                .EndSokuten = intJyunbanEn
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    Load_point(.StSokuten, .EndSokuten, 1)
                End If
            End With
        End Using
        PicMain.Focus()
    End Sub
    ''' <summary>
    ''' Highlights point Index with a filled blue ● label and restores the previously selected label
    ''' to ○ in its own colour.
    ''' </summary>
    Public Sub PointClick(ByVal Index As Integer)
        Try
            Dim drowCurJyudan As DataRow = rsJyudan.Rows(Index)

            ' The move happens only for points with an empty or null strBDZ or with a pairing
            ' number. The number tests compare strings: "" & 12 gives "12", which is greater than
            ' "0", while a 0 or a null gives "0" or "" and fails.
            If ("" & drowCurJyudan("strBDZ") = "") Or IsDBNull(drowCurJyudan("strBDZ")) Or ("" & drowCurJyudan("intRyuyoNo1")) > "0" Or ("" & drowCurJyudan("intRyuyoNo2")) > "0" Then
                Dim drowPrevJyudan As DataRow

                If (intCurPoint >= intStartPoint) And (intCurPoint <= intEndPoint) Then
                    drowPrevJyudan = rsJyudan.Rows(intCurPoint)
                    ' The old label's colour comes from strBDZ: B gives JYU_Blue, D gives JYU_RED
                    ' and anything else gives JYU_BLACK. It is restored only when intCurPoint is
                    ' inside intStartPoint..intEndPoint.
                    LblPoints(intCurPoint).ForeColor = IIf(("" & drowPrevJyudan("strBDZ") = "B"), JYU_Blue, IIf(("" & drowPrevJyudan("strBDZ") = "D"), JYU_RED, JYU_BLACK))
                    LblPoints(intCurPoint).Text = "○"
                End If
                ' Index is clamped to the visible range. For a range of 10..40, Index 5 selects 10
                ' and Index 55 selects 40.
                Select Case Index
                    Case Is < intStartPoint
                        intCurPoint = intStartPoint
                    Case Is > intEndPoint
                        intCurPoint = intEndPoint
                    Case Else
                        intCurPoint = Index
                End Select
                LblPoints(intCurPoint).BringToFront()
                LblPoints(intCurPoint).ForeColor = JYU_Blue
                LblPoints(intCurPoint).Text = "●"

                Set_PointInfo(Index)
            End If
        Catch ex As Exception
            ' Any failure, such as an Index past the end of rsJyudan, is shown in a message box
            ' with the error number and text, and the method then returns.
            MsgBox("予期せぬエラーです。" & vbCrLf & "エラーコード：" & Str(Err.Number) & vbCrLf & Err.Description, MsgBoxStyle.Exclamation, "エラー")
        End Try
    End Sub
    ''' <summary>
    ''' Returns False as soon as a pairing is found whose neighbours do not line up, and True when
    ''' every number passes, including when there are none. Numbers are taken in order of lngZhyouX.
    ''' For each one, the nearest row after its start row that starts a pairing or is flagged by
    ''' bytFlgCyoten is compared with the nearest such row before its end row.
    ''' </summary>
    Function Chk_RYUYO() As Boolean
        'if ryuyo no gyakujunnnihanndan surumade kakuninn
        Dim rsPush As DataTable
        Dim rsPush2 As DataRow
        Dim Ryuyo_NO As Integer
        Dim Ryuyo_NO1 As Integer
        Dim Ryuyo_NO2 As Integer
        Dim idx As Integer
        Dim iHanni As Long
        '--------------------
        '片押さえデータの取得
        '--------------------
        rsPush = OpenRecordset("SELECT dat_JyudanRyuyo_Tmp.intRyuyoNo1" & _
                               " From dat_JyudanRyuyo_Tmp" & _
                               " WHERE (((dat_JyudanRyuyo_Tmp.intRyuyoNo1)>0))" & _
                               " ORDER BY dat_JyudanRyuyo_Tmp.lngZhyouX", MyDB)
        ' Reading row 0 here requires rsJyudan to hold at least one row.
        rsPush2 = rsJyudan.Rows(0)
        For Each rw As DataRow In rsPush.Rows
            Dim kasane_FLG As Boolean

            kasane_FLG = False


            ' Finds the first rsJyudan row whose intRyuyoNo1 equals this number; a number with no
            ' such row is skipped.
            For idx = 0 To rsJyudan.Rows.Count - 1
                rsPush2 = rsJyudan.Rows(idx)
                If "" & rsPush2("intRyuyoNo1") = "" & rw("intRyuyoNo1") Then
                    Ryuyo_NO = idx
                    kasane_FLG = True
                    Exit For
                End If
            Next

            If kasane_FLG = True Then
                kasane_FLG = False
                ' Scans forward for the next row that starts another pairing or has bytFlgCyoten
                ' set; if there is none, the number passes.
                For idx = Ryuyo_NO + 1 To rsJyudan.Rows.Count - 1
                    rsPush2 = rsJyudan.Rows(idx)
                    If ("" & rsPush2("intRyuyoNo1") > "0") Or ("" & rsPush2("bytFlgCyoten") > "0") Then
                        Ryuyo_NO = idx
                        kasane_FLG = True
                        Exit For
                    End If
                Next
                If kasane_FLG = True Then
                    Select Case True
                        ' Case order matters: a row that both starts a pairing and is flagged
                        ' takes this branch. This first test compares strings, as in PointClick.
                        Case ("" & rsPush2("intRyuyoNo1") > "0")
                            Ryuyo_NO1 = CType(rsPush2("intRyuyoNo1"), Integer)
                            iHanni = rsPush2("lngZhyouY")
                            ' The number and Y of the next start are kept. The end row for the
                            ' current number is then found and scanned backward for the nearest
                            ' row that ends a pairing or is flagged.
                            For idx = 0 To rsJyudan.Rows.Count - 1
                                rsPush2 = rsJyudan.Rows(idx)
                                If "" & rsPush2("intRyuyoNo2") = "" & rw("intRyuyoNo1") Then
                                    Ryuyo_NO = idx
                                    Exit For
                                End If
                            Next
                            For idx = Ryuyo_NO - 1 To 0 Step -1
                                rsPush2 = rsJyudan.Rows(idx)
                                If ("" & rsPush2("intRyuyoNo2") > "0") Or ("" & rsPush2("bytFlgCyoten") > "0") Then
                                    Ryuyo_NO = idx
                                    kasane_FLG = True
                                    Exit For
                                End If
                            Next
                            ' The check fails when that backward row is not at the same lngZhyouY
                            ' as the forward one. Example: a next start at Y 120 and a previous
                            ' end at Y 118 return False.
                            If iHanni <> rsPush2("lngZhyouY") Then
                                Chk_RYUYO = False
                                Exit Function
                            Else
                                Ryuyo_NO2 = CInt(Val("" & rsPush2("intRyuyoNo2")))
                                ' The numbers differ, so the chain is followed: find the row whose
                                ' intRyuyoNo2 is the current number and take its intRyuyoNo1.
                                ' Reaching Ryuyo_NO2, or finding no such row, passes. A zero or
                                ' empty intRyuyoNo1 leaves the loop and fails.
                                If Ryuyo_NO1 <> Ryuyo_NO2 Then
                                    'do loop no 1 dankai
                                    Do
                                        kasane_FLG = False

                                        For idx = 0 To rsJyudan.Rows.Count - 1
                                            rsPush2 = rsJyudan.Rows(idx)
                                            If ("" & rsPush2("intRyuyoNo2")) = CStr(Ryuyo_NO1) & "" Then
                                                Ryuyo_NO = idx
                                                kasane_FLG = True
                                                Exit For
                                            End If
                                        Next
                                        If kasane_FLG = True Then
                                            Ryuyo_NO1 = CInt(Val("" & rsPush2("intRyuyoNo1")))
                                            If Ryuyo_NO1 > 0 Then
                                                If Ryuyo_NO1 <> Ryuyo_NO2 Then
                                                Else
                                                    GoTo L0
                                                End If
                                            Else
                                                Exit Do
                                            End If
                                        Else
                                            GoTo L0
                                        End If
                                    Loop
                                    'LOOP END

                                    Chk_RYUYO = False
                                    Exit Function
                                End If
                            End If

                        ' For a flagged row the comparison uses lngJyunban instead of Y: the row
                        ' found going forward and the row found going backward must have the same
                        ' lngJyunban, with a null counted as 0.
                        Case rsPush2("bytflgcyoten") > 0
                            iHanni = rsPush2("lngJyunban")
                            For idx = 0 To rsJyudan.Rows.Count - 1
                                rsPush2 = rsJyudan.Rows(idx)
                                If "" & rsPush2("intRyuyoNo2") = "" & rw("intRyuyoNo1") Then
                                    Ryuyo_NO = idx
                                    Exit For
                                End If
                            Next
                            For idx = Ryuyo_NO - 1 To 0 Step -1
                                rsPush2 = rsJyudan.Rows(idx)
                                If ("" & rsPush2("intRyuyoNo2") > "0") Or ("" & rsPush2("bytFlgCyoten") > "0") Then
                                    Ryuyo_NO = idx
                                    kasane_FLG = True
                                    Exit For
                                End If
                            Next
                            If iHanni <> IIf(IsDBNull(rsPush2("lngJyunban")), 0, rsPush2("lngJyunban")) Then
                                Chk_RYUYO = False
                                Exit Function
                            End If
                    End Select
                End If
            End If
L0:
        Next
        ' Reached only when every number has passed or been skipped.
        Chk_RYUYO = True
    End Function
    ''' <summary>
    ''' Removes the pairing whose number is the current point's intRyuyoNo1, then renumbers the
    ''' rest. A current point holding 0 does nothing, and a null number cannot be converted by CType
    ''' and throws.
    ''' </summary>
    Private Sub RyuyoCancel()
        Dim Ryuyo_NO As Integer
        Dim strSQL As String
        Dim drowJyudan As DataRow

        drowJyudan = rsJyudan.Rows(intCurPoint)
        Ryuyo_NO = CType(drowJyudan("intRyuyoNo1"), Integer)
        If Ryuyo_NO > 0 Then
            ' Rows of bytSokutenKubun 2 that belong only to this pairing are deleted first, with
            ' one statement for each end. These deletes must run before intRyuyoNo1 is zeroed
            ' below, or their filters would no longer find the rows.
            strSQL = "Delete dat_JyudanRyuyo_Tmp.bytSokutenKubun"
            strSQL = strSQL & " From dat_JyudanRyuyo_Tmp"
            strSQL = strSQL & " WHERE (dat_JyudanRyuyo_Tmp.bytSokutenKubun=2) and ((intRyuyoNo2=0) or (intRyuyoNo2 is null)) and (intRyuyoNo1=" & Ryuyo_NO & ");"
            Using cm As New OleDbCommand(strSQL, MyDB)
                cm.ExecuteNonQuery()
            End Using

            strSQL = "Delete dat_JyudanRyuyo_Tmp.bytSokutenKubun"
            strSQL = strSQL & " From dat_JyudanRyuyo_Tmp"
            strSQL = strSQL & " WHERE (dat_JyudanRyuyo_Tmp.bytSokutenKubun=2) and ((intRyuyoNo1=0) or (intRyuyoNo1 is null)) and (intRyuyoNo2=" & Ryuyo_NO & ");"
            Using cm As New OleDbCommand(strSQL, MyDB)
                cm.ExecuteNonQuery()
            End Using

            strSQL = "update dat_JyudanRyuyo_Tmp"
            strSQL = strSQL & " set "
            strSQL = strSQL & " sngRyuAvgKyori=0"
            strSQL = strSQL & " ,bytRyuyoHou=0"
            strSQL = strSQL & " ,intRyuyoNo1=0"
            ' Whether sngKoutenKyori is zeroed depends on the current point's bytSokutenKubun, and
            ' the choice applies to every row this statement updates.
            If drowJyudan("bytSokutenKubun") <> 1 Then
                strSQL = strSQL & " ,sngKoutenKyori=0"
            End If

            strSQL = strSQL & " WHERE intRyuyoNo1=" & Ryuyo_NO

            Using cm As New OleDbCommand(strSQL, MyDB)
                cm.ExecuteNonQuery()
            End Using

            strSQL = "update dat_JyudanRyuyo_Tmp"
            strSQL = strSQL & " set "
            strSQL = strSQL & " intRyuyoNo2=0"
            strSQL = strSQL & " WHERE intRyuyoNo2=" & Ryuyo_NO
            Using cm As New OleDbCommand(strSQL, MyDB)
                cm.ExecuteNonQuery()
            End Using

            ' Numbers above n shift down by one so that numbering stays contiguous: with 1, 2, 3
            ' and n = 2, the old 3 becomes 2. Clearing n above must happen first, or the
            ' renumbered rows would be cleared as well.
            strSQL = "UPDATE dat_JyudanRyuyo_Tmp SET dat_JyudanRyuyo_Tmp.intRyuyoNo1 = intRyuyoNo1-1"
            strSQL = strSQL & " WHERE (((dat_JyudanRyuyo_Tmp.intRyuyoNo1)>" & Ryuyo_NO & "));"
            Using cm As New OleDbCommand(strSQL, MyDB)
                cm.ExecuteNonQuery()
            End Using

            strSQL = "UPDATE dat_JyudanRyuyo_Tmp SET dat_JyudanRyuyo_Tmp.intRyuyoNo2 = intRyuyoNo2-1"
            strSQL = strSQL & " WHERE (((dat_JyudanRyuyo_Tmp.intRyuyoNo2)>" & Ryuyo_NO & "));"
            Using cm As New OleDbCommand(strSQL, MyDB)
                cm.ExecuteNonQuery()
            End Using

            ' After the table changes, Change_BDDT runs, rsJyudan is rebuilt and the points are
            ' reloaded before intCurPoint is selected again, so the labels match the new rows.
            Change_BDDT()
            SetRsJyudan()
            Load_point(intMinZhyouX, intMaxZhyouX, 0)

            PointClick(intCurPoint)
        End If
    End Sub
    ''' <summary>
    ''' Clears every pairing at once. All bytSokutenKubun 2 rows are deleted, the pairing fields and
    ''' strBDZ are blanked in every row, and sngKoutenKyori is zeroed except on kubun 1 rows.
    ''' </summary>
    Private Sub RyuyoAllCancel()
        Dim strSQL As String

        Try
            strSQL = "Delete dat_JyudanRyuyo_Tmp.bytSokutenKubun"
            strSQL = strSQL & " From dat_JyudanRyuyo_Tmp"
            strSQL = strSQL & " WHERE (((dat_JyudanRyuyo_Tmp.bytSokutenKubun)=2));"
            Using com As New OleDbCommand(strSQL, MyDB)
                com.ExecuteNonQuery()
            End Using

            strSQL = "UPDATE dat_JyudanRyuyo_Tmp SET bytRyuyohou = 0, intRyuyoNo1 = 0, intRyuyoNo2 = 0, strBDZ = '', sngRyuAvgKyori = 0"
            Using com As New OleDbCommand(strSQL, MyDB)
                com.ExecuteNonQuery()
            End Using

            strSQL = "UPDATE dat_JyudanRyuyo_Tmp SET dat_JyudanRyuyo_Tmp.sngKoutenKyori = 0"
            strSQL = strSQL & " WHERE (((dat_JyudanRyuyo_Tmp.bytSokutenKubun)<>1));"
            Using com As New OleDbCommand(strSQL, MyDB)
                com.ExecuteNonQuery()
            End Using

            ' Unlike RyuyoCancel, this does not call Change_BDDT; strBDZ has already been blanked
            ' by the update above. Any failure shows the same message box as PointClick.
            SetRsJyudan()
            Load_point(intMinZhyouX, intMaxZhyouX, 0)
            PointClick(intCurPoint)
        Catch ex As Exception
            MsgBox("予期せぬエラーです。" & vbCrLf & "エラーコード：" & Str(Err.Number) & vbCrLf & Err.Description, MsgBoxStyle.Exclamation, "エラー")
        End Try
    End Sub

End Class
