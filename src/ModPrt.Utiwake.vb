' Builds a landscape A4 print document of cut or fill earthwork breakdowns, one section per soil
' row. Soil rows for the current planMode are first copied from the temporary database into
' parallel arrays ended by a -1 ID, and the connection is closed. The arrays are then walked to
' add one section per row, with page breaks between sections, before the document is generated.
Option Strict Off
Option Explicit On

Imports C1.C1Preview
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb

Partial Module ModPrt
	
	Public Function PrintUtiwake(ByVal Mode As Integer) As C1.C1Preview.C1PrintDocument

		Dim pd As New C1.C1Preview.C1PrintDocument
        Dim adoCN As OleDbConnection
        Dim dtrs As DataTable
		Dim cnt As Integer
		Dim tmpCnt As Integer
		Dim tmpDoshituID(7) As Integer
		Dim tmpDoshituNameS(7) As String
		Dim tmpDoshituHenka(7) As Single
		Dim tmpMoridoJouken1(7) As Boolean

        adoCN = sdmCommon.OpenDatabase("Tmp.ewj", sdmCommon.GPath)
        Try
        ' Rows sorted by bytDkbn then bytDoshituJyun set the section order; the arrays have 8
        ' slots, so at most 7 rows fit with the -1 terminator.
        dtrs = sdmCommon.OpenRecordset("SELECT dat_Doshitu.* From dat_Doshitu Where (((dat_Doshitu.bytSekkeijyotai) = " & CInt(planMode) & ")) ORDER BY dat_Doshitu.bytDkbn , dat_Doshitu.bytDoshituJyun;", adoCN)

		cnt = 0
		If dtrs.Rows.Count > 0 Then
            For cnt = 0 To dtrs.Rows.Count - 1

                With dtrs.Rows(cnt)
                    tmpDoshituID(cnt) = CInt(.Item("bytDoshituID"))
                    tmpDoshituNameS(cnt) = .Item("strDoshituNameS")
                    tmpDoshituHenka(cnt) = .Item("strHenkaC")
                    tmpMoridoJouken1(cnt) = .Item("blnMoridoJyoken1")
                End With
            Next cnt
        End If

		' After the loop cnt equals the row count, e.g. 3 rows marks slot 3 with -1, which stops
		' the Do loop.
		tmpDoshituID(cnt) = -1
		'レコード数を取得しておく
		tmpCnt = dtrs.Rows.Count
		dtrs = Nothing

		Finally
			adoCN.Close()
			adoCN = Nothing
		End Try

		'************************************************
		'   内訳書ドキュメントを取得
		'************************************************

		pd.DocumentInfo.Title = "切土・盛土土工内訳書"
		With pd.PageLayout
			.PageSettings.PaperKind = Printing.PaperKind.A4
			.PageSettings.Landscape = True
			.PageSettings.RightMargin = 0
			.PageSettings.TopMargin = New Unit(1417.5, UnitTypeEnum.Twip)
			.PageSettings.LeftMargin = New Unit(850.5, UnitTypeEnum.Twip)
			.PageSettings.BottomMargin = 0
		End With

		' With no rows, Generate is skipped and an empty document is returned.
		If tmpCnt <> 0 Then
			cnt = 0
			Do Until tmpDoshituID(cnt) = -1

				' Any Mode other than 0 or 1 adds no section, though page breaks are still added.
				Select Case Mode
					Case 0 '切土
                        pd.Body.Children.Add(PrintKiridoUtiwake1904(tmpDoshituID(cnt), tmpMoridoJouken1(cnt), tmpDoshituHenka(cnt), tmpDoshituNameS(cnt), False, cnt))
					Case 1 '盛土
                        pd.Body.Children.Add(PrintMoridoUtiwake1904(tmpDoshituID(cnt), tmpMoridoJouken1(cnt), tmpDoshituHenka(cnt), tmpDoshituNameS(cnt), False, cnt))
				End Select

				' Breaks go only between sections, e.g. 3 sections get breaks after indexes 0 and
				' 1.
				If tmpCnt - 1 <> cnt Then
					Dim p04 As New C1.C1Preview.RenderText
					p04.Text = ""
					p04.BreakBefore = BreakEnum.Page
					pd.Body.Children.Add(p04)
				End If

				cnt = cnt + 1
			Loop

			pd.Generate()
		End If
		Return pd

	End Function
End Module
