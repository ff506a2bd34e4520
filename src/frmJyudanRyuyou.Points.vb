' Draws one window of the rsJyudan profile on PicMain and pages that window backward or forward
' along the cumulative distance column sngRuikaKyori. PageofPrevious and PageofNext turn the
' current window into a lngZhyouX range and pass it to Load_point. Load_point reads the bounds of
' that range from dat_JyudanRyuyo_tmp, rebuilds the point labels, and draws the line and the axis
' labels. It then rewrites intStartPoint, intEndPoint, sngKyori (the window's distance width) and
' intMaxsoku, which the paging methods read on their next call.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Collections.Generic
Imports System.Data

Imports System.Data.OleDb

Partial Public Class frmJyudanRyuyou

	Inherits Form

	' 前のページ
	Private Sub PageofPrevious()

		With rsJyudan
			' A start index of 0 means the window already begins at the first row, so there is
			' nothing earlier to show.
			If intStartPoint <> 0 Then

				' If stepping back by one window width would reach distance zero or below, the
				' page snaps to the first row. For example, with a width of 300 and a previous row
				' at 250, 250 - 300 = -50, so the first branch runs.
				If .Rows(intStartPoint - 1).Item("sngruikakyori") - sngKyori <= 0 Then

					intMinZhyouX = .Rows(0).Item("lngZhyouX")
					For i As Integer = 1 To .Rows.Count - 1

						' The page ends at the last row that is still within sngKyori of the
						' start.
						If .Rows(i).Item("sngRuikaKyori") > sngKyori Then
							intMaxZhyouX = .Rows(i - 1).Item("lngZhyouX")
							intEndPoint = i + 1
							Exit For
						End If
					Next

				Else
					intMaxZhyouX = .Rows(intStartPoint - 1).Item("lngZhyouX")
					intEndPoint = intStartPoint
					' Otherwise the new page ends just before the current start and reaches back
					' one width. For example, 900 - 300 = 600, so the first row at distance 600 or
					' more becomes the new start.
					Dim sngKyori1 As Single = .Rows(intStartPoint - 1).Item("sngruikakyori") - sngKyori
					For i As Integer = 1 To .Rows.Count - 1

						If .Rows(i).Item("sngRuikaKyori") >= sngKyori1 Then
							intMinZhyouX = .Rows(i).Item("lngZhyouX")
							intStartPoint = i
							Exit For
						End If
					Next

				End If
				' Load_point recomputes intStartPoint, intEndPoint and sngKyori from this X range,
				' so the values set above are only provisional.
				Load_point(intMinZhyouX, intMaxZhyouX)
			End If
		End With

	End Sub

	'次のページです。
	Private Sub PageofNext()
		With rsJyudan
			' intMaxsoku is the last row index left by Load_point. Once the window ends there,
			' there is no next page.
			If intEndPoint <> intMaxsoku Then

				intMinZhyouX = .Rows(intEndPoint).Item("lngZhyouX")

				Dim sngKyori1 As Single = .Rows(intEndPoint).Item("sngruikakyori") + sngKyori

				' If a full width past the current end would overshoot the last row, the page is
				' anchored to the last row instead. Its start is pulled back by one width so the
				' final page keeps the same span.
				If sngKyori1 > .Rows(.Rows.Count - 1).Item("sngruikakyori") Then
					intMaxZhyouX = .Rows(.Rows.Count - 1).Item("lngZhyouX")
					sngKyori1 = .Rows(.Rows.Count - 1).Item("sngruikakyori") - sngKyori
					For i As Integer = 0 To intEndPoint
						If .Rows(i).Item("sngRuikaKyori") >= sngKyori1 Then
							intMinZhyouX = .Rows(i).Item("lngZhyouX")
							Exit For
						End If
					Next
				Else
					' The backward scan picks the furthest row whose distance still fits within
					' the target.
					For i As Integer = .Rows.Count - 1 To intEndPoint Step -1
						If .Rows(i).Item("sngRuikaKyori") <= sngKyori1 Then
							intMaxZhyouX = .Rows(i).Item("lngZhyouX")
							Exit For

						End If
					Next
				End If

				Load_point(intMinZhyouX, intMaxZhyouX)

			End If
		End With

	End Sub
	''' <summary>
	''' intKubun = 0 treats the bounds as a lngZhyouX range, and both bounds at 0 selects the first
	''' 300 distance units. Any other intKubun treats the bounds as a lngJyunban range.
	''' </summary>
	Sub Load_point(ByVal intKaishi As Integer, ByVal intOwari As Integer, Optional ByVal intKubun As Integer = 0)
		Dim rs As DataTable

		Dim strSQL As String

		' Old labels are unhooked and disposed together with their fonts before the array is
		' rebuilt, so repeated paging does not accumulate handlers or GDI objects.
		If LblPoints IsNot Nothing Then
			For Each lbl As Label In LblPoints
				If lbl IsNot Nothing Then
					Dim fntOld As Font = lbl.Font
					RemoveHandler lbl.Click, AddressOf LblPoints_Click
					ToolTip1.SetToolTip(lbl, Nothing)
					lbl.Dispose()
					fntOld.Dispose()
				End If
			Next
		End If
		ReDim LblPoints(rsJyudan.Rows.Count)
		Dim i As Integer
		PicMain.Controls.Clear()

		Dim gra1 As Graphics = AutoGraphics(PicMain, True)
		Dim gra2 As Graphics = AutoGraphics(PictureBox1, True)

		strSQL = "SELECT Max(dat_JyudanRyuyo_tmp.sngRuikaDoryo) AS MaxDoryo, Min(dat_JyudanRyuyo_tmp.sngRuikaDoryo) AS MinDoryo, Max([dat_JyudanRyuyo_tmp].[lngZhyouX]) AS MaxZhyoX, Min([dat_JyudanRyuyo_tmp].[lngZhyouX]) AS MinZhyoX, Max([dat_JyudanRyuyo_tmp].[lngZhyouY]) AS MaxZhyoY, Min([dat_JyudanRyuyo_tmp].[lngZhyouY]) AS MinZhyoY,Min(lngJyunban) as stJyunban,Max(lngJyunban) as enJyunban"


		strSQL = strSQL & " From dat_JyudanRyuyo_tmp"
		If intKubun = 0 Then
			If intKaishi <> 0 Or intOwari <> 0 Then

				strSQL = strSQL & " WHERE (((dat_JyudanRyuyo_tmp.lngZhyouX) between " & intKaishi & " and " & intOwari & ") AND dat_JyudanRyuyo_tmp.lngJyunban>0);"
			Else
				intCurPoint = 0
				strSQL = strSQL & " WHERE (((dat_JyudanRyuyo_tmp.sngRuikakyori) between 0 and 300) AND dat_JyudanRyuyo_tmp.lngJyunban>0);"
			End If
		Else
			strSQL = strSQL & " WHERE (((dat_JyudanRyuyo_tmp.lngJyunban) between " & intKaishi & " and " & intOwari & "));"
		End If
		rs = OpenRecordset(strSQL, MyDB)
		With rs
			If .Rows.Count > 0 Then
				With rs.Rows(0)
					sngMaxDoryo = .Item("Maxdoryo")
					sngMinDoryo = .Item("Mindoryo")
					intMinZhyouY = .Item("MinZhyoY")
					intMaxZhyouY = .Item("MaxZhyoY")
					intMaxZhyouY1 = .Item("MaxZhyoY")

					intMinZhyouX = .Item("MinZhyoX")
					intMaxZhyouX = .Item("MaxZhyoX")

					intJyunbanSt = .Item("stJyunban")
					intJyunbanEn = .Item("enJyunban")

				End With
				.Dispose()

			End If

			' A flat Y range would give a zero span. In that case the Y and sngRuikaDoryo bounds
			' are taken from the whole table instead.
			If intMaxZhyouY = intMinZhyouY Then

				strSQL = "SELECT Max(dat_JyudanRyuyo_tmp.sngRuikaDoryo) AS MaxDoryo, Min(dat_JyudanRyuyo_tmp.sngRuikaDoryo) AS MinDoryo, Max([dat_JyudanRyuyo_tmp].[lngZhyouX]) AS MaxZhyoX, Min([dat_JyudanRyuyo_tmp].[lngZhyouX]) AS MinZhyoX, Max([dat_JyudanRyuyo_tmp].[lngZhyouY]) AS MaxZhyoY, Min([dat_JyudanRyuyo_tmp].[lngZhyouY]) AS MinZhyoY"
				strSQL = strSQL & " From dat_JyudanRyuyo_tmp"


				rs = OpenRecordset(strSQL, MyDB)
				With rs.Rows(0)
					sngMaxDoryo = .Item("Maxdoryo")
					sngMinDoryo = .Item("Mindoryo")
					intMinZhyouY = .Item("MinZhyoY")
					intMaxZhyouY = .Item("MaxZhyoY")
					intMaxZhyouY1 = .Item("MaxZhyoY")
				End With

			End If

			' The Y span is kept at 24 units or more so a nearly flat profile is not stretched to
			' the full height.
			If (intMaxZhyouY - intMinZhyouY) < 24 Then
				intMaxZhyouY = intMinZhyouY + 24
			End If

			' 座標軸　Ｙ
			Dim lngZhxdY As Object = intMaxZhyouY - intMinZhyouY
			' PlusY is a margin of 20 pixels expressed in data units, then halved to serve as the
			' top offset. For example, a height of 200 and a span of 100 give 20 / 2 = 10, a span
			' of 110 and an offset of 5.
			PlusY = 20 / (PicMain.Size.Height / lngZhxdY)
			lngZhxdY = lngZhxdY + PlusY
			PlusY = PlusY / 2

			' 座標軸　Ｘ
			Dim lngZhxdX As Object = intMaxZhyouX - intMinZhyouX
			Dim lngZhxdX1 = intMinZhyouX - lngZhxdX \ 8
			' PlusX adds a margin of 100 pixels plus 1% of the span. For example, a width of 1000
			' and a span of 5000 give 500 and then 55, so the span becomes 5555.
			PlusX = 100 / (PicMain.Size.Width / lngZhxdX)
			lngZhxdX = lngZhxdX + PlusX
			intStrposX = lngZhxdX \ 100
			lngZhxdX = lngZhxdX + intStrposX

			intStartPoint = 0
			' intStartPoint becomes the index of the row whose lngJyunban matches the window's
			' first lngJyunban. If no row matches, it ends at Rows.Count and the drawing loop
			' below adds no points.
			For Each dr As DataRow In rsJyudan.Rows

				If Not IsDBNull(dr.Item("lngJyunban")) Then

					If dr.Item("lngJyunban") = intJyunbanSt Then
						sngKyori = dr.Item("sngruikakyori")
						Exit For

					End If
				End If
				intStartPoint += 1
			Next
			With rsJyudan.Rows

				With .Item(0)

					' Row 0's Y is taken as the baseline that the "0.0" label and the dotted line
					' mark.
					intZeroZhyouY = .Item("lngZhyouY")

				End With

				Dim points As New List(Of Point)

				If lngZhxdX = 0 Or lngZhxdY = 0 Then

				Else
					ScaleFactorX = PicMain.Size.Width / lngZhxdX
					ScaleFactorY = PicMain.Size.Height / lngZhxdY
					If ScaleFactorX = 0 Or ScaleFactorY = 0 Then

					Else

						' The line is drawn in data units through this transform. The label
						' locations, by contrast, are multiplied by the scale factors into pixels
						' and shifted by 5 to centre each 10x10 label.
						gra1.ScaleTransform(ScaleFactorX, ScaleFactorY)
						intEndPoint = rsJyudan.Rows.Count - 1
						For i = intStartPoint To rsJyudan.Rows.Count - 1

							With .Item(i)

								points.Add(New Point((.Item("lngZhyouX") - intMinZhyouX) + PlusX, (.Item("lngZhyouY") - intMinZhyouY) + PlusY))
								LblPoints(i) = New Label
								With LblPoints(i)
									.Location = New Point(((((rsJyudan.Rows(i).Item("lngZhyouX") - intMinZhyouX) + PlusX) * ScaleFactorX) - 5), (((rsJyudan.Rows(i).Item("lngZhyouY") - intMinZhyouY) + PlusY) * ScaleFactorY) - 5)
									.Size = New Size(10, 10)
									.Name = "lbl_" & i
									.Tag = i
									.BackColor = Color.Transparent


									.Parent = PicMain
									ToolTip1.SetToolTip(LblPoints(i), rsJyudan.Rows(i).Item("strSokutenmei") & " ( V=" & CSng(rsJyudan.Rows(i).Item("sngRuikadoryo")).ToString("#####0.0") & " )")


									.Text = "○"
									.Font = New Font("ＭＳ 明朝", 7)
									AddHandler .Click, AddressOf LblPoints_Click
									' Prefixing "" turns a DBNull value into an empty string.
									' strBDZ "B" gives blue, "D" gives red, and anything else
									' gives black.
									.ForeColor = IIf("" & rsJyudan.Rows(i).Item("strBDZ") = "B", JYU_Blue, IIf("" & rsJyudan.Rows(i).Item("strBDZ") = "D", JYU_RED, JYU_BLACK))

									' A rotated station name is drawn on PictureBox1 only when the
									' name starts with "No", has no "+", and does not contain 仮想点.
									' Any "-" must be absent or before the fifth character, since
									' InStr returns 0 when it is absent.
									If rsJyudan.Rows(i).Item("strSokutenmei") Like "No*" And (InStr(rsJyudan.Rows(i).Item("strSokutenmei"), "-") < 5 And InStr(rsJyudan.Rows(i).Item("strSokutenmei"), "+") = 0) And InStr(rsJyudan.Rows(i).Item("strSokutenmei"), "仮想点") = 0 Then

										gra2.DrawImage(GetRotatoTextImage(rsJyudan.Rows(i).Item("strSokutenmei")), New Point((((rsJyudan.Rows(i).Item("lngZhyouX") - intMinZhyouX) + PlusX) * ScaleFactorX) - 5, -40))

									End If

									If Not IsDBNull(rsJyudan.Rows(i).Item("lngJyunban")) Then
										If rsJyudan.Rows(i).Item("lngJyunban") = intJyunbanEn Then


											' The loop stops at the window's last lngJyunban, so
											' intEndPoint is the last row drawn.
											intEndPoint = i
											Exit For
										End If
									End If
								End With

							End With

						Next
						PicMain.Controls.AddRange(LblPoints)
						With rsJyudan.Rows(intEndPoint)
							' sngKyori changes from the start distance to the window width that
							' the paging methods step by.
							sngKyori = .Item("sngruikakyori") - sngKyori
						End With

						gra1.DrawLines(New Pen(JYU_BLACK), points.ToArray)


						gra1.DrawLine(New Pen(JYU_BLACK), PlusX, PlusY, PlusX, intMaxZhyouY - intMinZhyouY + PlusY)
						' The dotted zero line is drawn only when the baseline Y lies inside the
						' plotted range.
						If intMaxZhyouY >= intZeroZhyouY And intMinZhyouY <= intZeroZhyouY Then
							Dim pen = New Pen(JYU_BLACK)
							pen.DashStyle = Drawing2D.DashStyle.Dot
							gra1.DrawLine(pen, PlusX, (intZeroZhyouY - intMinZhyouY) + PlusY, (intMaxZhyouX - intMinZhyouX) + PlusX, (intZeroZhyouY - intMinZhyouY) + PlusY)
						End If
						TextRenderer.DrawText(gra1, sngMaxDoryo.ToString("##0.0").PadLeft(10), New Font("ＭＳ 明朝", 10), New Point(0, (PlusY / 2 * ScaleFactorY)), Color.Black)
						TextRenderer.DrawText(gra1, "       0.0", New Font("ＭＳ 明朝", 10), New Point(0, (((intZeroZhyouY - intMinZhyouY) + (PlusY / 2)) * ScaleFactorY)), Color.Black)
						' The minimum value is labelled only when it does not sit at the same
						' height as the "0.0" label.
						If intZeroZhyouY <> intMaxZhyouY Then
							TextRenderer.DrawText(gra1, sngMinDoryo.ToString("##0.0").PadLeft(10), New Font("ＭＳ 明朝", 10), New Point(0, (((intMaxZhyouY - intMinZhyouY) + (PlusY / 2)) * ScaleFactorY)), Color.Black)
						End If

						intMaxsoku = rsJyudan.Rows.Count - 1
						If intCurPoint > intMaxsoku Then
							intCurPoint = intMaxsoku
						End If

						Draw_Line()

					End If
				End If
			End With

		End With

	End Sub
End Class
