Option Strict Off
Option Explicit On

Imports System
Imports C1.C1Excel
Imports System.Data.OleDb
Imports C1.C1Report
Imports C1.C1Preview

Partial Module ModPrt

    '----------------------------------------------------------
	'　機能：C1.C1PrintDocument用のRenderTableオブジェクトを生成する
	'----------------------------------------------------------
	Public Function GetRenderTable(ByVal strBodyFormat As String, ByVal strBody As String, ByVal fnt As Font, Optional ByVal h As Single = 0) As RenderTable
		' Builds a one-row table with one cell per entry in strBodyFormat. Each entry holds marker
		' characters plus a numeric width, and cell i takes field i of the padded body.
		Dim rn As New RenderTable
		Dim strData() As String, strFormat() As String
		Dim i As Short
		Dim strDummy As String
		Dim iTotalWidth As Integer = 0


		''ダミーのデータをセットする
		strDummy = "||||||||||||||||||||||||||||||||||||||||||||||||||||||||||||"
		' Appending 60 separators gives strData at least as many entries as strFormat when the
		' body has fewer fields, so missing cells get empty text.
		strBody = strBody & strDummy

		''文字列分割
		strData = Split(strBody, "|")
		strFormat = Split(strBodyFormat, "|")

		' Every marker is removed from the entry once it is handled, so that after the last check
		' only the width is left. For example, "^+~B1116" sets a thin bottom line, centred text
		' and vertical centring, and leaves "1116".
		For i = 0 To UBound(strFormat)
            With rn.CellStyle.Padding
                .Left = "0.6mm"
                .Right = "0.6mm"
            End With

			rn.Cells(0, i).Text = strData(i)
			rn.Height = New Unit(TextHeight(fnt), CType(6, UnitTypeEnum))
			' A positive h replaces the font-based height.
			If h > 0 Then rn.Height = New Unit(h, CType(10, UnitTypeEnum))

            ''線
            rn.Style.GridLines.Left = New LineDef("0.5pt", Color.Black)
            ' These table-wide lines give heavier outer left and right borders and thin inner
            ' dividers. The per-column markers below can override the right border of a single
            ' column.
            rn.Style.GridLines.Right = New LineDef("0.5pt", Color.Black)
            rn.Style.GridLines.Vert = New LineDef("0.1pt", Color.Black)
            ''フォント
            rn.Style.Font = fnt

			' RDot is checked and removed before RR. Either marker replaces the right line of this
			' column only.
			If strFormat(i) Like "*RDot*" Then
				rn.Cols(i).Style.GridLines.Right = New LineDef("0.3pt", Color.Black, Drawing2D.DashStyle.Dot)
				strFormat(i) = strFormat(i).Replace("RDot", "")
			End If
			If strFormat(i) Like "*RR*" Then
				rn.Cols(i).Style.GridLines.Right = New LineDef("0.5pt", Color.Black)
				strFormat(i) = strFormat(i).Replace("RR", "")
			End If

            ''B:下罫線，T:上罫線
            If strFormat(i) Like "*BB*" Then
                ' Replace removes every B, so "BB" leaves no stray B behind. Any other B in the
                ' entry would also be removed.
                rn.Cols(i).Style.GridLines.Bottom = New LineDef("0.5pt", Color.Black)
                strFormat(i) = strFormat(i).Replace("B", "")
            ElseIf strFormat(i) Like "*B*" Then
                rn.Cols(i).Style.GridLines.Bottom = New LineDef("0.3pt", Color.Black)
                strFormat(i) = strFormat(i).Replace("B", "")
            End If
            If strFormat(i) Like "*T*" Then
                rn.Cols(i).Style.GridLines.Top = New LineDef("0.5pt", Color.Black)
                strFormat(i) = strFormat(i).Replace("T", "")
            End If

            ''>:右詰め、<:左詰め、^:中央揃え、~:折り返し
            If strFormat(i) Like "*>*" Then
                rn.Cols(i).Style.TextAlignHorz = AlignHorzEnum.Right
                strFormat(i) = strFormat(i).Replace(">", "")
            End If
            If strFormat(i) Like "*<*" Then
                rn.Cols(i).Style.TextAlignHorz = AlignHorzEnum.Left
                strFormat(i) = strFormat(i).Replace("<", "")
            End If
            ' Later alignment markers override earlier ones, so an entry holding both > and ^ ends
            ' up centred.
            If strFormat(i) Like "*^*" Then
                rn.Cols(i).Style.TextAlignHorz = AlignHorzEnum.Center
                strFormat(i) = strFormat(i).Replace("^", "")
            End If
            ' The ~ marker is stripped here so that the width can still be read as a number.
            If strFormat(i) Like "*~*" Then
                strFormat(i) = strFormat(i).Replace("~", "")
            End If
			If strFormat(i) Like "*+*" Then
				rn.Cols(i).Style.TextAlignVert = AlignVertEnum.Center
				strFormat(i) = strFormat(i).Replace("+", "")
			End If

			''セル幅
			If IsNumeric(strFormat(i)) Then
				' An entry that still holds text other than a number gets no width and adds
				' nothing to the total.
				rn.Cols(i).Width = New Unit(Val(strFormat(i)), CType(7, UnitTypeEnum))
				iTotalWidth += Val(strFormat(i))
			End If
		Next

		' The table width is the sum of the numeric widths. With stretching turned off, each
		' column keeps the width it was given.
		rn.Width = New Unit(iTotalWidth, CType(7, UnitTypeEnum))
		rn.StretchColumns = C1.C1Preview.StretchTableEnum.None
		rn.ColumnSizingMode = CType(1, C1.C1Preview.TableSizingModeEnum)

		GetRenderTable = rn
	End Function

	''-------------------------------------------------------------------------------
	''機能：現在のフォントにおいて、文字列に必要なセルの幅を返す
	''引数：ARG1-文字列，ARG2-フォント
	''戻値：必要な幅
	''-------------------------------------------------------------------------------
    Public Function TextWidth(strdata As String, fnt As Font) As Integer
        ' The measured width is reduced by 5 and then multiplied by 10. A 45 width gives 400.
        Return (TextRenderer.MeasureText(strdata, fnt).Width - 5) * 10
    End Function

    Public Function TextHeight(fnt As Font) As Integer
        ' The height of a single "A" less one sets the row height in GetRenderTable. Callers that
        ' place rules under rows use the same value as their step.
        Return TextRenderer.MeasureText("A", fnt).Height - 1
    End Function

    '路線名，工区名（河川名，観測所）の表示データ取得（管理基準値・定期観測用）
	'すべての行に付加する路線名，工区名は，同じものが帳票定義の変数のついた固定場所に出るなど，
	'毎日変わるデータではないサフィックス的な存在なので，pg_Selectで取得せず，
	'帳票表示時にその都度codemodel側で取得する方がよい
	Public Function get_Rname(strRosen As String, strKoujikasyo As String) As String
		Dim cn As OleDbConnection
		Dim strSQL As String
		Dim r As OleDbDataReader

		' Any dataMode other than the two handled below returns this empty string.
		get_Rname = ""

		''工事名称，工事場所の取得
		strSQL = "select * from dat_Init"
		' Only the first row of dat_Init is read. If the table is empty, the passed-in names are
		' used.
		cn = OpenDatabase("Tmp.ewj", GPath)
		' The Finally block closes the reader and the connection even when the query fails.
		Try
		Using db As New OleDbCommand(strSQL, cn)
			r = db.ExecuteReader
			If r.HasRows Then
				r.Read()
				' The road type and the route name are joined with one space to form the route
				' text.
				strRosen = r("strRoadSyubetu") & " " & r("strRosen")
				strKoujikasyo = r("strKoku")
			End If
		End Using
		Finally
			If r IsNot Nothing Then r.Close()
			cn.Close()
		End Try
		cn = Nothing

		''付加する文字列を決める
		Select Case dataMode
			' dataMode is shared module state, so the label printed depends on the mode set before
			' this call.
			Case DataModeEnum.Typ管理_基準
				get_Rname = "路線名【" & strRosen & "】　　工区名【" & strKoujikasyo & "】"
			Case DataModeEnum.Typ河川_基準
				get_Rname = "河川名【" & strRosen & "】　　工区名【" & strKoujikasyo & "】"
		End Select
	End Function

	''-------------------------------------------------------------------------------
	''機能：測点名のフォーマット
	''-------------------------------------------------------------------------------
	Public Function FormatSokutenmei(strSokuten As String) As String
		''定型測点
		If strSokuten Like "???K *" Then
			' Names that match three characters followed by "K " are returned trimmed and
			' otherwise unchanged. They are not passed to the "No." rule below.
			FormatSokutenmei = Trim(strSokuten)
			Exit Function
		End If

		''自由測線
        FormatSokutenmei = Trim(strSokuten)
		If FormatSokutenmei Like "No.*" Then
			' For names longer than six characters, the first six are replaced by two spaces.
			' "No.12+3.5" becomes "  3.5".
			If Len(FormatSokutenmei) > 6 Then FormatSokutenmei = "  " & Trim(Mid(FormatSokutenmei, 7))
		End If
	End Function

End Module
