' Builds a landscape A4 print document listing the soil master records from mst_Doshitu in display
' order, under a three-line legend of conversion factors. PrintDoshituItiran opens the database
' through sdmCommon and reads all rows into a DataTable. It then lays the rows out 18 at a time,
' giving each group its own RenderArea that starts with a header row. Every legend, header and
' data row is a one-row RenderTable built by GetRenderDoshitu, which reads a pipe-separated format
' code for each column to set its borders, alignment and width in twips. The document is generated
' before it is returned, and the connection is closed whether or not any rows were found.
Option Strict Off
Option Explicit On

Imports C1.C1Preview
Imports System.Drawing.Printing

Module sdmRptDoshitsu

	'土質一覧印刷
	Function PrintDoshituItiran() As C1PrintDocument

		Dim objMyPrintDocument As New C1PrintDocument

		Dim cnSysConf As System.Data.OleDb.OleDbConnection
		Dim rsSysConf As DataTable

		Dim strPrnFormat As String
		Dim strOutputBody As String

		Dim DoshitsuCount As Integer
		Dim RecNo As Integer
		Dim LineCount As Integer
		Dim RowNo As Integer

		' objLineDef2 draws the thick outer rules and objLineDef0_8 the thinner inner rules used
		' in the table frame below.
		Dim objLineDef0_8 As New LineDef(New Unit("0.8pt"), Color.Black)
		Dim objLineDef2 As New LineDef(New Unit("2pt"), Color.Black)
		Dim objLineDef0_3 As New LineDef(New Unit("0.3pt"), Color.Black)
		Dim objLineDef0_3Broken As New LineDef(New Unit("0.3pt"), Color.Black, Drawing2D.DashStyle.Dot)


		Dim ItemBody As String
		Dim ItemBody1 As String
		Dim ItemBody2 As String

		Dim rdaRenderArea As RenderArea

		Dim sFontM As Font
		Dim sFontG As Font

		Dim Height As Single


		'データベースオープン（ SysConf.ewj  ）
		cnSysConf = sdmCommon.OpenDatabase(sdmCommon.DBSysVer, sdmCommon.GPath)

		'レコードセットオープン(土質マスタテーブル)

		rsSysConf = sdmCommon.OpenRecordset("SELECT bytDoshituID, strDoshituName, strDoshituNo, strHenkaL, strHenkaC, strDoshituNameS, bytHyoujiJyun" & _
											   " FROM mst_Doshitu ORDER BY bytHyoujiJyun;", cnSysConf)

		' The row count drives everything below: how many 18-row passes run, and which row gets
		' the closing thick bottom border.
		DoshitsuCount = rsSysConf.Rows.Count

		' With zero rows no layout is done; the code falls through to the cleanup at the end, and
		' the function ends without a Return, so the caller receives Nothing.
		If DoshitsuCount > 0 Then

			'----------------------------------------------------
			'****** レポートの定型設定
			'----------------------------------------------------
			'ドキュメントタイトル設定
			objMyPrintDocument.DocumentInfo.Title = "登録土質名一覧"

			'用紙の向き、余白、ヘッダ設定など
			With objMyPrintDocument.PageLayout
				'用紙サイズ
				.PageSettings.PaperKind = PaperKind.A4
				'用紙の向き(False:縦   True:横)
				.PageSettings.Landscape = True

				'ページヘッダー設定
				.PageHeader = New RenderText("登録土質名一覧")
				.PageHeader.Style.FontName = "ＭＳ ゴシック"
				.PageHeader.Style.FontSize = 18
				.PageHeader.Style.TextAlignHorz = AlignHorzEnum.Left

				'ページ余白設定
				.PageSettings.TopMargin = New Unit(2160, UnitTypeEnum.Twip)
				.PageSettings.BottomMargin = 0
				.PageSettings.RightMargin = 0
				' At 1440 twips per inch and 567 per centimetre, the top margin of 2160 twips is
				' 1.5 inches and the left margin of 1701 twips is 3 cm.
				.PageSettings.LeftMargin = New Unit(1701, UnitTypeEnum.Twip)
			End With
			'フォントの設定　　ＭＳ 明朝  １０ｐｔ
			sFontM = New Font("ＭＳ 明朝", 10, GraphicsUnit.Point)
			sFontG = New Font("ＭＳ ゴシック", 10)

			Height = TextHeight(sFontM)

			'ページに挿入するboxを作c1成
			rdaRenderArea = New RenderArea
			rdaRenderArea.X = "2cm"
			rdaRenderArea.Y = "4.8cm"
			rdaRenderArea.Width = "26cm"

			'ドキュメントにボックスを挿入
			objMyPrintDocument.Body.Children.Add(rdaRenderArea)

			''地山土量
			strPrnFormat = "+~>" & 10800 & _
						   "|+~<" & 2700 & _
						   "|+~<" & 900

			' The leading empty field leaves the first 10800-twip right-aligned column blank, so
			' each label lands in the 2700-twip column and its value in the last column.
			strOutputBody = "|地山土量|：ｆ＝１"

			' Passing False for Line and hight gives 0.55 cm rows without grid lines, and because
			' the font is only applied when Line is True, sFontG does not reach these tables.
			rdaRenderArea.Children.Add(GetRenderDoshitu(strPrnFormat, strOutputBody, sFontG, False, False))

			''ほぐした土量／地山土量
			strPrnFormat = "+~>" & 10800 & _
						   "|+~<" & 2700 & _
						   "|+~<" & 900

			strOutputBody = "|ほぐした土量／地山土量|：ｆ＝Ｌ"

			rdaRenderArea.Children.Add(GetRenderDoshitu(strPrnFormat, strOutputBody, sFontG, False, False))

			''締め固め後の土量／地山土量
			strPrnFormat = "+~>" & 10800 & _
						   "|+~<" & 2700 & _
						   "|+~<" & 928.8

			strOutputBody = "|締め固め後の土量／地山土量|：ｆ＝Ｃ"

			rdaRenderArea.Children.Add(GetRenderDoshitu(strPrnFormat, strOutputBody, sFontG, False, False))


			' The six header widths total 13663.8 twips (720 + 5760 + 4 × 1800, with the last
			' column 1783.8), which matches the x position of the right-edge rule drawn in the
			' loop.
			strPrnFormat = "^+~B" & 720 &
						   "|^+~B" & 5760 &
						   "|^+~B" & 1800 &
						   "|^+~B" & 1800 &
						   "|^+~B" & 1800 &
						   "|^+~B" & 1783.8
			' The first header cell is a space because the first column holds the numeric ID and
			' has no caption.
			strOutputBody = " |土質名|土質コード|変化率:Ｌ|変化率:Ｃ|土質略称|"
			' ItemBody1 gives ordinary rows a thin 0.3pt bottom border from "B", plus the 1.3pt
			' left edge ("LL") on the ID column and 1pt right edges ("RR") on the name and last
			' columns.
			ItemBody1 = "+^BLLRR" & 720 &
						"|<+BRR" & 5760 &
						"|+^B" & 1800 &
						"|+^B" & 1800 &
						"|+^B" & 1800 &
						"|<+BRR" & 1800

			' ItemBody2 differs only in "BB", which gives a 1.2pt bottom border, and it is used
			' just for the row whose number equals the record count, closing the table.
			ItemBody2 = "+^BBLLRR" & 720 &
						"|<+BBRR" & 5760 &
						"|+^BB" & 1800 &
						"|+^BB" & 1800 &
						"|+^BB" & 1800 &
						"|<+BBRR" & 1800

			' LineCount counts the 18-row passes, starting at 1.
			LineCount = 1

			Do
				For RecNo = 1 To 18

					' The first slot of each pass starts a new area at the same offset, with a
					' thick top rule, the header row, and a thinner rule 21 mm down.
					If RecNo = 1 Then

						rdaRenderArea = New RenderArea
						rdaRenderArea.X = "3cm"
						rdaRenderArea.Y = "6.8cm"
						rdaRenderArea.Width = "26cm"

						objMyPrintDocument.Body.Children.Add(rdaRenderArea)

						rdaRenderArea.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), New Unit(0, UnitTypeEnum.Mm), New Unit(13667.4, UnitTypeEnum.Twip), New Unit(0, UnitTypeEnum.Mm), objLineDef2))

						rdaRenderArea.Children.Add(GetRenderDoshitu(strPrnFormat, strOutputBody, sFontM, True, True))

						rdaRenderArea.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), New Unit(21, UnitTypeEnum.Mm), New Unit(13667.4, UnitTypeEnum.Twip), New Unit(21, UnitTypeEnum.Mm), objLineDef0_8))

					End If
					' RowNo is a 1-based row number, RecNo shifted by 18 for each extra pass;
					' RecNo 3 on the second pass gives 21.
					RowNo = RecNo + 18 * (LineCount - 1)

					' For 20 records, the first pass prints rows 1 to 18 with ItemBody1. The
					' second pass prints row 19 with ItemBody1 and row 20 with ItemBody2, and
					' RowNo 21 to 36 print no data.
					If RowNo < DoshitsuCount Then


						' Rows are zero-based, hence RowNo - 1.
						With rsSysConf.Rows(RowNo - 1)
							' The six fields joined by "|" line up with the six cells of
							' ItemBody1; the name gets one leading space and the short name three.
							ItemBody = CStr(.Item("bytDoshituID")) & "|"      '土質ID
							ItemBody = ItemBody & " " & .Item("strDoshituName") + "|"     '土質名
							ItemBody = ItemBody + .Item("strDoshituNo") + "|"   '土質コード
							ItemBody = ItemBody + .Item("strHenkaL") + "|"      '変化率Ｌ
							ItemBody = ItemBody + .Item("strHenkaC") + "|"      '変化率Ｃ
							ItemBody = ItemBody & "   " & .Item("strDoshituNameS") + "|"     '土質略称

						End With
						'行のBOXを生成
						rdaRenderArea.Children.Add(GetRenderDoshitu(ItemBody1, ItemBody, sFontM, True, True))
					ElseIf (RowNo) = DoshitsuCount Then

						With rsSysConf.Rows(RowNo - 1)
							ItemBody = CStr(.Item("bytDoshituID")) & "|"      '土質ID
							ItemBody = ItemBody & " " & .Item("strDoshituName") + "|"     '土質名
							ItemBody = ItemBody + .Item("strDoshituNo") + "|"   '土質コード
							ItemBody = ItemBody + .Item("strHenkaL") + "|"      '変化率Ｌ
							ItemBody = ItemBody + .Item("strHenkaC") + "|"      '変化率Ｃ
							ItemBody = ItemBody & "   " & .Item("strDoshituNameS") + "|"     '土質略称

						End With
						'行のBOXを生成
						rdaRenderArea.Children.Add(GetRenderDoshitu(ItemBody2, ItemBody, sFontM, True, True))
					End If


					' These frame rules are added on every slot of the pass, including slots past
					' the last record, so each pass's area always gets the full-height left border
					' and the column separators.
					rdaRenderArea.Children.Add(New RenderLine(New Unit(0, UnitTypeEnum.Twip), New Unit(0, UnitTypeEnum.Mm), New Unit(0, UnitTypeEnum.Twip), New Unit(212, UnitTypeEnum.Mm), objLineDef2))
					rdaRenderArea.Children.Add(New RenderLine(New Unit(13663.8, UnitTypeEnum.Twip), New Unit(0, UnitTypeEnum.Mm), New Unit(13667.4, UnitTypeEnum.Twip), New Unit(22, UnitTypeEnum.Mm), objLineDef0_8))
					' The separators at 720 and 6480 twips are the right edges of the ID column
					' (720) and the name column (720 + 5760).
					rdaRenderArea.Children.Add(New RenderLine(New Unit(720, UnitTypeEnum.Twip), New Unit(0, UnitTypeEnum.Mm), New Unit(720, UnitTypeEnum.Twip), New Unit(212, UnitTypeEnum.Mm), objLineDef0_8))
					rdaRenderArea.Children.Add(New RenderLine(New Unit(6480, UnitTypeEnum.Twip), New Unit(0, UnitTypeEnum.Mm), New Unit(6480, UnitTypeEnum.Twip), New Unit(212, UnitTypeEnum.Mm), objLineDef0_8))

				Next

				' The offset added to RowNo grows by 18 on each pass, and passes continue while
				' the rows already covered, (LineCount - 1) × 18, are below the row count.
				LineCount = LineCount + 1
			Loop While (((LineCount - 1) * 18) < DoshitsuCount)


			'描画のための準備コード（必ずつけること）
			objMyPrintDocument.Generate()

			'開放処理
			rsSysConf.Dispose()
			' Generate has already run, so the document no longer needs the table or the
			' connection.
			cnSysConf.Close()

			rsSysConf = Nothing
			cnSysConf = Nothing

			Return objMyPrintDocument

		End If

		' This cleanup runs only when no rows were found.
		rsSysConf.Dispose()
		cnSysConf.Close()

	End Function
	'把握している限り全て
    Function GetRenderDoshitu(ByVal strBodyFormat As String,
                              ByVal strBody As String,
                              ByVal fnt As Font,
                              Optional ByVal Line As Boolean = True,
                              Optional ByVal hight As Boolean = True) As RenderTable

        ' One RenderTable row is built, with one cell per format token; its column widths come
        ' from the tokens, not from the text.
        Dim RdTbl As New RenderTable
		Dim vBody() As String
		Dim vFormat() As String
		Dim nRows As Short
		' AllWidth is an Integer, so fractional widths such as 928.8 are rounded when added: 10800
		' + 2700 + 928.8 gives 14429.
		Dim AllWidth As Integer = 0


        'strOutputBodyの末尾にダミー__として"|"を追加。これが空白のcolを判定するのに利用する。詳細はband.CreateTableの説明を参照
        'リピートして書かれている場合はそこを理解すればよし

        strBody = strBody & "||||||||||||||||||||||||||||||||||||||||||||||||||||||||||||"
        '書き込む文字を列ごとに分割
        vBody = Split(strBody, "|")
        'フォーマット文字列を列ごとに分割
        vFormat = Split(strBodyFormat, "|")

        'フォーマット文字列数だけ
        For nRows = 0 To UBound(vFormat)

            '左右の中余白を0.5mmに
            With RdTbl.CellStyle.Padding
                ' The padding is set on the whole table's CellStyle, so repeating it for every
                ' column does not change the result.
                .Left = "0.5mm"
                .Right = "0.5mm"
            End With

            '書き込む文字列をセットする
            If hight = True Then
                ' Both branches set the same text; hight only chooses the row height, 0.75 cm or
                ' 0.55 cm.
                RdTbl.Cells(0, nRows).Text = vBody(nRows)
                RdTbl.Height = "0.75cm"
            Else
                RdTbl.Cells(0, nRows).Text = vBody(nRows)
                RdTbl.Height = "0.55cm"
            End If
            If Line Then
                RdTbl.Style.GridLines.Left = New LineDef(New Unit("0.1pt"), Color.Black)
                RdTbl.Style.GridLines.Right = New LineDef(New Unit("0.1pt"), Color.Black)
                RdTbl.Style.GridLines.Vert = New LineDef(New Unit("0.1pt"), Color.Black)
                RdTbl.Style.Font = fnt
            End If

            '必要なら右側を黒くする
            If vFormat(nRows) Like "*RR*" Then
                ' Each marker is removed once it has been applied, so that after all the checks
                ' only the numeric width is left; for example "+^BBLLRR720" ends as "720".
                RdTbl.Cols(nRows).Style.GridLines.Right = New LineDef(New Unit("1pt"), Color.Black)
                vFormat(nRows) = vFormat(nRows).Replace("RR", "")
            End If

            '必要なら左側を黒くする
            If vFormat(nRows) Like "*LL*" Then
                RdTbl.Cols(nRows).Style.GridLines.Left = New LineDef(New Unit("1.3pt"), Color.Black)
                vFormat(nRows) = vFormat(nRows).Replace("LL", "")
            End If

            '必要なら下側を黒くする
            If vFormat(nRows) Like "*BB*" Then
                ' BB must be tested before B. Replacing every "B" here also clears the single-B
                ' case, so a column never gets both bottom weights.
                RdTbl.Cols(nRows).Style.GridLines.Bottom = New LineDef(New Unit("1.2pt"), Color.Black)
                vFormat(nRows) = vFormat(nRows).Replace("B", "")
            ElseIf vFormat(nRows) Like "*B*" Then
                RdTbl.Cols(nRows).Style.GridLines.Bottom = New LineDef(New Unit("0.3pt"), Color.Black)
                vFormat(nRows) = vFormat(nRows).Replace("B", "")
            End If

            '必要なら上側を黒くする
            If vFormat(nRows) Like "*T*" Then
                RdTbl.Cols(nRows).Style.GridLines.Top = New LineDef(New Unit("0.5pt"), Color.Black)
                vFormat(nRows) = vFormat(nRows).Replace("T", "")
            End If

            '必要なら右寄せにする
            If vFormat(nRows) Like "*>*" Then
                RdTbl.Cols(nRows).Style.TextAlignHorz = AlignHorzEnum.Right
                vFormat(nRows) = vFormat(nRows).Replace(">", "")
            End If

            '必要なら左寄せにする
            If vFormat(nRows) Like "*<*" Then
                RdTbl.Cols(nRows).Style.TextAlignHorz = AlignHorzEnum.Left
                vFormat(nRows) = vFormat(nRows).Replace("<", "")
            End If


            If vFormat(nRows) Like "*^*" Then
                RdTbl.Cols(nRows).Style.TextAlignHorz = AlignHorzEnum.Center
                vFormat(nRows) = vFormat(nRows).Replace("^", "")
            End If

            '終端記号を削除
            If vFormat(nRows) Like "*~*" Then
                ' "~" sets no style and is only stripped so that the width can parse as a number.
                vFormat(nRows) = vFormat(nRows).Replace("~", "")
            End If

            '縦方向中央ぞろえ
            If vFormat(nRows) Like "*+*" Then
                RdTbl.Cols(nRows).Style.TextAlignVert = AlignVertEnum.Center
                vFormat(nRows) = vFormat(nRows).Replace("+", "")
            End If

            '列の幅を計算
            If IsNumeric(vFormat(nRows)) Then
                ' A token that is not numeric after stripping leaves the column without a width,
                ' and that column adds nothing to AllWidth.
                RdTbl.Cols(nRows).Width = New Unit(Val(vFormat(nRows)), UnitTypeEnum.Twip)
                AllWidth = AllWidth + Val(vFormat(nRows))
            End If

        Next

        '全体の幅を設定
        RdTbl.Width = New Unit(AllWidth, UnitTypeEnum.Twip)
        '横方向のストレッチをしない
        RdTbl.StretchColumns = StretchTableEnum.None
        'スタイルの設定
        RdTbl.ColumnSizingMode = TableSizingModeEnum.Fixed

        Return RdTbl

    End Function

End Module
