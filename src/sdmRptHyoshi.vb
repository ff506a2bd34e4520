' Builds the landscape A4 cover page for printed reports. PrintHeaderPage reads the first row of
' dat_Init from Tmp.ewj under GPath and picks its labels from planMode, dataMode, intSekkeiSyubetu
' and the requested document type. It then stacks one-row tables inside a positioned RenderArea.
' Each row comes from GetRenderTableHyoshi, which turns a pipe-separated format string into column
' widths, alignments and rules, and fills the cells from a matching pipe-separated text string.
' The document is generated before it is returned, and a trapped error releases the database
' objects and gives the caller Nothing.
Imports C1.C1Preview

Module sdmRptHyoshi
    ''' <summary>
    ''' Returns a generated C1PrintDocument holding the cover page. intDocumentType 0, 1 or 2
    ''' selects the title row and DocumentInfo.Title. When an error is trapped the Return below is
    ''' skipped, so the caller receives Nothing.
    ''' </summary>
    Public Function PrintHeaderPage(ByRef intDocumentType As Short) As C1.C1Preview.C1PrintDocument
        On Error GoTo PrintHeaderPageError

        Dim prtDoc As New C1.C1Preview.C1PrintDocument
        Dim BodyHdrFormat(6) As String
        Dim x1Hdr As String
        Dim x2Hdr As String = ""
        Dim strHeaderVersion As String = ""
        Dim strMode As String = ""
        Dim strFileName As String = ""

        '表紙
        Dim con As System.Data.OleDb.OleDbConnection
        ' The connection and DataTable are released both on the normal path and in the error
        ' handler, so any new exit path must release them too.
        con = OpenDatabase("Tmp.ewj", GPath)
        Dim rs As System.Data.DataTable
        rs = OpenRecordset("SELECT *" &
                           " FROM dat_Init", con)
        ' Only the first row of dat_Init is read. If the table is empty, Rows(0) raises an error
        ' that is handled by the handler at the end.
        With rs.Rows(0)
            Dim strCreateDate As String = ""
            ' planMode chooses the design-stage label and which numbered pair of era and date
            ' columns forms the creation date. For example, mode 2 joins txtGengo2 and txtDate2
            ' with a space. If either column is null, or planMode is outside 0–3, strCreateDate
            ' stays empty.
            Select Case planMode
                Case 0
                    strMode = "当初"
                    If Not (IsDBNull(.Item("txtGengo0")) Or IsDBNull(.Item("txtDate0"))) Then
                        strCreateDate = .Item("txtGengo0") & " " & .Item("txtDate0")
                    End If
                Case 1
                    strMode = "第 1回変更"
                    If Not (IsDBNull(.Item("txtGengo1")) Or IsDBNull(.Item("txtDate1"))) Then
                        strCreateDate = .Item("txtGengo1") & " " & .Item("txtDate1")
                    End If
                Case 2
                    strMode = "第 2回変更"
                    If Not (IsDBNull(.Item("txtGengo2")) Or IsDBNull(.Item("txtDate2"))) Then
                        strCreateDate = .Item("txtGengo2") & " " & .Item("txtDate2")
                    End If
                Case 3
                    strMode = "精算"
                    If Not (IsDBNull(.Item("txtGengo3")) Or IsDBNull(.Item("txtDate3"))) Then
                        strCreateDate = .Item("txtGengo3") & " " & .Item("txtDate3")
                    End If
            End Select

            '''''''''''''''''''''ファイルＢＯＤＹ取得処理''''''''''''''''''''
            'ヘッダーバージョン文字列取得
            strHeaderVersion = GetDataVersion(GPath, "Tmp.ewj", 1)

            'ページレイアウトを設定してください。()
            With prtDoc.PageLayout
                'ページの大きさ　（設定は「A4」のみとすること）
                .PageSettings.PaperKind = Drawing.Printing.PaperKind.A4
                'ページの向き　（Boolean型）
                .PageSettings.Landscape = True

                'ページヘッダー
                .PageHeader = New C1.C1Preview.RenderText("表紙")
                ' The header is plain left-aligned text in the same Gothic 10 pt font used for the
                ' body rows.
                .PageHeader.Style.FontName = "ＭＳ ゴシック"
                .PageHeader.Style.FontSize = 10
                .PageHeader.Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left

                '余白
                .PageSettings.TopMargin = New Unit(1701, UnitTypeEnum.Twip)
                ' Together with the top margin above, these are in twips (1440 per inch, about 567
                ' per cm): 1701 is about 3 cm at the top and 567 is 1 cm at the left. The right
                ' and bottom margins are zero.
                .PageSettings.LeftMargin = New Unit(567, UnitTypeEnum.Twip)
                .PageSettings.RightMargin = CType(0, C1.C1Preview.Unit)
                .PageSettings.BottomMargin = CType(0, C1.C1Preview.Unit)
            End With

            '印刷するヘッダーの分割
            Dim HdrFont As New System.Drawing.Font("ＭＳ ゴシック", 10, System.Drawing.GraphicsUnit.Point)

            '印刷するフッターの分割
            Dim ftrFont As New System.Drawing.Font("ＭＳ ゴシック", 20, System.Drawing.GraphicsUnit.Point)

            '罫線設定
            Dim LinDef As New C1.C1Preview.LineDef(CType("0.3pt", C1.C1Preview.Unit), System.Drawing.Color.Black)

            ' Row formats for GetRenderTableHyoshi: each pipe-separated entry is alignment tokens
            ' plus a width in twips. Format 0 gives a centred 10980 column and two left columns,
            ' 14400 twips in all (10 inches). Formats 2 to 4 each total 13860 twips: an empty 2520
            ' indent, a right-aligned 2160 label, a left value column, a 360 bracket column and a
            ' filler. This lines up the labels while the value width varies.
            BodyHdrFormat(0) = "^+~" & 10980 & "|<+~" & 2160 & "|<+~" & 1260
            BodyHdrFormat(1) = "^+~" & 2520 & "|<+~" & 10980
            BodyHdrFormat(2) = "^+~" & 2520 & "|>+~" & 2160 & "|<+~" & 2070 & "|>+~" & 360 & "|<+~" & 6750
            BodyHdrFormat(3) = "^+~" & 2520 & "|>+~" & 2160 & "|<+~" & 5670 & "|>+~" & 360 & "|<+~" & 3150
            BodyHdrFormat(4) = "^+~" & 2520 & "|>+~" & 2160 & "|<+~" & 2430 & "|>+~" & 360 & "|<+~" & 6390


            ''''''''''Ｖｅｒ情報表示'''''''''
            Dim rObjBody As New C1.C1Preview.RenderArea
            ' The cover body is placed 3.5 cm across and 3.7 cm down, 25 cm wide. Every row below
            ' is added as a child of this area, in the order it appears on the page.
            rObjBody.X = CType("3.5cm", C1.C1Preview.Unit)
            rObjBody.Y = CType("3.7cm", C1.C1Preview.Unit)
            rObjBody.Width = CType("25cm", C1.C1Preview.Unit)

            '２．Ｖｅｒ情報表示
            'ＢＯＤＹ部にオブジェクトを追加する()
            prtDoc.Body.Children.Add(rObjBody)

            'ユーザー№表示
            x1Hdr = "|         User No.| " & strBufIdC
            'ＢＯＤＹまたはＢＯＤＹ部の子オブジェクトに追加する(ヘッダーフォーマット,本文(可変長引数),フォント,行数)
            rObjBody.Children.Add(GetRenderTableHyoshi(BodyHdrFormat(0), x1Hdr, HdrFont, False, "0.58cm"))

            'Ver情報表示
            x1Hdr = "|【The Earth Works | Ver." & strHeaderVersion & "】"
            'ＢＯＤＹまたはＢＯＤＹ部の子オブジェクトに追加する(ヘッダーフォーマット,本文(可変長引数),フォント,行数)
            rObjBody.Children.Add(GetRenderTableHyoshi(BodyHdrFormat(0), x1Hdr, HdrFont, False, "0.58cm"))

            '空行
            'ＢＯＤＹまたはＢＯＤＹ部の子オブジェクトに追加する(ヘッダーフォーマット,本文(可変長引数),フォント,行数)
            rObjBody.Children.Add(GetRenderTableHyoshi(BodyHdrFormat(0), "", HdrFont, False, "2.5cm"))

            '書類別帳票の区分表示
            Select Case intDocumentType
                ' Each title's leading pipe leaves the 2520-twip indent column of format 1 empty,
                ' so the title text lands in the wide 10980 column.
                Case 0
                    '【土量・数量計算書】
                    x1Hdr = "|土  量  ・  数  量  計  算  書"
                    '表紙のタイトル
                    prtDoc.DocumentInfo.Title = "表紙"
                Case 1
                    '【本工事費内訳書】
                    x1Hdr = "|本  工  事  費  内  訳  書"
                    '表紙のタイトル
                    prtDoc.DocumentInfo.Title = "表紙（本工事費内訳書）"
                Case 2
                    '【土積計算調書】
                    x1Hdr = "|土　積　計　算　調　書"
                    '表紙のタイトル
                    prtDoc.DocumentInfo.Title = "表紙（土積計算調書）"
            End Select

            'ＢＯＤＹまたはＢＯＤＹ部の子オブジェクトに追加する(ヘッダーフォーマット,本文(可変長引数),フォント,行数)
            rObjBody.Children.Add(GetRenderTableHyoshi(BodyHdrFormat(1), x1Hdr, ftrFont, False, "0.8cm"))

            '空行
            'ＢＯＤＹまたはＢＯＤＹ部の子オブジェクトに追加する(ヘッダーフォーマット,本文(可変長引数),フォント,行数)
            rObjBody.Children.Add(GetRenderTableHyoshi(BodyHdrFormat(0), "", HdrFont, False, "3.1cm"))

            '設計種別
            Select Case .Item("intSekkeiSyubetu")
                ' Values 1, 2 and 3 select the design-kind text. Any other value leaves x2Hdr as
                ' initialised (empty), so the row prints blank.
                Case 1
                    ' The text splits into an empty indent, the label, the value and the closing
                    ' bracket, matching the first four columns of format 2. The fifth column
                    ' receives an empty padding entry.
                    x2Hdr = "|設  計  種  別：【|実  施　設　計|】"
                Case 2
                    x2Hdr = "|設  計  種  別：【|全  体　設　計|】"
                Case 3
                    x2Hdr = "|設  計  種  別：【|概  略　設　計|】"
            End Select
            'ＢＯＤＹまたはＢＯＤＹ部の子オブジェクトに追加する(ヘッダーフォーマット,本文(可変長引数),フォント,行数)
            rObjBody.Children.Add(GetRenderTableHyoshi(BodyHdrFormat(2), x2Hdr, HdrFont, False, "0.58cm"))

            '空行
            'ＢＯＤＹまたはＢＯＤＹ部の子オブジェクトに追加する(ヘッダーフォーマット,本文(可変長引数),フォント,行数)
            rObjBody.Children.Add(GetRenderTableHyoshi(BodyHdrFormat(0), "", HdrFont, False, "0.58cm"))

            '計算書種別が路線の場合、
            If dataMode = 0 Then
                ' dataMode 0 prints the road type and route name, and 1 prints the river name; any
                ' other value adds no row. The trailing pipe only yields an empty text for the
                ' fifth column.
                x2Hdr = "|路    線    名：【|" & .Item("strRoadSyubetu") & " " & .Item("strRosen") & " |】|"
                'ＢＯＤＹまたはＢＯＤＹ部の子オブジェクトに追加する(ヘッダーフォーマット,本文(可変長引数),フォント,行数)
                rObjBody.Children.Add(GetRenderTableHyoshi(BodyHdrFormat(3), x2Hdr, HdrFont, False, "0.58cm"))
            ElseIf dataMode = 1 Then
                '計算書種別が河川の場合、
                x2Hdr = "|河    川    名：【|" & .Item("strRosen") & "|】|"
                'ＢＯＤＹまたはＢＯＤＹ部の子オブジェクトに追加する(ヘッダーフォーマット,本文(可変長引数),フォント,行数)
                rObjBody.Children.Add(GetRenderTableHyoshi(BodyHdrFormat(3), x2Hdr, HdrFont, False, "0.58cm"))

            End If

            '空行
            'ＢＯＤＹまたはＢＯＤＹ部の子オブジェクトに追加する(ヘッダーフォーマット,本文(可変長引数),フォント,行数)
            rObjBody.Children.Add(GetRenderTableHyoshi(BodyHdrFormat(0), "", HdrFont, False, "0.58cm"))

            '工事箇所
            x2Hdr = "|工  事  箇  所：【|" & .Item("strGenba") & "|】|"
            'ＢＯＤＹまたはＢＯＤＹ部の子オブジェクトに追加する(ヘッダーフォーマット,本文(可変長引数),フォント,行数)
            rObjBody.Children.Add(GetRenderTableHyoshi(BodyHdrFormat(3), x2Hdr, HdrFont, False, "0.58cm"))

            '空行
            'ＢＯＤＹまたはＢＯＤＹ部の子オブジェクトに追加する(ヘッダーフォーマット,本文(可変長引数),フォント,行数)
            rObjBody.Children.Add(GetRenderTableHyoshi(BodyHdrFormat(0), "", HdrFont, False, "0.58cm"))

            '工区名
            x2Hdr = "|工    区    名：【|" & .Item("strKoku") & "|】|"
            'ＢＯＤＹまたはＢＯＤＹ部の子オブジェクトに追加する(ヘッダーフォーマット,本文(可変長引数),フォント,行数)
            rObjBody.Children.Add(GetRenderTableHyoshi(BodyHdrFormat(4), x2Hdr, HdrFont, False, "0.58cm"))

            '空行
            'ＢＯＤＹまたはＢＯＤＹ部の子オブジェクトに追加する(ヘッダーフォーマット,本文(可変長引数),フォント,行数)
            rObjBody.Children.Add(GetRenderTableHyoshi(BodyHdrFormat(0), "", HdrFont, False, "0.58cm"))

            '設計書種別
            x2Hdr = "|設 計 書 種 別：【|" & strMode & " 設計書|】"
            'ＢＯＤＹまたはＢＯＤＹ部の子オブジェクトに追加する(ヘッダーフォーマット,本文(可変長引数),フォント,行数)
            rObjBody.Children.Add(GetRenderTableHyoshi(BodyHdrFormat(2), x2Hdr, HdrFont, False, "0.58cm"))

            '空行
            'ＢＯＤＹまたはＢＯＤＹ部の子オブジェクトに追加する(ヘッダーフォーマット,本文(可変長引数),フォント,行数)
            rObjBody.Children.Add(GetRenderTableHyoshi(BodyHdrFormat(0), "", HdrFont, False, "0.58cm"))

            Dim intLen As Integer
            'ファイル名の表示
            strFileName = openFile
            ' Strips the extension by scanning openFile backwards to its last period, so
            ' "site.v2.ewj" becomes "site.v2". With no period the whole value is kept, and an
            ' empty openFile skips the loop.
            For intLen = Len(openFile) To 1 Step -1
                If Mid(openFile, intLen, 1) = "." Then          'ファイル名取得
                    strFileName = Left(openFile, intLen - 1)
                    Exit For
                End If
            Next intLen
            x2Hdr = "|フ ァ イ ル 名：【|" & strFileName & "|】|"
            'ＢＯＤＹまたはＢＯＤＹ部の子オブジェクトに追加する(ヘッダーフォーマット,本文(可変長引数),フォント,行数)
            rObjBody.Children.Add(GetRenderTableHyoshi(BodyHdrFormat(3), x2Hdr, HdrFont, False, "0.58cm"))

            '空行
            'ＢＯＤＹまたはＢＯＤＹ部の子オブジェクトに追加する(ヘッダーフォーマット,本文(可変長引数),フォント,行数)
            rObjBody.Children.Add(GetRenderTableHyoshi(BodyHdrFormat(0), "", HdrFont, False, "0.58cm"))

            '作成日
            x2Hdr = "|作    成    日：【||】|"
            ' The filled date row replaces the empty-bracket row only when the planMode branch
            ' above produced a date.
            If Not isInputDbNullOrEmpty(strCreateDate) Then
                x2Hdr = "|作    成    日：【|" & strCreateDate & "|】|"
            End If
            'ＢＯＤＹまたはＢＯＤＹ部の子オブジェクトに追加する(ヘッダーフォーマット,本文(可変長引数),フォント,行数)
            rObjBody.Children.Add(GetRenderTableHyoshi(BodyHdrFormat(2), x2Hdr, HdrFont, False, "0.58cm"))

            '空行
            'ＢＯＤＹまたはＢＯＤＹ部の子オブジェクトに追加する(ヘッダーフォーマット,本文(可変長引数),フォント,行数)
            rObjBody.Children.Add(GetRenderTableHyoshi(BodyHdrFormat(0), "", HdrFont, False, "0.58cm"))

            '工事件名（変更・発注者情報）
            rObjBody.Children.Add(New C1.C1Preview.RenderLine(New Unit(11700, UnitTypeEnum.Twip), New Unit(1, UnitTypeEnum.Mm), New Unit(14094, UnitTypeEnum.Twip), New Unit(1, UnitTypeEnum.Mm), LinDef))
            ' With the rule above, this draws a box from 11700 to 14094 twips across and from 0.8
            ' mm to 15.15 mm down. It has horizontal rules at 1 mm and 15 mm, verticals at both
            ' ends, and a divider at 12834 twips. The divider sits 1134 twips (2 cm) in from the
            ' left edge and splits the box into two cells.
            rObjBody.Children.Add(New C1.C1Preview.RenderLine(New Unit(11700, UnitTypeEnum.Twip), New Unit(15, UnitTypeEnum.Mm), New Unit(14094, UnitTypeEnum.Twip), New Unit(15, UnitTypeEnum.Mm), LinDef))
            rObjBody.Children.Add(New C1.C1Preview.RenderLine(New Unit(11700, UnitTypeEnum.Twip), New Unit(0.8, UnitTypeEnum.Mm), New Unit(11700, UnitTypeEnum.Twip), New Unit(15.15, UnitTypeEnum.Mm), LinDef))

            rObjBody.Children.Add(New C1.C1Preview.RenderLine(New Unit(14094, UnitTypeEnum.Twip), New Unit(0.8, UnitTypeEnum.Mm), New Unit(14094, UnitTypeEnum.Twip), New Unit(15.15, UnitTypeEnum.Mm), LinDef))
            rObjBody.Children.Add(New C1.C1Preview.RenderLine(New Unit(12834, UnitTypeEnum.Twip), New Unit(0.8, UnitTypeEnum.Mm), New Unit(12834, UnitTypeEnum.Twip), New Unit(15.15, UnitTypeEnum.Mm), LinDef))

            ' Generate lays out the pages before the document is returned, so the caller receives
            ' a ready document rather than an unrendered object tree.
            prtDoc.Generate()

            rs.Dispose()

        End With
        con.Close()
        rs = Nothing
        con = Nothing

        Return prtDoc

PrintHeaderPageEnd:
        Exit Function
' Reached through On Error: releases whatever was opened and shows the error number and
' description unless prnCanFlag is 1. It then leaves through Exit Function without setting a
' return value, so the result is Nothing.
PrintHeaderPageError:
        If Not rs Is Nothing Then rs.Dispose()
        If Not con Is Nothing Then con.Close()
        If prnCanFlag <> 1 Then
            MsgBox("予期せぬエラーです。" & vbCrLf & "エラーコード：" & Str(Err.Number) & vbCrLf & Err.Description, MsgBoxStyle.Exclamation, "エラー")
        End If
        Resume PrintHeaderPageEnd
    End Function

    ''' <summary>
    ''' Builds one single-row RenderTable. strBodyFormat gives one pipe-separated entry per column,
    ''' each mixing style tokens with a width in twips, and strBody gives the matching cell texts.
    ''' For example, "|&gt;+~2160" yields an unsized empty first column and a right-aligned,
    ''' vertically centred second column 2160 twips wide.
    ''' </summary>
    Public Function GetRenderTableHyoshi(ByVal strBodyFormat As String, _
                                         ByVal strBody As String, _
                                         ByVal fnt As System.Drawing.Font, _
                                         Optional ByRef Line As Boolean = False, _
                                         Optional ByVal Hight As String = "0.58cm" _
                                         ) As C1.C1Preview.RenderTable
        Dim BodyHdrCol() As String
        Dim BodyHdrFont() As String
        Dim rObjTable As New C1.C1Preview.RenderTable
        Dim intCol As Short
        Dim Wsize As Integer = 0

        ' Appending 60 pipes makes sure the split text array has at least as many entries as any
        ' format of up to 61 columns. This keeps BodyHdrCol(intCol) in range for short or empty
        ' texts; surplus entries are never read.
        strBody = strBody & "||||||||||||||||||||||||||||||||||||||||||||||||||||||||||||"

        BodyHdrCol = Split(strBody, "|")
        BodyHdrFont = Split(strBodyFormat, "|")

        ' The column count comes from the format string, not the text. Each pass strips recognised
        ' tokens from its format entry so that only the width should remain.
        For intCol = 0 To UBound(BodyHdrFont)
            rObjTable.CellStyle.Padding.Left = CType("0.5mm", C1.C1Preview.Unit)
            rObjTable.CellStyle.Padding.Right = CType("0.5mm", C1.C1Preview.Unit)

            rObjTable.Cells(0, intCol).Text = BodyHdrCol(intCol)
            rObjTable.Height = CType(Hight, C1.C1Preview.Unit)

            ' Line=True adds outer left and right rules and thin vertical rules between columns to
            ' the whole table. Every call in PrintHeaderPage passes False.
            If Line = True Then
                rObjTable.Style.GridLines.Left = New C1.C1Preview.LineDef(CType("0.5pt", C1.C1Preview.Unit), System.Drawing.Color.Black)
                rObjTable.Style.GridLines.Right = New C1.C1Preview.LineDef(CType("0.5pt", C1.C1Preview.Unit), System.Drawing.Color.Black)
                rObjTable.Style.GridLines.Vert = New C1.C1Preview.LineDef(CType("0.1pt", C1.C1Preview.Unit), System.Drawing.Color.Black)

            End If
            rObjTable.Style.Font = fnt

            ' Tokens are tested with Like and then removed from the entry. F switches the column
            ' to Mincho 8 pt.
            If BodyHdrFont(intCol) Like "*F*" Then
                rObjTable.Cols(intCol).Style.Font = New System.Drawing.Font("ＭＳ 明朝", 8, System.Drawing.GraphicsUnit.Point)
                BodyHdrFont(intCol) = BodyHdrFont(intCol).Replace("F", "")
            End If

            ' Double letters are tested before single ones because removing a single letter would
            ' also break up its pair. RR and LL give 1 pt rules on the right and left.
            If BodyHdrFont(intCol) Like "*RR*" Then
                rObjTable.Cols(intCol).Style.GridLines.Right = New C1.C1Preview.LineDef(CType("1pt", C1.C1Preview.Unit), System.Drawing.Color.Black)
                BodyHdrFont(intCol) = BodyHdrFont(intCol).Replace("RR", "")
            End If
            If BodyHdrFont(intCol) Like "*LL*" Then
                rObjTable.Cols(intCol).Style.GridLines.Left = New C1.C1Preview.LineDef(CType("1pt", C1.C1Preview.Unit), System.Drawing.Color.Black)
                BodyHdrFont(intCol) = BodyHdrFont(intCol).Replace("LL", "")
            End If

            ' BB gives a 1 pt bottom rule and a lone B a 0.3 pt one. The ElseIf lets only one of
            ' them apply.
            If BodyHdrFont(intCol) Like "*BB*" Then
                rObjTable.Cols(intCol).Style.GridLines.Bottom = New C1.C1Preview.LineDef(CType("1pt", C1.C1Preview.Unit), System.Drawing.Color.Black)
                BodyHdrFont(intCol) = BodyHdrFont(intCol).Replace("BB", "")
            ElseIf BodyHdrFont(intCol) Like "*B*" Then
                rObjTable.Cols(intCol).Style.GridLines.Bottom = New C1.C1Preview.LineDef(CType("0.3pt", C1.C1Preview.Unit), System.Drawing.Color.Black)
                BodyHdrFont(intCol) = BodyHdrFont(intCol).Replace("B", "")
            End If

            If BodyHdrFont(intCol) Like "*T*" Then
                rObjTable.Cols(intCol).Style.GridLines.Top = New C1.C1Preview.LineDef(CType("0.3pt", C1.C1Preview.Unit), System.Drawing.Color.Black)
                BodyHdrFont(intCol) = BodyHdrFont(intCol).Replace("T", "")
            End If

            '水平位置（右）
            If BodyHdrFont(intCol) Like "*>*" Then
                rObjTable.Cols(intCol).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right
                BodyHdrFont(intCol) = BodyHdrFont(intCol).Replace(">", "")
            End If
            '水平位置（左）
            If BodyHdrFont(intCol) Like "*<*" Then
                rObjTable.Cols(intCol).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left
                BodyHdrFont(intCol) = BodyHdrFont(intCol).Replace("<", "")
            End If
            '水平位置（中央）
            If BodyHdrFont(intCol) Like "*^*" Then
                rObjTable.Cols(intCol).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Center
                BodyHdrFont(intCol) = BodyHdrFont(intCol).Replace("^", "")
            End If
            ' The tilde sets no style here; it is removed only so the remaining width can parse as
            ' a number.
            If BodyHdrFont(intCol) Like "*~*" Then

                BodyHdrFont(intCol) = BodyHdrFont(intCol).Replace("~", "")
            End If

            '垂直位置（中央）
            If BodyHdrFont(intCol) Like "*+*" Then
                rObjTable.Cols(intCol).Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center
                BodyHdrFont(intCol) = BodyHdrFont(intCol).Replace("+", "")
            End If
            '垂直位置（下）
            If BodyHdrFont(intCol) Like "*_*" Then
                rObjTable.Cols(intCol).Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Bottom
                BodyHdrFont(intCol) = BodyHdrFont(intCol).Replace("_", "")
            End If

            '一般項目サイズ
            If IsNumeric(BodyHdrFont(intCol)) Then
                rObjTable.Cols(intCol).Width = New C1.C1Preview.Unit(Val(BodyHdrFont(intCol)), C1.C1Preview.UnitTypeEnum.Twip)
                Wsize = Wsize + Val(BodyHdrFont(intCol))
            End If

        Next

        ' The table width is the sum of the column widths; format 3 gives 2520+2160+5670+360+3150
        ' = 13860 twips. Fixed sizing with no stretching keeps each column at exactly its given
        ' width.
        rObjTable.Width = New C1.C1Preview.Unit(Wsize, C1.C1Preview.UnitTypeEnum.Twip)
        rObjTable.StretchColumns = C1.C1Preview.StretchTableEnum.None
        rObjTable.ColumnSizingMode = C1.C1Preview.TableSizingModeEnum.Fixed
        Return rObjTable
    End Function
End Module
