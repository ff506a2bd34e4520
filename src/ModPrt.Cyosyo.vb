' Builds an A4 landscape C1 preview document for the 土積調書 report from two OleDb databases: soil
' types, report-class headers and per-station volumes. The report classes are first laid out left
' to right and split into horizontal pages no wider than 15309 twips. For each page the code
' builds four parallel header rows of cell texts and cell widths, and records the x positions of
' group dividers. The stations are then walked in blocks of 40, one vertical page per block, and
' every horizontal page is printed for each block: the header, one row per station filled cell by
' cell, the page subtotals and, on the last block only, the cumulative totals. Station order
' numbers captured while horizontal page 1 is printed set the ranges that the subtotal queries use
' on every horizontal page of the same block.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports C1.C1Preview

Partial Module ModPrt

    '************************************************************************************************
    '　機能：土積調書の印刷処理
    '　引数：なし
    '　戻値：プレビューオブジェクト
    '
    '　備考
    '
    '************************************************************************************************
    Public Function PrintCyosyo() As C1.C1Preview.C1PrintDocument
        Dim vntID As Object
        Dim dbsSei As OleDb.OleDbConnection
        Dim dbsTmp As OleDb.OleDbConnection

        ' Index into dtbCyobun.Rows of the first report class on the horizontal page being
        ' printed. It is looked up again for each page from strPageBunrui.
        Dim intStartRow As Integer     ' 各ページ先頭の調書種類の行

        Dim dtb As System.Data.DataTable
        Dim dtbCyobun As System.Data.DataTable
        Dim rs12 As System.Data.DataTable    ' ヘッダー１
        Dim rs13 As System.Data.DataTable    ' ヘッダー２
        Dim dtbSokuten As System.Data.DataTable
        Dim dtbDosekiCy As System.Data.DataTable
        ' Only indexes 1 to 3 are filled. Each holds the soil-type IDs of class 1, of class 2, or
        ' of both classes. Data cells are emitted in this row order, so it must match the order of
        ' the names in the header row 4.
        Dim dtbCpou(3) As System.Data.DataTable   '土質（分類）を使いまわす

        ' The first index is the horizontal page (1 to 13) and the second is the header row (1 to
        ' 4). Each text segment is appended together with its width segment, so the '|'-separated
        ' parts of the two strings stay in step cell for cell.
        Dim strCyou(13, 4) As String     ' 見出し欄の文字列
        Dim strCyou1(13, 4) As String    ' 見出し欄の幅
        Dim lngKm(5) As Long
        Dim strPageBunrui(13, 2) As String   ' 各ページの先頭と最後の調書種類
        ' Holds at most 10 divider positions per horizontal page, in twips from the left edge.
        ' intLine counts how many are used, so an eleventh group start on one page would fall
        ' outside the array.
        Dim lngLine(13, 10) As Long      ' 縦線の位置
        Dim intLine(13) As Integer       ' 縦線の数

        Dim StrTmpShimei As String
        Dim StrTxt As String
        Dim strCyousa(4) As String
        Dim strH4Text As String = ""
        Dim strH4Width As String = ""
        Dim strSQL As String        ' SQL文

        ' 使用機、工区の文字列
        Dim bytKikai(3) As Byte
        ' These arrays are indexed by the soil class bytDkbn. bytKikai(n) counts the soil types of
        ' class n, strKikai(n) collects their short names, and strKikai1(n) holds one 720-twip
        ' width segment per name. Index 3 of bytKikai is the sum of classes 1 and 2.
        Dim strKikai(2) As String
        Dim strKikai1(2) As String

        Dim i As Integer
        Dim k As Integer
        Dim m As Integer
        Dim lngT1 As Integer

        Dim bytPage As Byte
        Dim bytPageXMax As Byte
        Dim intPageYMax As Integer
        Dim Cyosyo As Integer

        Dim lngKmSum As Long
        Dim lngHaba As Long
        Dim lngKa1 As Long
        Dim lngKa2 As Long
        Dim lngTmpKm As Long
        Dim lngS As Long
        Dim lngST As Long
        Dim lngET As Long

        Dim bytDt1 As Byte
        Dim bytDt2 As Byte

        Dim strRName As String
        Dim dt As C1.C1Preview.PageLayout
        Dim pPrintDoc As C1.C1Preview.C1PrintDocument

        Dim lngKa As Long
        Dim strTmp As String
        Dim intHeadSplit As Integer
        Dim printwidth As Integer
        Dim LineHeight As Integer

        Dim strLineB1 As String
        Dim strLineB2 As String
        Dim strLineB3 As String
        Dim intCntPage As Integer

        Dim row As DataRow
        Dim rowCy As DataRow
        Dim rowH As DataRow
        Dim vntDTmp As Object
        Dim vntSokutenmei As Object

        Dim txtPrint As C1.C1Preview.RenderText
        Dim RendArea As C1.C1Preview.RenderArea
        Dim rtable As C1.C1Preview.RenderTable

        pPrintDoc = New C1.C1Preview.C1PrintDocument()
        ' The returned name is printed next to the page number on every page.
        strRName = get_Rname("", "")
        dt = pPrintDoc.PageLayout
        dt.Document.DocumentInfo.Title = "土積調書"
        dt.PageSettings.PaperKind = Printing.PaperKind.A4
        ' 用紙を横に設定
        dt.PageSettings.Landscape = True

        ' ページヘッダー
        dt.PageHeader = New C1.C1Preview.RenderText("      土積調書")
        dt.PageHeader.Style.FontName = "ＭＳ ゴシック"
        dt.PageHeader.Style.FontSize = 18
        dt.PageHeader.Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left

        dt.PageSettings.RightMargin = CType("0.5cm", Unit) '余白の設定
        dt.PageSettings.TopMargin = CType("2.5cm", Unit) '余白の設定
        dt.PageSettings.LeftMargin = New Unit(1134, UnitTypeEnum.Twip)
        dt.PageSettings.BottomMargin = CType(0, Unit)

        '=========================================================================
        ' 印刷可能幅設定（1ページあたりの幅（twip))
        '=========================================================================
        printwidth = 15309

        '=========================================================================
        ' 項目間隔（改行幅）をテキスト幅から計算
        '=========================================================================
        Dim fontname As String = "ＭＳ 明朝"
        Dim fontsize As Single = 7
        Dim font As New System.Drawing.Font(fontname, fontsize, GraphicsUnit.Point)

        ' LineHeight is later multiplied by the number of rows in a page area and passed as points
        ' to size the vertical divider lines.
        LineHeight = TextHeight(font)

        '=========================================================================
        ' オープンDB(本体、一時)
        '=========================================================================
        dbsSei = OpenDatabase(DBSysVer, GPath)
        ' dbsSei supplies only the header tables (TCyosyoHeader, 1 and 2). Soil types, stations
        ' and volumes all come from dbsTmp.
        dbsTmp = OpenDatabase("Tmp.ewj", GPath)

        '使用機数,工区の文字列に初期値空文字列をあてておく
        bytKikai(1) = 0
        bytKikai(2) = 0
        bytKikai(3) = 0
        strKikai(1) = ""
        strKikai(2) = ""
        strKikai1(1) = ""
        strKikai1(2) = ""
        bytDt1 = 0
        bytDt2 = 0

        '土質分類登録区分が設計対象ならば順番に
        strSQL = "SELECT dat_Doshitu.bytDkbn, dat_Doshitu.bytDoshituJyun, dat_Doshitu.strDoshituNameS"
        strSQL = strSQL & " From dat_Doshitu"
        strSQL = strSQL & " Where (((dat_Doshitu.bytSekkeijyotai) = " & planMode & "))"
        strSQL = strSQL & " ORDER BY dat_Doshitu.bytDkbn, dat_Doshitu.bytDoshituJyun;"
        ' Rows come sorted by class and then by order within the class, the same order as the
        ' dtbCpou queries below. This keeps the soil name columns in the header aligned with the
        ' volume cells.
        dtb = OpenRecordset(strSQL, dbsTmp)
        For Each row In dtb.Rows
            ' bytDkbn is used directly as an array index. A value outside 0 to 2 would fall
            ' outside strKikai and strKikai1.
            bytKikai(row(0)) = bytKikai(row(0)) + 1
            strKikai(row(0)) = strKikai(row(0)) & "|" & row(2)
            strKikai1(row(0)) = strKikai1(row(0)) & "|+^" & 720
        Next

        ' Class 3 report columns show every soil type of classes 1 and 2 together.
        bytKikai(3) = bytKikai(1) + bytKikai(2)

        ' 見出し欄に印字する文字列の設定
        For i = 1 To 13
            ' Each page starts with the station-name column, 900 twips wide, labelled only on
            ' header row 3. For this reason the running width lngKmSum restarts at 900 on every
            ' page.
            strCyou(i, 1) = " "                   ' 第１土
            strCyou(i, 2) = " "                   ' 第2土
            strCyou(i, 3) = "測　点"
            strCyou(i, 4) = ""
            strCyou1(i, 1) = "^+" & 900
            strCyou1(i, 2) = "^+" & 900
            strCyou1(i, 3) = "^+" & 900
            strCyou1(i, 4) = "^+" & 900
        Next

        bytPage = 1
        strSQL = "SELECT TCyosyoHeader.*"
        strSQL = strSQL & " From TCyosyoHeader"
        strSQL = strSQL & " ORDER BY CInt([strCyosyobunrui]);"

        dtbCyobun = OpenRecordset(strSQL, dbsSei)
        dtbCyobun.PrimaryKey = New DataColumn() {dtbCyobun.Columns("strCyosyobunrui")}

        strSQL = "SELECT TCyosyoHeader1.*"
        strSQL = strSQL & " From TCyosyoHeader1"
        rs12 = OpenRecordset(strSQL, dbsSei)
        rs12.PrimaryKey = New DataColumn() {rs12.Columns("bytKbn1")}
        strSQL = "SELECT TCyosyoHeader2.*"
        strSQL = strSQL & " From TCyosyoHeader2"
        rs13 = OpenRecordset(strSQL, dbsSei)
        rs13.PrimaryKey = New DataColumn() {rs13.Columns("bytKbn2")}

        ' The first horizontal page starts with the first report class in CInt order.
        ' TCyosyoHeader must therefore contain at least one row.
        strPageBunrui(1, 1) = dtbCyobun.Rows(0)("strCyosyoBunrui")
        strLineB1 = "B"
        strLineB2 = "B"
        strLineB3 = ""
        ' lngKmSum is the x position, in twips, at which the next column starts on the current
        ' horizontal page.
        lngKmSum = 900

        ' 調書種類ごとに見出しの文字列と幅を組み立てる
        For Each rowCy In dtbCyobun.Rows
            strLineB3 = ""
            If rowCy("blnLine3") Then
                strLineB3 = "B"
            End If
            vntID = rowCy("strCyosyoBunrui")
            ' Classes "37" and "38" always get one fixed 1080-twip column, labelled from strH4,
            ' whatever their soil class.
            If vntID = "37" OrElse vntID = "38" Then
                lngHaba = 1080
                strH4Text = "|" & rowCy("strH4")
                strH4Width = "|+^" & 1080
            Else
                vntDTmp = rowCy("bytDoshituBunrui")
                ' For soil classes 1 to 3 the width is 720 twips per soil type, widened to at
                ' least bytdsu columns with blank name cells. A class with no soil types gets
                ' width 0 and takes up no column at all.
                Select Case vntDTmp
                    Case 1
                        If bytKikai(1) = 0 Then
                            lngHaba = 0
                        Else
                            strH4Text = strKikai(1)
                            strH4Width = strKikai1(1)
                            ' Example: with 3 class-1 soil types and bytdsu = 5, lngHaba = 3600
                            ' and two blank name cells are added. With 6 types and bytdsu = 5,
                            ' lngHaba = 4320 and no padding is added.
                            If bytKikai(1) < rowCy("bytdsu") Then
                                lngHaba = rowCy("bytdsu") * 720
                                strH4Text &= New String("|"c, rowCy("bytdsu") - bytKikai(1))
                                For i = 1 To rowCy("bytdsu") - bytKikai(1)
                                    strH4Width = strH4Width & "|^+" & 720
                                Next
                            Else
                                lngHaba = bytKikai(1) * 720
                            End If
                        End If

                    Case 2
                        If bytKikai(2) = 0 Then
                            lngHaba = 0
                        Else
                            strH4Text = strKikai(2)
                            strH4Width = strKikai1(2)
                            If bytKikai(2) < rowCy("bytdsu") Then
                                lngHaba = rowCy("bytdsu") * 720
                                strH4Text &= New String("|"c, rowCy("bytdsu") - bytKikai(2))
                                For i = 1 To rowCy("bytdsu") - bytKikai(2)
                                    strH4Width = strH4Width & "|^+" & 720
                                Next
                            Else
                                lngHaba = bytKikai(2) * 720
                            End If
                        End If

                    Case 3
                        ' Class 3 lists the class-2 names before the class-1 names. dtbCpou(3) is
                        ' sorted bytDkbn DESC to give its data cells the same order.
                        strH4Text = strKikai(2) & strKikai(1)
                        strH4Width = strKikai1(2) & strKikai1(1)
                        If bytKikai(3) = 0 Then
                            lngHaba = 0
                        ElseIf bytKikai(3) < rowCy("bytdsu") Then
                            lngHaba = rowCy("bytdsu") * 720
                            strH4Text &= New String("|"c, rowCy("bytdsu") - bytKikai(3))
                            For i = 1 To rowCy("bytdsu") - bytKikai(3)
                                strH4Width = strH4Width & "|^+" & 720
                            Next
                        Else
                            lngHaba = bytKikai(3) * 720
                        End If

                    ' Any other soil class is a single 720-twip column labelled from strH4.
                    Case Else
                        lngHaba = 720
                        strH4Text = "|" & rowCy("strH4")
                        strH4Width = "|+^" & 720
                End Select
            End If

            ' 印刷可能幅を超える場合は次のページへ
            If lngKmSum + lngHaba > printwidth Then
                If bytDt1 > 0 Then
                    rowH = rs12.Rows.Find(bytDt1)
                    ' Group key 6 is written without the "B" marker in its row-1 width. All other
                    ' keys get it.
                    If bytDt1 = 6 Then
                        strLineB1 = ""
                    Else
                        strLineB1 = "B"
                    End If
                    strCyou1(bytPage, 1) = strCyou1(bytPage, 1) & "|^+" & strLineB1 & lngKa1
                    If TextWidth(rowH("strH1"), font) * 1.2 <= lngKa1 Then
                        strCyou(bytPage, 1) = strCyou(bytPage, 1) & "|" & rowH("strH1")
                    Else
                        ' If the group label does not fit, only a share of its characters, in
                        ' tenths, is printed. Example: lngKa1 = 1440 and a scaled text width of
                        ' 3600 give lngKa = 4, so a 10-character label prints its first 4
                        ' characters here.
                        lngKa = Int(lngKa1 / (TextWidth(rowH("strH1"), font) * 1.2) * 10)
                        strTmp = Left(rowH("strH1"), Int(Len(rowH("strH1")) * lngKa / 10))
                        strCyou(bytPage, 1) = strCyou(bytPage, 1) & "|" & strTmp
                        ' This flag tells the group-closing code on the next page to print the
                        ' remaining right-hand part of the label.
                        intHeadSplit = 1
                    End If
                End If
                If bytDt2 > 0 Then
                    rowH = rs13.Rows.Find(bytDt2)
                    ' Row 2 labels are never split. If a label does not fit the part of the group
                    ' on this page, the cell keeps its width but has no text.
                    strCyou1(bytPage, 2) = strCyou1(bytPage, 2) & "|^+" & strLineB2 & lngKa2
                    If TextWidth(rowH("strH2"), font) * 1.2 <= lngKa2 Then
                        strCyou(bytPage, 2) = strCyou(bytPage, 2) & "|" & rowH("strH2")
                    End If
                End If
                bytPage = bytPage + 1
                lngKmSum = 900
                lngKa1 = 0
                lngKa2 = 0
                ' A class is never split across pages. The class that overflowed becomes the first
                ' class of the new page, with the running widths reset.
                strPageBunrui(bytPage, 1) = rowCy("strCyosyoBunrui")
            End If

            ' A divider is recorded at the left edge of a column when it is ungrouped in row 1 or
            ' starts a different row-1 group. Consecutive classes in one group therefore share a
            ' single divider.
            If lngHaba > 0 AndAlso (rowCy("bytkbn1") = 0 Or rowCy("bytkbn1") <> bytDt1) Then
                intLine(bytPage) = intLine(bytPage) + 1
                lngLine(bytPage, intLine(bytPage)) = lngKmSum
            End If

            If lngHaba > 0 Then
                lngKmSum = lngKmSum + lngHaba
                ' Row 1 has three cases: an ungrouped class gets its own cell, a class with a new
                ' group key closes the open group and starts another, and a class with the same
                ' key only widens the open group.
                If rowCy("bytkbn1") = 0 Then
                    ' The open group is closed by emitting one cell as wide as all of its classes
                    ' together. Its label comes from TCyosyoHeader1, printed only if 1.2 times its
                    ' text width fits.
                    If bytDt1 <> 0 AndAlso lngKa1 > 0 Then
                        strCyou1(bytPage, 1) = strCyou1(bytPage, 1) & "|^+" & strLineB1 & lngKa1
                        rowH = rs12.Rows.Find(bytDt1)
                        ' If the first field of the found header row is null, an empty cell of the
                        ' same width is appended instead.
                        If Not rowH.IsNull(0) Then
                            If TextWidth(rowH("strH1"), font) * 1.2 <= lngKa1 Then
                                strCyou(bytPage, 1) = strCyou(bytPage, 1) & "|" & rowH("strH1")
                            Else
                                strCyou(bytPage, 1) = strCyou(bytPage, 1) & "|"
                            End If
                        Else
                            strCyou(bytPage, 1) = strCyou(bytPage, 1) & "|"
                        End If
                        lngKa1 = 0
                    End If
                    bytDt1 = 0
                    strCyou1(bytPage, 1) = strCyou1(bytPage, 1) & "|^+" & lngHaba
                    strCyou(bytPage, 1) = strCyou(bytPage, 1) & "|" & rowCy("strH1")
                ElseIf rowCy("bytkbn1") <> bytDt1 Then
                    If bytDt1 <> 0 AndAlso lngKa1 > 0 Then
                        strCyou1(bytPage, 1) = strCyou1(bytPage, 1) & "|^+" & strLineB1 & lngKa1
                        rowH = rs12.Rows.Find(bytDt1)
                        If Not rowH.IsNull(0) Then
                            If TextWidth(rowH("strH1"), font) * 1.2 <= lngKa1 Then
                                strCyou(bytPage, 1) = strCyou(bytPage, 1) & "|" & rowH("strH1")
                            ElseIf intHeadSplit = 1 Then
                                lngKa = Int(lngKa1 / (TextWidth(rowH("strH1"), font) * 1.2) * 10)
                                strTmp = Right(rowH("strH1"), Int(Len(rowH("strH1")) * lngKa / 10))
                                strCyou(bytPage, 1) = strCyou(bytPage, 1) & "|" & strTmp
                                intHeadSplit = 0
                            Else
                                strCyou(bytPage, 1) = strCyou(bytPage, 1) & "|"
                            End If
                        Else
                            strCyou(bytPage, 1) = strCyou(bytPage, 1) & "|"
                        End If
                    End If
                    bytDt1 = rowCy("bytkbn1")
                    lngKa1 = lngHaba
                Else
                    ' A class with the same group key widens the open cell. Example: two 720-twip
                    ' classes in group 2 make lngKa1 = 1440, giving one merged cell.
                    lngKa1 = lngKa1 + lngHaba
                End If

                ' Row 2 follows the same grouping scheme with bytkbn2 and TCyosyoHeader2. An
                ' ungrouped class closes any open group here, even when its accumulated width is
                ' 0.
                If rowCy("bytkbn2") = 0 Then
                    If bytDt2 <> 0 Then
                        strLineB2 = "B"
                        strCyou1(bytPage, 2) = strCyou1(bytPage, 2) & "|^+" & strLineB2 & lngKa2
                        rowH = rs13.Rows.Find(bytDt2)
                        If Not rowH.IsNull(0) Then
                            If TextWidth(rowH("strH2"), font) * 1.2 <= lngKa2 Then
                                strCyou(bytPage, 2) = strCyou(bytPage, 2) & "|" & rowH("strH2")
                            Else
                                strCyou(bytPage, 2) = strCyou(bytPage, 2) & "|"
                            End If
                        Else
                            strCyou(bytPage, 2) = strCyou(bytPage, 2) & "|"
                        End If
                        lngKa2 = 0
                    End If
                    bytDt2 = 0
                    ' blnLine2 decides whether an ungrouped row-2 cell carries the "B" marker.
                    If rowCy("blnLine2") Then
                        strCyou1(bytPage, 2) = strCyou1(bytPage, 2) & "|^+B" & lngHaba
                    Else
                        strCyou1(bytPage, 2) = strCyou1(bytPage, 2) & "|^+" & lngHaba
                    End If
                    strCyou(bytPage, 2) = strCyou(bytPage, 2) & "|" & rowCy("strH2")
                ElseIf rowCy("bytkbn2") <> bytDt2 Then
                    If bytDt2 <> 0 AndAlso lngKa2 > 0 Then
                        strCyou1(bytPage, 2) = strCyou1(bytPage, 2) & "|^+" & strLineB2 & lngKa2
                        rowH = rs13.Rows.Find(bytDt2)
                        If Not rowH.IsNull(0) Then
                            If TextWidth(rowH("strH2"), font) * 1.2 <= lngKa2 Then
                                strCyou(bytPage, 2) = strCyou(bytPage, 2) & "|" & rowH("strH2")
                            Else
                                strCyou(bytPage, 2) = strCyou(bytPage, 2) & "|"
                            End If
                        Else
                            strCyou(bytPage, 2) = strCyou(bytPage, 2) & "|"
                        End If
                        lngKa2 = lngHaba
                    End If
                    bytDt2 = rowCy("bytkbn2")
                    lngKa2 = lngHaba
                Else
                    lngKa2 = lngKa2 + lngHaba
                End If

                ' Row 3 always gets one cell per class. Row 4 gets the whole per-soil-type segment
                ' string built above.
                strCyou1(bytPage, 3) = strCyou1(bytPage, 3) & "|^+" & strLineB3 & lngHaba
                strCyou(bytPage, 3) = strCyou(bytPage, 3) & "|" & rowCy("strH3")
                strCyou1(bytPage, 4) = strCyou1(bytPage, 4) & strH4Width
                strCyou(bytPage, 4) = strCyou(bytPage, 4) & strH4Text
            End If
            ' This is updated for every class, including zero-width ones, so it ends as the last
            ' class assigned to this page. The print loops stop there.
            strPageBunrui(bytPage, 2) = rowCy("strCyosyoBunrui")
        Next

        ' After the last class, any groups still open are closed on the final horizontal page.
        If bytDt1 > 0 Then
            rowH = rs12.Rows.Find(bytDt1)
            If Not rowH.IsNull(0) Then
                strCyou1(bytPage, 1) = strCyou1(bytPage, 1) & "|^+" & strLineB1 & lngKa1
                If TextWidth(rowH("strH1"), font) * 1.2 <= lngKa1 Then
                    strCyou(bytPage, 1) = strCyou(bytPage, 1) & "|" & rowH("strH1")
                End If
            End If
        End If
        If bytDt2 > 0 Then
            rowH = rs13.Rows.Find(bytDt2)
            If Not rowH.IsNull(0) Then
                strCyou1(bytPage, 2) = strCyou1(bytPage, 2) & "|^+" & strLineB2 & lngKa2
                If TextWidth(rowH("strH2"), font) <= lngKa2 Then
                    strCyou(bytPage, 2) = strCyou(bytPage, 2) & "|" & rowH("strH2")
                End If
            End If
        End If
        rs12.Dispose()
        rs13.Dispose()
        ' Number of horizontal pages. Every vertical block prints this many pages.
        bytPageXMax = bytPage

        strSQL = "SELECT dat_Sokuten.*"
        strSQL = strSQL & " FROM dat_KeisanJyoken INNER JOIN dat_Sokuten ON dat_KeisanJyoken.bytSekkeijyotai = dat_Sokuten.bytSekkeijyotai"
        ' Only stations whose order number lies between lngStartJyunban and lngEndJyunban of
        ' dat_KeisanJyoken are printed, in order-number order.
        strSQL = strSQL & " WHERE (((dat_Sokuten.lngJyunban) Between [lngStartJyunban] And [lngEndJyunban]) AND ((dat_Sokuten.bytSekkeijyotai)=" & planMode & "))"
        strSQL = strSQL & " ORDER BY dat_Sokuten.lngJyunban"
        dtbSokuten = OpenRecordset(strSQL, dbsTmp)

        ' 縦のページ数（1ページ40測点）
        intPageYMax = dtbSokuten.Rows.Count \ 40 + IIf(dtbSokuten.Rows.Count Mod 40 > 0, 1, 0)

        ' 土質の分類ごとの土質ID
        strSQL = "SELECT dat_Doshitu.bytDoshituID"
        strSQL = strSQL & " From dat_Doshitu"
        strSQL = strSQL & " Where (((dat_Doshitu.bytDkbn) = 1) and ((dat_Doshitu.bytSekkeijyotai)=" & planMode & "))"
        strSQL = strSQL & " ORDER BY dat_Doshitu.bytDkbn, dat_Doshitu.bytDoshituJyun;"
        dtbCpou(1) = OpenRecordset(strSQL, dbsTmp)
        strSQL = "SELECT dat_Doshitu.bytDoshituID"
        strSQL = strSQL & " From dat_Doshitu"
        strSQL = strSQL & " Where (((dat_Doshitu.bytDkbn) = 2) and ((dat_Doshitu.bytSekkeijyotai)=" & planMode & "))"
        strSQL = strSQL & " ORDER BY dat_Doshitu.bytDkbn, dat_Doshitu.bytDoshituJyun;"
        dtbCpou(2) = OpenRecordset(strSQL, dbsTmp)
        strSQL = "SELECT dat_Doshitu.bytDoshituID"
        strSQL = strSQL & " From dat_Doshitu"
        strSQL = strSQL & " Where (((dat_Doshitu.bytSekkeijyotai)=" & planMode & "))"
        ' The DESC order puts class-2 IDs before class-1 IDs, matching the name order in the class
        ' 3 header.
        strSQL = strSQL & " ORDER BY dat_Doshitu.bytDkbn DESC, dat_Doshitu.bytDoshituJyun;"
        dtbCpou(3) = OpenRecordset(strSQL, dbsTmp)
        intCntPage = 0

        ' Horizontal page 1 of each block is always printed first. The station ranges captured
        ' there are then used by the subtotal queries of the later horizontal pages in the same
        ' block.
        For Cyosyo = 1 To intPageYMax
            For bytPage = 1 To bytPageXMax
                ' Every page except the very first begins with an empty text that forces a page
                ' break.
                If Not (Cyosyo = 1 And bytPage = 1) Then
                    ' 改ページ
                    txtPrint = New C1.C1Preview.RenderText
                    txtPrint.Text = ""
                    txtPrint.BreakBefore = C1.C1Preview.BreakEnum.Page
                    pPrintDoc.Body.Children.Add(txtPrint)
                End If

                ' ページ番号
                txtPrint = New C1.C1Preview.RenderText("Page：横 " & bytPage.ToString().PadLeft(2) & "/" & bytPageXMax.ToString().PadLeft(2) & "，縦 " & Cyosyo.ToString().PadLeft(2) & "/" & intPageYMax.ToString().PadLeft(2), font)
                ' The page number is placed 11700 twips from the left, on the same line as the
                ' report name.
                txtPrint.X = New Unit(11700, UnitTypeEnum.Twip)
                txtPrint.Y = CType(0, Unit)
                RendArea = New C1.C1Preview.RenderArea
                pPrintDoc.Body.Children.Add(RendArea)
                RendArea.Children.Add(txtPrint)
                RendArea.Children.Add(New C1.C1Preview.RenderText("　　"))
                RendArea.Children.Add(New C1.C1Preview.RenderText("　　　　　　　　" & strRName, font))

                ' 見出し
                RendArea = New C1.C1Preview.RenderArea
                pPrintDoc.Body.Children.Add(RendArea)
                rtable = GetRenderTable(strCyou1(bytPage, 1), strCyou(bytPage, 1), font, 0)
                rtable.Style.GridLines.Top = New C1.C1Preview.LineDef(CType("0.5pt", Unit), Color.Black)
                RendArea.Children.Add(rtable)
                RendArea.Children.Add(GetRenderTable(strCyou1(bytPage, 2), strCyou(bytPage, 2), font, 0))
                RendArea.Children.Add(GetRenderTable(strCyou1(bytPage, 3), strCyou(bytPage, 3), font, 0))
                rtable = GetRenderTable(strCyou1(bytPage, 4), strCyou(bytPage, 4), font, 0)
                rtable.Style.GridLines.Bottom = New C1.C1Preview.LineDef(CType("0.5pt", Unit), Color.Black)
                RendArea.Children.Add(rtable)

                ' このページの先頭の調書種類を探す
                For lngT1 = 0 To dtbCyobun.Rows.Count - 1
                    If dtbCyobun.Rows(lngT1)("strCyosyobunrui") = strPageBunrui(bytPage, 1) Then
                        intStartRow = lngT1
                    End If
                Next
                StrTmpShimei = ""
                ' This width string is used by every data, subtotal and total row on the page. It
                ' starts with the 900-twip station column and gets the class columns only while m
                ' = 1.
                StrTmpShimei = "+<" & 900
                lngKmSum = lngTmpKm + 900

                ' Always 40 rows per page, so every page has the same height. Rows past the last
                ' station are printed blank.
                For m = 1 To 40
                    If (Cyosyo - 1) * 40 + m > dtbSokuten.Rows.Count Then
                        ' An empty row made only of separators, using the same width string as the
                        ' filled rows.
                        StrTxt = "||||||||||||||||||||||||||||||"
                    Else
                        vntSokutenmei = dtbSokuten.Rows((Cyosyo - 1) * 40 + m - 1)
                        ' Only horizontal page 1 records the order numbers. lngST is the first
                        ' station of the block, lngET the latest one, and lngS the first station
                        ' of the whole report.
                        If bytPage = 1 Then
                            lngET = vntSokutenmei("lngJyunban")
                            If m = 1 Then
                                lngST = vntSokutenmei("lngJyunban")       '該当頁始点順番
                                If Cyosyo = 1 Then
                                    lngS = vntSokutenmei("lngJyunban")
                                End If
                            End If
                        End If
                        ' 印字文字成型
                        StrTxt = FormatSokutenmei(vntSokutenmei("strSokutenmei"))
                        For lngT1 = intStartRow To dtbCyobun.Rows.Count - 1
                            rowCy = dtbCyobun.Rows(lngT1)
                            ' The widths are built on the first row only. That row always has a
                            ' station, because the block count is rounded up, so StrTmpShimei is
                            ' complete before any blank row uses it.
                            If m = 1 Then
                                vntID = rowCy("strCyosyoBunrui")
                                If vntID = "37" OrElse vntID = "38" Then
                                    lngHaba = 1080
                                    StrTmpShimei = StrTmpShimei & "|+>" & 1080
                                Else
                                    vntDTmp = rowCy("bytDoshituBunrui")
                                    Select Case vntDTmp
                                        Case 1
                                            If bytKikai(1) = 0 Then
                                                lngHaba = 0
                                            ElseIf bytKikai(1) < rowCy("bytdsu") Then
                                                lngHaba = rowCy("bytdsu") * 720
                                                For i = 1 To rowCy("bytdsu")
                                                    StrTmpShimei = StrTmpShimei & "|+>" & 720
                                                Next
                                            Else
                                                lngHaba = bytKikai(1) * 720
                                                For i = 1 To bytKikai(1)
                                                    StrTmpShimei = StrTmpShimei & "|+>" & 720
                                                Next
                                            End If

                                        Case 2
                                            If bytKikai(2) = 0 Then
                                                lngHaba = 0
                                            ElseIf bytKikai(2) < rowCy("bytdsu") Then
                                                lngHaba = rowCy("bytdsu") * 720
                                                For i = 1 To rowCy("bytdsu")
                                                    StrTmpShimei = StrTmpShimei & "|+>" & 720
                                                Next
                                            Else
                                                lngHaba = bytKikai(2) * 720
                                                For i = 1 To bytKikai(2)
                                                    StrTmpShimei = StrTmpShimei & "|+>" & 720
                                                Next
                                            End If

                                        Case 3
                                            If bytKikai(3) = 0 Then
                                                lngHaba = 0
                                            ElseIf bytKikai(3) < rowCy("bytdsu") Then
                                                lngHaba = rowCy("bytdsu") * 720
                                                For i = 1 To rowCy("bytdsu")
                                                    StrTmpShimei = StrTmpShimei & "|+>" & 720
                                                Next
                                            Else
                                                lngHaba = bytKikai(3) * 720
                                                For i = 1 To bytKikai(3)
                                                    StrTmpShimei = StrTmpShimei & "|+>" & 720
                                                Next
                                            End If

                                        Case Else
                                            lngHaba = 720
                                            StrTmpShimei = StrTmpShimei & "|+>" & 720
                                    End Select
                                End If
                                If lngHaba > 0 Then
                                    lngKmSum = lngKmSum + lngHaba
                                End If
                            End If

                            ' One query is run per station and per class. It returns the volumes
                            ' of that station and class keyed by soil type.
                            strSQL = "SELECT dat_DosekiCyosyo.*"
                            strSQL = strSQL & " From dat_DosekiCyosyo"
                            strSQL = strSQL & " Where (((dat_DosekiCyosyo.bytSekkeijyotai) = " & planMode & ") And ((dat_DosekiCyosyo.lngJyunban) = " & vntSokutenmei("lngJyunban") & ") And ((dat_DosekiCyosyo.strCyoshoBunrui) = '" & Replace(rowCy("strCyosyoBunrui"), "'", "''") & "'))"
                            dtbDosekiCy = OpenRecordset(strSQL, dbsTmp)
                            dtbDosekiCy.PrimaryKey = New DataColumn() {dtbDosekiCy.Columns("bytDoshituID")}
                            ' Soil class 0 fills one cell from the first row returned. The cell is
                            ' blank when no row is returned or when isPrintZero returns True.
                            If rowCy("bytDoshituBunrui") = 0 Then        ' 分類が0の場合
                                If dtbDosekiCy.Rows.Count = 0 Then
                                    StrTxt = StrTxt & "| "
                                Else
                                    row = dtbDosekiCy.Rows(0)
                                    If isPrintZero(row("sglDoryo")) Then
                                        StrTxt = StrTxt & "| "
                                    Else
                                        ' Volumes are printed with one decimal, e.g. 12.345
                                        ' becomes "12.3".
                                        StrTxt = StrTxt & "|" & Format(row("sglDoryo"), "0.0")
                                    End If
                                End If
                            ElseIf bytKikai(rowCy("bytDoshituBunrui")) <> 0 Then
                                For Each rowDTmp As DataRow In dtbCpou(rowCy("bytDoshituBunrui")).Rows
                                    row = dtbDosekiCy.Rows.Find(rowDTmp("bytDoshituID"))
                                    If row Is Nothing Then
                                        StrTxt = StrTxt & "| "
                                    ElseIf isPrintZero(row("sglDoryo")) Then
                                        StrTxt = StrTxt & "| "
                                    Else
                                        StrTxt = StrTxt & "|" & Format(row("sglDoryo"), "0.0")
                                    End If
                                Next
                                If rowCy("bytdsu") > bytKikai(rowCy("bytDoshituBunrui")) Then
                                    For i = 1 To rowCy("bytdsu") - bytKikai(rowCy("bytDoshituBunrui"))
                                        StrTxt = StrTxt & "| "
                                    Next
                                End If
                            End If
                            dtbDosekiCy.Dispose()
                            ' このページの最後の調書種類まで
                            If rowCy("strCyosyoBunrui") = strPageBunrui(bytPage, 2) Then
                                Exit For
                            End If
                        Next
                    End If
                    rtable = GetRenderTable(StrTmpShimei, StrTxt, font, 0)
                    rtable.Style.GridLines.Bottom = New C1.C1Preview.LineDef(CType("0.1pt", Unit), Color.Black)
                    RendArea.Children.Add(rtable)

                    StrTxt = ""
                    ' After the loop this holds 40, the number of station rows in the area.
                    intCntPage = m
                Next

                ' Adds the 4 header rows and the 2 subtotal rows, giving 46 rows, used to size the
                ' divider lines.
                intCntPage = intCntPage + 6
                ' k = 1 and 2 sum the negative and the positive volumes of this block (lngST to
                ' lngET). k = 3 and 4 sum the same from the first station (lngS to lngET).
                strCyousa(1) = "小計(-)"
                strCyousa(2) = "小計(" & Cyosyo & ")"
                strCyousa(3) = "合計(-)"
                strCyousa(4) = "合計"

                For lngT1 = intStartRow To dtbCyobun.Rows.Count - 1
                    rowCy = dtbCyobun.Rows(lngT1)

                    ' Class "38" gets blank cells in all four summary rows.
                    If rowCy("strCyosyoBunrui") = "38" Then
                        strCyousa(1) = strCyousa(1) & "| "
                        strCyousa(2) = strCyousa(2) & "| "
                        strCyousa(3) = strCyousa(3) & "| "
                        strCyousa(4) = strCyousa(4) & "| "
                    Else
                        For k = 1 To 4
                            strSQL = "SELECT dat_DosekiCyosyo.bytDoshituID, Sum(dat_DosekiCyosyo.sglDoryo) AS sum_sglDoryo"
                            strSQL = strSQL & " From dat_DosekiCyosyo"
                            Select Case k
                                Case 1
                                    strSQL = strSQL & " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & planMode & ") AND ((dat_DosekiCyosyo.lngJyunban) Between " & lngST & " And " & lngET & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui)='" & Replace(rowCy("strCyosyoBunrui"), "'", "''") & "') AND ((dat_DosekiCyosyo.sglDoryo)<0))"
                                Case 2
                                    strSQL = strSQL & " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & planMode & ") AND ((dat_DosekiCyosyo.lngJyunban) Between " & lngST & " And " & lngET & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui)='" & Replace(rowCy("strCyosyoBunrui"), "'", "''") & "') AND ((dat_DosekiCyosyo.sglDoryo)>0))"
                                Case 3
                                    strSQL = strSQL & " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & planMode & ") AND ((dat_DosekiCyosyo.lngJyunban) Between " & lngS & " And " & lngET & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui)='" & Replace(rowCy("strCyosyoBunrui"), "'", "''") & "') AND ((dat_DosekiCyosyo.sglDoryo)<0))"
                                Case 4
                                    strSQL = strSQL & " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & planMode & ") AND ((dat_DosekiCyosyo.lngJyunban) Between " & lngS & " And " & lngET & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui)='" & Replace(rowCy("strCyosyoBunrui"), "'", "''") & "') AND ((dat_DosekiCyosyo.sglDoryo)>0))"
                            End Select
                            ' Grouping by soil type gives one sum per soil ID. The cells are then
                            ' built the same way as the station rows, so the sums line up under
                            ' the same columns.
                            strSQL = strSQL & " GROUP BY dat_DosekiCyosyo.bytDoshituID"
                            dtbDosekiCy = OpenRecordset(strSQL, dbsTmp)
                            dtbDosekiCy.PrimaryKey = New DataColumn() {dtbDosekiCy.Columns("bytDoshituID")}
                            If rowCy("bytDoshituBunrui") = 0 Then
                                If dtbDosekiCy.Rows.Count <= 0 Then
                                    strCyousa(k) = strCyousa(k) & "| "
                                Else
                                    row = dtbDosekiCy.Rows(0)
                                    If isPrintZero(row("sum_sglDoryo")) Then
                                        strCyousa(k) = strCyousa(k) & "| "
                                    Else
                                        strCyousa(k) = strCyousa(k) & "|" & Format(row("sum_sglDoryo"), "0.0")
                                    End If
                                End If
                            ElseIf bytKikai(rowCy("bytDoshituBunrui")) <> 0 Then
                                For Each rowDTmp As DataRow In dtbCpou(rowCy("bytDoshituBunrui")).Rows
                                    row = dtbDosekiCy.Rows.Find(rowDTmp("bytDoshituID"))
                                    If row IsNot Nothing Then
                                        If isPrintZero(row("sum_sglDoryo")) Then
                                            strCyousa(k) = strCyousa(k) & "| "
                                        Else
                                            strCyousa(k) = strCyousa(k) & "|" & Format(row("sum_sglDoryo"), "0.0")
                                        End If
                                    Else
                                        strCyousa(k) = strCyousa(k) & "| "
                                    End If
                                Next
                                If rowCy("bytdsu") > bytKikai(rowCy("bytDoshituBunrui")) Then
                                    For i = 1 To rowCy("bytdsu") - bytKikai(rowCy("bytDoshituBunrui"))
                                        strCyousa(k) = strCyousa(k) & "| "
                                    Next
                                End If
                            End If
                            dtbDosekiCy.Dispose()
                        Next
                    End If
                    If rowCy("strCyosyoBunrui") = strPageBunrui(bytPage, 2) Then
                        Exit For
                    End If
                Next
                rtable = GetRenderTable(StrTmpShimei, strCyousa(1), font, 0)
                Dim rt As C1.C1Preview.RenderTable = GetRenderTable(StrTmpShimei, strCyousa(2), font, 0)
                rtable.Style.GridLines.Bottom = New C1.C1Preview.LineDef(CType("0.5pt", Unit), Color.Black)
                rtable.Style.GridLines.Top = New C1.C1Preview.LineDef(CType("0.5pt", Unit), Color.Black)
                rt.Style.GridLines.Bottom = New C1.C1Preview.LineDef(CType("0.5pt", Unit), Color.Black)
                RendArea.Children.Add(rtable)
                RendArea.Children.Add(rt)
                ' The cumulative rows are shown only in the last block. There lngS to lngET covers
                ' every station, so they are the grand totals.
                If Cyosyo = intPageYMax Then
                    Dim rt2 As C1.C1Preview.RenderTable = GetRenderTable(StrTmpShimei, strCyousa(3), font, 0)
                    Dim rt3 As C1.C1Preview.RenderTable = GetRenderTable(StrTmpShimei, strCyousa(4), font, 0)
                    rt2.Style.GridLines.Bottom = New C1.C1Preview.LineDef(CType("0.5pt", Unit), Color.Black)
                    rt3.Style.GridLines.Bottom = New C1.C1Preview.LineDef(CType("0.5pt", Unit), Color.Black)
                    RendArea.Children.Add(rt2)
                    RendArea.Children.Add(rt3)
                    ' The two extra total rows make 48 rows, so the divider lines reach the bottom
                    ' of the totals.
                    intCntPage = intCntPage + 2
                End If
                ' Draws the dividers recorded while building the header for this horizontal page,
                ' each running from the top of the header down.
                If intLine(bytPage) > 0 Then
                    For i = 1 To intLine(bytPage) '記録してあった縦線を引く
                        Dim lookyz As New C1.C1Preview.Unit(lngLine(bytPage, i), UnitTypeEnum.Twip)
                        Dim TopY As New C1.C1Preview.Unit(0, UnitTypeEnum.Point)
                        Dim BottomY As New C1.C1Preview.Unit(intCntPage * LineHeight, UnitTypeEnum.Point)
                        Dim RenderLine As New C1.C1Preview.RenderLine(lookyz, TopY, lookyz, BottomY, New C1.C1Preview.LineDef(CType("0.5pt", Unit), Color.Black))
                        RendArea.Children.Add(RenderLine)
                    Next
                End If
            Next
        Next
        ' Lays out the whole document before it is returned for preview.
        pPrintDoc.Generate()
        Return pPrintDoc

    End Function

    End Module
