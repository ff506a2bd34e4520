' Builds a landscape A4 quantity summary report as a C1PrintDocument. It sums sngRisseki from the
' Tmp.ewj database for the current planMode, grouped per work type and soil, and lays the rows out
' 58 to a page. Each page holds two side-by-side areas of 29 rows, and each area starts with its
' own column header. The caller receives the generated document, or an empty one when the query
' returns no rows.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Module ModPrt
    Public Function PrintSuryo() As C1.C1Preview.C1PrintDocument
        Dim rpt_Renamed As New C1.C1Preview.C1PrintDocument
        'フォント設定
        Dim fnt As New System.Drawing.Font("ＭＳ 明朝", 10, System.Drawing.GraphicsUnit.Point)
        Dim dbFi As System.Data.OleDb.OleDbConnection
        Dim RsOut As DataTable
        Dim RCnt As Integer
        Dim cY1 As String
        Dim cY2 As String
        Dim OutBuff As String
        Dim RecCnt As Integer
        Dim k As Integer
        Dim Cnt As Integer
        Dim buff As String

        Dim RenArea1 As C1.C1Preview.RenderArea
        Dim RenArea2 As C1.C1Preview.RenderArea
        Dim pagebreak_para As C1.C1Preview.RenderText

        'タイトル作成
        Dim buf As String = get_Rname("", "")

        'Main
        ' ＤＢオープン
        dbFi = sdmCommon.OpenDatabase("Tmp.ewj", sdmCommon.GPath)


        ' Rows come back ordered by intKosyuJyun, bytDkbn and bytDoshituJyun. Those columns are
        ' also in GROUP BY, so they may be used in ORDER BY while staying out of the output. Each
        ' row carries sngSuryo, the sum of sngRisseki for one work type and soil pair.
        RsOut = sdmCommon.OpenRecordset("SELECT dat_Risseki.intKosyuID, dat_Doshitu.bytDkbn, dat_Risseki.bytDoshituID, dat_Kosyu.strKosyuShort1, dat_Kosyu.strKosyuShort2, dat_Kosyu.strKosyuShort3, dat_Doshitu.strDoshituNameS, dat_Kosyu.strTanni, Sum(dat_Risseki.sngRisseki) AS sngSuryo" & " FROM (dat_Risseki LEFT JOIN dat_Doshitu ON (dat_Risseki.bytSekkeijyotai = dat_Doshitu.bytSekkeijyotai) AND (dat_Risseki.bytDoshituID = dat_Doshitu.bytDoshituID)) LEFT JOIN dat_Kosyu ON (dat_Risseki.bytSekkeijyotai = dat_Kosyu.bytSekkeijyotai) AND (dat_Risseki.intKosyuID = dat_Kosyu.intKosyuID)" & " Where (((dat_Risseki.bytSekkeijyotai) = " & planMode & "))" & " GROUP BY dat_Risseki.intKosyuID, dat_Doshitu.bytDkbn, dat_Risseki.bytDoshituID, dat_Kosyu.strKosyuShort1, dat_Kosyu.strKosyuShort2, dat_Kosyu.strKosyuShort3, dat_Doshitu.strDoshituNameS, dat_Kosyu.strTanni, dat_Kosyu.intKosyuJyun, dat_Doshitu.bytDoshituJyun" & " ORDER BY dat_Kosyu.intKosyuJyun, dat_Doshitu.bytDkbn, dat_Doshitu.bytDoshituJyun;", dbFi)

        ' ヘッダー情報
        ' データ出力
        RCnt = RsOut.Rows.Count

        ' With no rows, the layout, body and Generate are all skipped. The document is still
        ' returned, with nothing in it.
        If RCnt > 0 Then

        '基本出力をA4の横向き
        With rpt_renamed.PageLayout
            .PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
            .PageSettings.Landscape = True 'A4:横
            .Document.DocumentInfo.Title = "数量計算総括書"

            Dim PageHeader As New C1.C1Preview.RenderTable
            'タイトル作成
            PageHeader.Cells(0, 0).Text = "数量計算総括書"
            ' [PageNo] is a C1 text tag that is replaced by the current page number when the page
            ' is rendered.
            PageHeader.Cells(0, 1).Text = "（Ｎｏ．[PageNo]）"

            '空白の列を作成することによってページ番号を下から
            PageHeader.Cells(0, 2).Text = " "

            PageHeader.Cols(0).Style.Font = New Font("ＭＳ ゴシック", 18)
            PageHeader.Cols(0).Width = CType("5cm", C1.C1Preview.Unit)
            PageHeader.Cols(1).Style.Font = New Font("ＭＳ ゴシック", 10)
            PageHeader.Cols(1).Width = CType("2cm", C1.C1Preview.Unit)
            PageHeader.Cols(1).Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Bottom

            PageHeader.StretchColumns = C1.C1Preview.StretchTableEnum.Never
            PageHeader.ColumnSizingMode = C1.C1Preview.TableSizingModeEnum.Fixed

            .PageHeader = PageHeader

            .PageHeader.Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left

            '印字開始位置、改行ピッチ調整
            .PageSettings.TopMargin = New C1.C1Preview.Unit(1417.5, C1.C1Preview.UnitTypeEnum.Twip)
            ' Twips are 567 per centimetre, so this gives 1.5 cm, and the top margin of 1417.5
            ' gives 2.5 cm.
            .PageSettings.LeftMargin = New C1.C1Preview.Unit(850.5, C1.C1Preview.UnitTypeEnum.Twip)
            .PageSettings.RightMargin = 0
            .PageSettings.BottomMargin = 0

                ' This blank line and the buf title line are repeated after each page break, so
                ' every page starts the same way.
                rpt_renamed.Body.Children.Add(New C1.C1Preview.RenderText(" "))
                rpt_renamed.Body.Children.Add(New C1.C1Preview.RenderText(buf, fnt))
                ' 上罫線
            cY1 = "^+~B" & CStr(720) & "|" & "^+~B" & CStr(1080) & "|" & "^+~B" & CStr(3240) & "|" & "^+~B" & CStr(1260) & "|" & "^+~B" & CStr(900)

            '項目
            OutBuff = "番号" & "|" & "工種番号" & "|" & "工種名及び土質名規格" & "|" & "数　量" & "|" & "単位"
            ' 下罫線
            cY2 = "+^B" & CStr(720) & "|" & "+^B" & CStr(1080) & "|" & "<+BRDot" & CStr(1080) & "|" & "<+BRDot" & CStr(1080) & "|" & "<+B" & CStr(1080) & "|" & ">+B" & CStr(1260) & "|" & "^+B" & CStr(900)

            ' Cnt is the 1-based page number, and RecCnt below is derived from it.
            Cnt = 1
            RenArea1 = Nothing
            RenArea2 = Nothing

            Do While True
                ' Each pass of k fills one page: k 1 to 29 go to the left area and k 30 to 58 to
                ' the right area.
                For k = 1 To 58 Step 1
                    If k = 1 Then
                        'ヘッダー内はこれ以上項目を入れられない(多すぎるため)
                        'そこで、本編用の位置指定を行う

                        RenArea1 = New C1.C1Preview.RenderArea
                        RenArea1.X = CType("1.5cm", C1.C1Preview.Unit)
                        RenArea1.Y = CType("4cm", C1.C1Preview.Unit)
                        RenArea1.Width = CType("13.5cm", C1.C1Preview.Unit)
                        rpt_renamed.Body.Children.Add(RenArea1)

                        Dim ReTable As C1.C1Preview.RenderTable = GetRenderTable(cY1, OutBuff, fnt, 0)
                        ReTable.Style.GridLines.Top = New C1.C1Preview.LineDef(CType("0.5pt", C1.C1Preview.Unit), System.Drawing.Color.Black)

                        RenArea1.Children.Add(ReTable)
                    ElseIf k = 30 Then
                        RenArea2 = New C1.C1Preview.RenderArea
                        RenArea2.X = CType("14.5cm", C1.C1Preview.Unit)
                        RenArea2.Y = CType("4cm", C1.C1Preview.Unit)
                        RenArea2.Width = CType("13.5cm", C1.C1Preview.Unit)
                        rpt_renamed.Body.Children.Add(RenArea2)

                        Dim ReTable As C1.C1Preview.RenderTable = GetRenderTable(cY1, OutBuff, fnt, 0)
                        ReTable.Style.GridLines.Top = New C1.C1Preview.LineDef(CType("0.5pt", C1.C1Preview.Unit), System.Drawing.Color.Black)

                        RenArea2.Children.Add(ReTable)
                    End If

                    ' Maps the page slot to a 1-based row number. On page 2 (Cnt = 2), k = 1 gives
                    ' 59 and k = 58 gives 116.
                    RecCnt = (k + (58 * (Cnt - 1)))

                    buff = RecCnt.ToString().PadLeft(3) & "|"
                    ' Slots past the last row still get a line, but it holds only the running
                    ' number, which pads the final page to 58 lines.
                    If RecCnt <= RCnt Then

                        ' The row string has seven fields, matching the seven entries in cY2. The
                        ' header has five fields, matching the five entries in cY1.
                        With RsOut.Rows(RecCnt - 1)
                            '番号
                            buff = buff & CStr(.Item("intKosyuID").ToString().PadLeft(3) & "|")
                            '工種番号
                            buff = buff + .Item("strKosyuShort1") + "|"
                            buff = buff + .Item("strKosyuShort2") + "|"
                            '工種名及び土質名規格
                            If .Item("bytDoshituID") = 0 Then
                                buff = buff + .Item("strKosyuShort3") + "|"
                            Else
                                buff = buff + .Item("strDoshituNameS") + "|"
                            End If
                            '数　量
                            buff = buff & CStr(Format(.Item("sngSuryo"), "0.0") & "|")
                            '単位
                            buff = buff + .Item("strTanni")
                        End With
                    End If

                    If k <= 29 Then
                        RenArea1.Children.Add(GetRenderTable(cY2, buff, fnt, 0))
                    Else
                        RenArea2.Children.Add(GetRenderTable(cY2, buff, fnt, 0))
                    End If

                Next k

                ' Stops once this page's last slot reaches the row count. With 70 rows, page 1
                ' ends at 58 < 70, so page 2 follows and ends at 116 ≥ 70, which ends the loop.
                ' With exactly 58 rows, only one page is produced.
                If Cnt * 58 >= RCnt Then
                    Exit Do
                End If

                pagebreak_para = New C1.C1Preview.RenderText
                pagebreak_para.Text = ""   ' ←なんかダミーを作っておかないと普通の改行ができない。
                pagebreak_para.BreakBefore = C1.C1Preview.BreakEnum.Page

                ' The page break is added only when another page follows, so no trailing blank
                ' page appears.
                rpt_renamed.Body.Children.Add(pagebreak_para)

                rpt_renamed.Body.Children.Add(New C1.C1Preview.RenderText(" "))
                rpt_renamed.Body.Children.Add(New C1.C1Preview.RenderText(buf, fnt))

                Cnt = Cnt + 1

            Loop

        End With

            ' Generate lays out the whole body, and only runs when there are rows. The caller
            ' receives the document already paginated.
            rpt_renamed.Generate()

        End If

        ' ＤＢクローズ
        RsOut.Dispose()
        ' The connection is closed whether or not any rows were found.
        dbFi.Close()

        RsOut = Nothing
        dbFi = Nothing

        Return rpt_renamed

    End Function

End Module
