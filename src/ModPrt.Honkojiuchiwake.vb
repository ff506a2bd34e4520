' Builds the landscape A4 print document for the main-works cost breakdown. It walks the rows of
' mst_Honkouji that have SansyutuID >= 0, in seq order, and adds one or more nine-column table
' rows for each, with SansyutuID choosing where the quantity comes from. Master rows come from the
' system database. Quantities come from the working database Tmp.ewj, filtered by planMode. All
' branches share the running row number rc, the page row count intRows, PageNo and the heading
' table objTable, and they call Torrorel_NextPage once intRows reaches 32. A page-number text is
' added after the last row.
Option Strict Off
Option Explicit On

Imports C1.C1Preview
Imports C1.C1Report
Imports System.Drawing.Printing
Imports System.Data.OleDb

Partial Module ModPrt
    ''' <summary>
    ''' Everything is built inside one With block on objPrepo.PageLayout, so members that start with
    ''' a dot refer to the layout. The finished document is returned to the caller.
    ''' </summary>
    Public Function PrintHonkojiuchiwake0410(ByVal blnPrv As Boolean) As C1PrintDocument
        Dim objPrepo As New C1PrintDocument
        With objPrepo.PageLayout
            .Document.DocumentInfo.Title = "本工事費内訳書"
            .PageSettings.PaperKind = PaperKind.A4
            .PageSettings.Landscape = True
            ' The header is an RTF fragment declared with a Japanese code page and an
            ' 18-half-point size. The lines below then set the header style's font, its size and
            ' its left alignment.
            .PageHeader = New RenderRichText("{\rtf1\ansi\ansicpg932\deff0\deflang1033\deflangfe1041{\fonttbl {\f0\fmodern\fprq1\fcharset128 \'82\'6c\'82\'72 \'83\'53\'83\'56\'83\'62\'83\'4e;}}{\fs36 本工事費内訳書 \par}}")
            .PageHeader.Style.FontName = "ＭＳ ゴシック"
            .PageHeader.Style.FontSize = 18
            .PageHeader.Style.TextAlignHorz = AlignHorzEnum.Left
            ' Top and left margins are given as unit strings, and right and bottom are zero, so
            ' the table runs to the right and bottom edges of the printable area.
            .PageSettings.TopMargin = "2cm"
            .PageSettings.LeftMargin = "6mm"
            .PageSettings.RightMargin = 0
            .PageSettings.BottomMargin = 0
            Dim rc As Integer
            Dim intRows As Integer
            ' PageNo is a Byte. The increment at the end raises an OverflowException if it is
            ' already 255.
            Dim PageNo As Byte
            ' ab, ad and total are scratch values shared by every branch. ab holds one quantity,
            ' ad holds a divisor read from strHenkaC, and total is set back to 0 before each loop
            ' that adds up quantities.
            Dim ab As Single
            Dim ad As Single
            Dim total As Single

            Dim strData As String
            Dim strLine As String
            Dim strSQL As String


            ' baseFont is used for the cell text. bfont14S, which is Gothic at 10 points, is only
            ' put on column 2 of some rows.
            Dim baseFont As New System.Drawing.Font("ＭＳ 明朝", 10, GraphicsUnit.Point)
            Dim bfont14S As New System.Drawing.Font("ＭＳ ゴシック", 10, GraphicsUnit.Point)

            Dim objTable As RenderTable
            Dim objText As RenderText

            ' Column spec for the heading row: nine columns whose widths follow the nine titles in
            ' ichididttititle, all with the same "^+~" prefix.
            strData = "^+~" & 540 & "|" & "^+~" & 1080 & "|" & "^+~" & 3942 & "|" & "^+~" & 756 & "|" & "^+~" & 4806 & "|" & "^+~" & 2376 & "|" & "^+~" & 972 & "|" & "^+~" & 1188 & "|" & "^+~" & 486
            Dim ichididttititle As String
            ichididttititle = "番号|コード|工種名|Sｺｰﾄﾞ|施工名称|補助名称|土質|数　量|単位"
            ' Body-row spec. It repeats the widths of strData column for column, so body rows line
            ' up under the headings, but each column gets its own prefix.
            strLine = ">+B~" & 540 & "|" & "<+~B" & 1080 & "|" & "<+~B" & 3942 & "|" & ">+~B" & 756 & "|" & "<+~B" & 4806 & "|" & "<+~B" & 2376 & "|" & "<+~B" & 972 & "|" & ">+~B" & 1188 & "|" & "^+~B" & 486

            Dim CON As OleDbConnection
            Dim CONt As OleDbConnection
            ' CON reads the mst_Honkouji master. Every quantity query goes to CONt, which is
            ' opened on Tmp.ewj in the same path.
            CON = sdmCommon.OpenDatabase(sdmCommon.DBSysVer, sdmCommon.GPath)
            CONt = sdmCommon.OpenDatabase("Tmp.ewj", sdmCommon.GPath)

            Dim DTGyosyu As DataTable
            Dim DTHon As DataTable
            Dim DTDoshitu As DataTable
            Dim DTgroup As DataTable
            ' Collects every positive intKosyuID from MST_HONKOUJI as text with a leading comma.
            ' Case 99 removes that comma with Substring(1). For example, IDs 3 and 7 give ",3,7",
            ' which becomes "3,7".
            Dim Groupはいっている_工種リスト As String
            Groupはいっている_工種リスト = ""
            DTgroup = sdmCommon.OpenRecordset("select intKosyuID from MST_HONKOUJI where intKosyuID>0", CON)
            For Each MyRow As DataRow In DTgroup.Rows
                Groupはいっている_工種リスト += "," & MyRow(0)
            Next MyRow
            DTgroup = Nothing

            ' DTgroup is reused. From here it holds the rows that drive the whole printout, and
            ' their seq order fixes the order of the rows printed.
            DTgroup = sdmCommon.OpenRecordset("select * from mst_Honkouji where SansyutuID >=0 order by seq", CON)
            ' Soil types for the current planMode, in bytDkbn then bytDoshituJyun order. Only Case
            ' 7 reads this table, and it uses it to name per-soil columns of dat_Tenatu.
            DTDoshitu = sdmCommon.OpenRecordset("select * from dat_Doshitu where bytSekkeijyotai=" & planMode & " ORDER BY dat_Doshitu.bytDkbn,dat_Doshitu.bytDoshituJyun;", CONt)

            ' rc is the number printed in the first column. It is never reset, so numbering runs
            ' on across pages, while intRows is what the 32-row checks look at.
            rc = 1

            ' The heading table is added before the first row. The same objTable is passed to
            ' every Torrorel_NextPage call.
            objTable = GetRenderTable(strData, ichididttititle, baseFont, 0)
            ' Puts 1pt black rules above and below the heading row.
            objTable.Style.Borders.Top = New C1.C1Preview.LineDef("1pt", Drawing.Color.Black)
            objTable.Style.Borders.Bottom = New C1.C1Preview.LineDef("1pt", Drawing.Color.Black)

            objPrepo.Body.Children.Add(objTable)

            Dim DRow As DataRow
            Dim NextData As String
            For Each DRow In DTgroup.Rows
                ' Builds columns 2 to 6 with a leading pipe, so that each branch can put CStr(rc)
                ' in front and append soil, quantity and unit.
                NextData = "|" & DRow("CODE") & "|"
                '大分類から小分類まで連結
                NextData &= "" & DRow("l1") & "　　　"
                NextData &= "" & DRow("l2") & "　　　"
                NextData &= "" & DRow("l3") & "　　　"
                NextData &= "" & DRow("l4")

                NextData = NextData.TrimEnd
                NextData &= "|" & DRow("strSCode")
                NextData &= "|" & DRow("strKosyuName")
                NextData &= "|" & DRow("strKosyuHojyo")

                ' SansyutuID picks the quantity source. A value not listed below adds nothing for
                ' this row.
                Select Case DRow("SansyutuID")
                    Case 0
                        ' Only this code gets two extra rows from Torrorel_Fusokudo, placed before
                        ' its own row. Each of s1 and s2 is added straight after the row number,
                        ' so it must bring all the other columns itself.
                        If "" & DRow("CODE") = "Y2E010G00" Then
                            '現場製品で無く、試験求積項目は一つの工種で構成
                            ''工種毎　改ページ↓
                            If intRows >= 32 Then
                                Call Torrorel_NextPage(objPrepo, PageNo, intRows, objTable)
                            End If
                            Dim s1 As String = ""
                            Dim s2 As String = ""
                            ' CONt and the two empty strings go to Torrorel_Fusokudo, and whatever
                            ' s1 and s2 hold afterwards is printed as the two rows.
                            Call Torrorel_Fusokudo(CONt, s1, s2)
                            Dim objTableS1 As RenderTable
                            objTableS1 = GetRenderTable(strLine, CStr(rc) & s1, baseFont, 0)
                            ' RenderTable columns are zero-based, so index 2 is the third column,
                            ' the work-name column, which is switched to the Gothic font.
                            objTableS1.Cols(2).Style.Font = bfont14S
                            objPrepo.Body.Children.Add(objTableS1)
                            intRows += 1
                            rc += 1
                            ''工種毎　改ページ↓
                            If intRows >= 32 Then
                                Call Torrorel_NextPage(objPrepo, PageNo, intRows, objTable)
                            End If
                            Dim objTableS2 As RenderTable
                            objTableS2 = GetRenderTable(strLine, CStr(rc) & s2, baseFont, 0)
                            objTableS2.Cols(2).Style.Font = bfont14S
                            objPrepo.Body.Children.Add(objTableS2)
                            intRows += 1
                            rc += 1
                        End If
                        ''工種毎　改ページ↓
                        If intRows >= 32 Then
                            Call Torrorel_NextPage(objPrepo, PageNo, intRows, objTable)
                        End If

                        ' A Case 0 row carries only headings. The trailing "| | | " fills the
                        ' soil, quantity and unit columns with a single space each.
                        NextData = CStr(rc) & NextData
                        Dim objRowTable As RenderTable
                        objRowTable = GetRenderTable(strLine, NextData & "| | | ", baseFont, 0)
                        objRowTable.Cols(2).Style.Font = bfont14S
                        objPrepo.Body.Children.Add(objRowTable)
                        intRows += 1
                        rc += 1
                    Case 6
                        'その他部数
                        ''工種毎　改ページ↓
                        strSQL = "SELECT dat_Doshitu.bytDkbn,dat_Doshitu.bytDoshituJyun, dat_Doshitu.strDoshituNameS, " & _
                       "Sum(dat_Risseki.sngRisseki) AS sumDoryo FROM dat_Risseki LEFT JOIN dat_Doshitu ON " & _
                       "(dat_Risseki.bytDoshituID = dat_Doshitu.bytDoshituID) AND (dat_Risseki.bytSekkeijyotai = " & _
                       "dat_Doshitu.bytSekkeijyotai) WHERE (dat_Risseki.bytSekkeijyotai=" & sdmCommon.planMode & ")" & _
                       " and (dat_Risseki.intKosyuID=" & DRow("intKosyuID") & ")"
                        ' Bunrui "1" keeps soil IDs 9 and 10, and "2" keeps 7 and 8. Any other
                        ' value, including empty, adds no soil filter, and Case 6 has no "3" or
                        ' "4" filter.
                        Select Case "" & DRow("intDoshituBunrui")
                            Case "1" : strSQL &= " and (dat_Risseki.bytDoshituID In (9,10))"
                            Case "2" : strSQL &= " and (dat_Risseki.bytDoshituID In (7,8))"
                        End Select
                        strSQL &= " GROUP BY dat_Doshitu.bytDkbn,dat_Doshitu.bytDoshituJyun, " & _
                                  "dat_Doshitu.strDoshituNameS ORDER BY dat_Doshitu.bytDkbn,dat_Doshitu.bytDoshituJyun;"
                        DTGyosyu = sdmCommon.OpenRecordset(strSQL, CONt)
                        ' When no soil has an amount, this row prints nothing at all, not even a
                        ' zero total.
                        If DTGyosyu.Rows.Count > 0 Then
                            Dim sinrowG As DataRow
                            total = 0
                            For Each sinrowG In DTGyosyu.Rows
                                If intRows >= 32 Then
                                    Call Torrorel_NextPage(objPrepo, PageNo, intRows, objTable)
                                End If
                                ' An empty intDoshituBunrui folds every soil into one total row,
                                ' and any other value prints a row per soil. Each step rounds
                                ' through Format "0.0": 0 + 12.34 gives 12.3, then adding 4.56
                                ' gives 16.86, which becomes 16.9.
                                If "" & DRow("intDoshituBunrui") = "" Then
                                    total = Format(total + IIf(IsDBNull(sinrowG("sumDoryo")), 0, sinrowG("sumDoryo")), "0.0")
                                Else
                                    ''工種毎　改ページ↓
                                    objPrepo.Body.Children.Add(GetRenderTable(strLine, CStr(rc) & NextData & "|" & _
                                        sinrowG("strDoshituNameS") & "|" & Format(IIf(IsDBNull(sinrowG("sumDoryo")), 0, sinrowG("sumDoryo")), "###,##0.0") & "|" _
                                        & DRow("strTani"), baseFont, 0))
                                    rc += 1
                                    intRows += 1
                                End If
                            Next sinrowG
                            If "" & DRow("intDoshituBunrui") = "" Then
                                ' The total row leaves the soil column as a space and prints the
                                ' total with thousands separators and one decimal.
                                objPrepo.Body.Children.Add(GetRenderTable(strLine, CStr(rc) & NextData & "| |" & Format(total, "###,##0.0") & "|" &
                                        DRow("strTani"), baseFont, 0))

                                rc += 1
                                intRows += 1
                            End If
                        End If
                        DTGyosyu = Nothing

                        ''工種毎　改ページ↑
                    Case 1, 2, 3, 4, 5
                        '調書発生土の場合　
                        Dim myGyoCnt As Integer
                        myGyoCnt = 0

                        ' The first stage runs only when strCyosyoBunrui is set. Its text is
                        ' placed unchanged inside IN (...), so it must already be valid SQL list
                        ' text.
                        If "" & DRow("strCyosyoBunrui") <> "" Then
                            ''MSKの中で調書を作る場合の計算
                            strSQL = "SELECT dat_Doshitu.bytDkbn,dat_Doshitu.bytDoshituID,dat_Doshitu.bytDoshituJyun, dat_Doshitu.strDoshituNameS," & _
                                "dat_Doshitu.strHenkaC,dat_Doshitu.blnMoridoJyoken1, Sum(dat_DosekiCyosyo.sglDoryo) AS sumdoryo"
                            strSQL &= " From dat_DosekiCyosyo LEFT JOIN dat_Doshitu ON (dat_DosekiCyosyo.bytDoshituID = dat_Doshitu.bytDoshituID) AND (dat_DosekiCyosyo.bytSekkeijyotai = dat_Doshitu.bytSekkeijyotai)"
                            strSQL &= " WHERE (dat_DosekiCyosyo.bytSekkeijyotai=" & planMode & ") AND (dat_DosekiCyosyo.strCyoshoBunrui In (" & DRow("strCyosyoBunrui") & ")) "
                            Select Case "" & DRow("intDoshituBunrui")
                                Case "1" : strSQL &= " and (dat_DosekiCyosyo.bytDoshituID In (9,10))"
                                Case "2" : strSQL &= " and (dat_DosekiCyosyo.bytDoshituID In (7,8))"
                                ' "3" keeps IDs below 7 and "4" keeps IDs above 6, so these two
                                ' values split the soil IDs into two sets. "1" and "2" pick the
                                ' same pairs as in Case 6.
                                Case "3" : strSQL &= " and (dat_DosekiCyosyo.bytDoshituID < 7)"
                                Case "4" : strSQL &= " and (dat_DosekiCyosyo.bytDoshituID > 6)"
                            End Select

                            strSQL &= " GROUP BY dat_Doshitu.bytDkbn,dat_Doshitu.bytDoshituID,dat_Doshitu.bytDoshituJyun, " & _
                                "dat_Doshitu.strDoshituNameS,dat_Doshitu.strHenkaC,dat_Doshitu.blnMoridoJyoken1 ORDER BY dat_Doshitu.bytDkbn,dat_Doshitu.bytDoshituJyun;"

                            DTGyosyu = sdmCommon.OpenRecordset(strSQL, CONt)
                            ' myGyoCnt records how many soils this stage found. The second stage
                            ' below runs only when it is 0, either because this stage found
                            ' nothing or because it was skipped.
                            myGyoCnt = DTGyosyu.Rows.Count
                            Dim Rowdoshitu As DataRow
                            total = 0
                            For Each Rowdoshitu In DTGyosyu.Rows
                                If intRows >= 32 Then
                                    Call Torrorel_NextPage(objPrepo, PageNo, intRows, objTable)
                                End If
                                ' For a soil whose blnMoridoJyoken1 flag is off, when
                                ' strCyosyoBunrui2 is set, the survey sum is replaced by the
                                ' dat_Risseki sum for the same soil and the strCyosyoBunrui2 list,
                                ' with no strHenkaC division. An aggregate with no GROUP BY always
                                ' returns exactly one row, so Rows(0) exists, and a null sum is
                                ' read as 0.
                                If Not Rowdoshitu("blnMoridoJyoken1") And "" & DRow("strCyosyoBunrui2") <> "" Then
                                    DTHon = sdmCommon.OpenRecordset("SELECT Sum(dat_Risseki.sngRisseki) AS sumdoryo From dat_Risseki WHERE ((dat_Risseki.bytSekkeijyotai=" & planMode & ") AND (dat_Risseki.strCyoshoBunrui In (" & DRow("strCyosyoBunrui2") & ")) AND ((dat_Risseki.bytDoshituID)=" & Rowdoshitu("bytDoshituID") & "));", CONt)
                                    Dim DRowD As DataRow
                                    DRowD = DTHon.Rows(0)
                                    ab = Format(IIf(IsDBNull(DRowD("sumDoryo")), 0, DRowD("sumDoryo")), "0.0")
                                    DTHon = Nothing
                                Else
                                    '　調書 1:集計表用　2:築堤（該当データに土質が入っていれば、土質別数量を数字に表示する（読めない空は統一）
                                    '　intKosyuIDにより、戻り土砂には該当土砂の使用量数を求める
                                    ab = Format(IIf(IsDBNull(Rowdoshitu("sumDoryo")), 0, Rowdoshitu("sumDoryo")), "0.0")
                                    ' Otherwise the survey sum is divided by strHenkaC when that
                                    ' field is not null. For example, 120.0 with strHenkaC 1.2
                                    ' gives 100.0. The quotient is not rounded again here: the
                                    ' per-soil row rounds it when formatting, and the total path
                                    ' rounds it through Format.
                                    If Not IsDBNull(Rowdoshitu("strHenkaC")) Then
                                        ad = Rowdoshitu("strHenkaC")
                                        ab = ab / ad
                                    End If
                                End If
                                If "" & DRow("intDoshituBunrui") = "" Then
                                    total = Format(total + ab, "0.0")
                                Else
                                    ''工種毎　改ページ↓
                                    objPrepo.Body.Children.Add(GetRenderTable(strLine, CStr(rc) & NextData & "|" & _
                                        Rowdoshitu("strDoshituNameS") & "|" & Format(ab, "###,##0.0") & "|" _
                                        & DRow("strTani"), baseFont, 0))
                                    rc += 1
                                    intRows += 1
                                End If
                                ''工種毎　改ページ↑
                            Next Rowdoshitu
                            If "" & DRow("intDoshituBunrui") = "" Then
                                objPrepo.Body.Children.Add(GetRenderTable(strLine, CStr(rc) & NextData & "| |" & Format(total, "###,##0.0") & "|" &
                               DRow("strTani"), baseFont, 0))

                                rc += 1
                                intRows += 1
                            End If

                        End If

                        ' Needs strCyosyoBunrui2 and intDoshituBunrui both set and no rows from
                        ' the first stage. All operands are plain Booleans, so the
                        ' non-short-circuit And is evaluated in full.
                        If "" & DRow("strCyosyoBunrui2") <> "" And ("" & DRow("intDoshituBunrui") <> "" And myGyoCnt = 0) Then
                            ''場内利用土砂は読まない。当、もしくは、仮設利用を値を集める
                            Dim strJoken As String
                            strJoken = ""
                            ' Maps intDoshituBunrui onto a soil-ID condition for the HAVING
                            ' clause. An unknown value shows a critical message box with empty
                            ' text, then uses a condition on ID -1, and the query still runs.
                            Select Case "" & DRow("intDoshituBunrui")
                                Case "1" : strJoken = " ((dat_Risseki.bytDoshituID) In (9,10)) "
                                Case "2" : strJoken = " ((dat_Risseki.bytDoshituID) In (7,8)) "
                                Case "3" : strJoken = " ((dat_Risseki.bytDoshituID) < 7) "
                                Case "4" : strJoken = " ((dat_Risseki.bytDoshituID) > 6) "
                                Case Else
                                    MsgBox("", MsgBoxStyle.Critical, My.Application.Info.Title)
                                    strJoken = " ((dat_Risseki.bytDoshituID) = -1) "
                            End Select

                            ' Sums dat_Risseki per soil and survey class. The WHERE test on
                            ' blnMoridoJyoken1 = False drops soils that have the flag set. It also
                            ' drops amounts with no matching dat_Doshitu row, because their null
                            ' flag fails the comparison.
                            strSQL = "SELECT dat_Risseki.bytSekkeijyotai, dat_Risseki.bytDoshituID, dat_Risseki.strCyoshoBunrui, Sum(dat_Risseki.sngRisseki) AS sngRissekiの合計, dat_Doshitu.strDoshituNameS, dat_Doshitu.strHenkaL, dat_Doshitu.strHenkaC "
                            strSQL &= "FROM dat_Risseki LEFT JOIN dat_Doshitu ON (dat_Risseki.bytDoshituID = dat_Doshitu.bytDoshituID) AND (dat_Risseki.bytSekkeijyotai = dat_Doshitu.bytSekkeijyotai) "
                            strSQL &= "WHERE (((dat_Doshitu.blnMoridoJyoken1)=False)) "
                            strSQL &= "GROUP BY dat_Risseki.bytSekkeijyotai, dat_Risseki.bytDoshituID, dat_Risseki.strCyoshoBunrui, dat_Doshitu.strDoshituNameS, dat_Doshitu.strHenkaL, dat_Doshitu.strHenkaC "
                            '工事情報をのて場内利用土砂は除外するところも、特殊処理
                            strSQL += "HAVING (((dat_Risseki.bytSekkeijyotai)=" & planMode & ") AND " & strJoken & " AND " & "((dat_Risseki.strCyoshoBunrui)=" & DRow("strCyosyoBunrui2") & ")); "

                            DTGyosyu = sdmCommon.OpenRecordset(strSQL, CONt)
                            Dim wkRRSumRow As DataRow
                            total = 0
                            For Each wkRRSumRow In DTGyosyu.Rows
                                If intRows >= 32 Then
                                    Call Torrorel_NextPage(objPrepo, PageNo, intRows, objTable)
                                End If
                                ' The summed amount is rounded to one decimal. strHenkaC is
                                ' selected, but it is not applied in this stage.
                                ab = Format(IIf(IsDBNull(wkRRSumRow("sngRissekiの合計")), 0, wkRRSumRow("sngRissekiの合計")), "0.0")
                                If "" & DRow("intDoshituBunrui") = "" Then
                                    total = Format(total + ab, "0.0")
                                Else
                                    ''工種毎　改ページ↓
                                    objPrepo.Body.Children.Add(GetRenderTable(strLine, CStr(rc) & NextData & "|" & _
                                        wkRRSumRow("strDoshituNameS") & "|" & Format(ab, "###,##0.0") & "|" _
                                        & DRow("strTani"), baseFont, 0))
                                    rc += 1
                                    intRows += 1
                                End If
                            Next wkRRSumRow
                            If "" & DRow("intDoshituBunrui") = "" Then
                                objPrepo.Body.Children.Add(GetRenderTable(strLine, CStr(rc) & NextData & "| |" & Format(total, "###,##0.0") & "|" &
                                        DRow("strTani"), baseFont, 0))
                                rc += 1
                                intRows += 1
                            End If

                        End If


                    ' Case 8 has the same two-stage shape as Cases 1 to 5. The difference is in
                    ' the first stage: each soil's strCyosyoBunrui sum has the strCyosyoBunrui2
                    ' sum of the same soil taken off before it is divided by strHenkaC.
                    Case 8
                        '　調書 1:集計表用　2:築堤（該当データに土質が入っていれば、土質別数量を数字に表示する（読めない空は統一）
                        Dim myGyoCnt As Integer
                        myGyoCnt = 0
                        If "" & DRow("strCyosyoBunrui") <> "" Then
                            strSQL = "SELECT dat_Doshitu.bytDkbn,dat_Doshitu.bytDoshituID,dat_Doshitu.bytDoshituJyun, dat_Doshitu.strDoshituNameS," & _
                                "dat_Doshitu.strHenkaC,dat_Doshitu.blnMoridoJyoken1, Sum(dat_DosekiCyosyo.sglDoryo) AS sumdoryo"
                            strSQL &= " From dat_DosekiCyosyo LEFT JOIN dat_Doshitu ON (dat_DosekiCyosyo.bytDoshituID = dat_Doshitu.bytDoshituID) AND (dat_DosekiCyosyo.bytSekkeijyotai = dat_Doshitu.bytSekkeijyotai)"
                            strSQL &= " WHERE (dat_DosekiCyosyo.bytSekkeijyotai=" & planMode & ") AND (dat_DosekiCyosyo.strCyoshoBunrui In (" & DRow("strCyosyoBunrui") & ")) "
                            Select Case "" & DRow("intDoshituBunrui")
                                Case "1" : strSQL &= " and (dat_DosekiCyosyo.bytDoshituID In (9,10))"
                                Case "2" : strSQL &= " and (dat_DosekiCyosyo.bytDoshituID In (7,8))"
                                Case "3" : strSQL &= " and (dat_DosekiCyosyo.bytDoshituID < 7)"
                                Case "4" : strSQL &= " and (dat_DosekiCyosyo.bytDoshituID > 6)"
                            End Select

                            strSQL &= " GROUP BY dat_Doshitu.bytDkbn,dat_Doshitu.bytDoshituID,dat_Doshitu.bytDoshituJyun, " & _
                                "dat_Doshitu.strDoshituNameS,dat_Doshitu.strHenkaC,dat_Doshitu.blnMoridoJyoken1 ORDER BY dat_Doshitu.bytDkbn,dat_Doshitu.bytDoshituJyun;"
                            DTGyosyu = sdmCommon.OpenRecordset(strSQL, CONt)
                            myGyoCnt = DTGyosyu.Rows.Count
                            Dim Rowdoshitu As DataRow
                            total = 0
                            For Each Rowdoshitu In DTGyosyu.Rows
                                If intRows >= 32 Then
                                    Call Torrorel_NextPage(objPrepo, PageNo, intRows, objTable)
                                End If
                                ' The subtraction query is built on every pass, but it is only run
                                ' when strCyosyoBunrui2 is set.
                                strSQL = "SELECT Sum(dat_DosekiCyosyo.sglDoryo) AS sumdoryo"
                                strSQL &= " From dat_DosekiCyosyo "
                                strSQL &= " WHERE (dat_DosekiCyosyo.bytSekkeijyotai=" & planMode & ") AND (dat_DosekiCyosyo.strCyoshoBunrui In (" & DRow("strCyosyoBunrui2") & ") AND (bytDoshituID=" & Rowdoshitu("bytDoshituID") & ")) "

                                ' An empty strCyosyoBunrui2 gives an empty DataTable, so the test
                                ' below takes the plain-sum path. When the query does run, its
                                ' aggregate always returns one row, so the subtraction path is
                                ' taken.
                                If "" & DRow("strCyosyoBunrui2") = "" Then
                                    DTHon = New DataTable
                                Else
                                    DTHon = sdmCommon.OpenRecordset(strSQL, CONt)
                                End If
                                If DTHon.Rows.Count <= 0 Then
                                    ab = Format(IIf(IsDBNull(Rowdoshitu("sumDoryo")), 0, Rowdoshitu("sumDoryo")), "0.0")
                                Else
                                    Dim DRowD As DataRow
                                    DRowD = DTHon.Rows(0)
                                    ' A null on either side counts as 0. For example, 150.0 minus
                                    ' 30.0 is 120.0, and dividing by strHenkaC 1.2 gives 100.0.
                                    ab = Format(IIf(IsDBNull(Rowdoshitu("sumDoryo")), 0, Rowdoshitu("sumDoryo")) - IIf(IsDBNull(DRowD("sumDoryo")), 0, DRowD("sumDoryo")), "0.0")
                                End If
                                ' Unlike Cases 1 to 5, the strHenkaC division applies on both
                                ' paths, including after the subtraction.
                                If Not IsDBNull(Rowdoshitu("strHenkaC")) Then
                                    ad = Rowdoshitu("strHenkaC")
                                    ab = ab / ad
                                End If
                                If "" & DRow("intDoshituBunrui") = "" Then
                                    total = Format(total + ab, "0.0")
                                Else
                                    ''工種毎　改ページ↓
                                    objPrepo.Body.Children.Add(GetRenderTable(strLine, CStr(rc) & NextData & "|" & _
                                        Rowdoshitu("strDoshituNameS") & "|" & Format(ab, "###,##0.0") & "|" _
                                        & DRow("strTani"), baseFont, 0))
                                    rc += 1
                                    intRows += 1
                                End If
                                ''工種毎　改ページ↑
                            Next Rowdoshitu
                            If "" & DRow("intDoshituBunrui") = "" Then
                                objPrepo.Body.Children.Add(GetRenderTable(strLine, CStr(rc) & NextData & "| |" & Format(total, "###,##0.0") & "|" &
                               DRow("strTani"), baseFont, 0))

                                rc += 1
                                intRows += 1
                            End If
                        End If

                        ' This second stage has the same conditions, query and output as the one
                        ' in Cases 1 to 5.
                        If "" & DRow("strCyosyoBunrui2") <> "" And ("" & DRow("intDoshituBunrui") <> "" And myGyoCnt = 0) Then
                            ''場内利用土砂は読まない。当、もしくは、仮設利用を値を集める(仮設分は『送付土』で合計されるので払うおうとする数量から引かねばならない）
                            Dim strJoken As String
                            strJoken = ""
                            Select Case "" & DRow("intDoshituBunrui")
                                Case "1" : strJoken = " ((dat_Risseki.bytDoshituID) In (9,10)) "
                                Case "2" : strJoken = " ((dat_Risseki.bytDoshituID) In (7,8)) "
                                Case "3" : strJoken = " ((dat_Risseki.bytDoshituID) < 7) "
                                Case "4" : strJoken = " ((dat_Risseki.bytDoshituID) > 6) "
                                Case Else
                                    MsgBox("", MsgBoxStyle.Critical, My.Application.Info.Title)
                                    strJoken = " ((dat_Risseki.bytDoshituID) = -1) "
                            End Select

                            strSQL = "SELECT dat_Risseki.bytSekkeijyotai, dat_Risseki.bytDoshituID, dat_Risseki.strCyoshoBunrui, Sum(dat_Risseki.sngRisseki) AS sngRissekiの合計, dat_Doshitu.strDoshituNameS, dat_Doshitu.strHenkaL, dat_Doshitu.strHenkaC "
                            strSQL &= "FROM dat_Risseki LEFT JOIN dat_Doshitu ON (dat_Risseki.bytDoshituID = dat_Doshitu.bytDoshituID) AND (dat_Risseki.bytSekkeijyotai = dat_Doshitu.bytSekkeijyotai) "
                            strSQL &= "WHERE (((dat_Doshitu.blnMoridoJyoken1)=False)) "
                            strSQL &= "GROUP BY dat_Risseki.bytSekkeijyotai, dat_Risseki.bytDoshituID, dat_Risseki.strCyoshoBunrui, dat_Doshitu.strDoshituNameS, dat_Doshitu.strHenkaL, dat_Doshitu.strHenkaC "
                            strSQL += "HAVING (((dat_Risseki.bytSekkeijyotai)=" & planMode & ") AND " & strJoken & " AND " & "((dat_Risseki.strCyoshoBunrui)=" & DRow("strCyosyoBunrui2") & ")); "

                            DTGyosyu = sdmCommon.OpenRecordset(strSQL, CONt)
                            Dim wkRRSumRow As DataRow
                            total = 0
                            For Each wkRRSumRow In DTGyosyu.Rows
                                If intRows >= 32 Then
                                    Call Torrorel_NextPage(objPrepo, PageNo, intRows, objTable)
                                End If
                                ab = Format(IIf(IsDBNull(wkRRSumRow("sngRissekiの合計")), 0, wkRRSumRow("sngRissekiの合計")), "0.0")
                                If "" & DRow("intDoshituBunrui") = "" Then
                                    total = Format(total + ab, "0.0")
                                Else
                                    ''工種毎　改ページ↓
                                    objPrepo.Body.Children.Add(GetRenderTable(strLine, CStr(rc) & NextData & "|" & _
                                        wkRRSumRow("strDoshituNameS") & "|" & Format(ab, "###,##0.0") & "|" _
                                        & DRow("strTani"), baseFont, 0))
                                    rc += 1
                                    intRows += 1
                                End If
                            Next wkRRSumRow
                            If "" & DRow("intDoshituBunrui") = "" Then
                                objPrepo.Body.Children.Add(GetRenderTable(strLine, CStr(rc) & NextData & "| |" & Format(total, "###,##0.0") & "|" &
                                        DRow("strTani"), baseFont, 0))
                                rc += 1
                                intRows += 1
                            End If

                        End If

                    Case 7
                        '　築堤　用
                        DTGyosyu = sdmCommon.OpenRecordset("SELECT * FROM dat_Tenatu Where bytSekkeijyotai = " &
                                                           sdmCommon.planMode & " AND bytlineNo =" & DRow("strCyosyoBunrui") &
                                                           " ORDER BY bytlineNo", CONt)
                        If DTGyosyu.Rows.Count > 0 Then
                            Dim DRowTenatu As DataRow
                            DRowTenatu = DTGyosyu.Rows(0)
                            ab = 0
                            ' An empty intDoshituBunrui prints one row holding sngSumDoryo, with
                            ' the soil column left blank.
                            If "" & DRow("intDoshituBunrui") = "" Then
                                ''工種毎　改ページ↓
                                If intRows >= 32 Then
                                    Call Torrorel_NextPage(objPrepo, PageNo, intRows, objTable)
                                End If

                                ab = IIf(IsDBNull(DRowTenatu("sngSumDoryo")), 0, DRowTenatu("sngSumDoryo"))
                                ab = Format(ab, "0.0")
                                objPrepo.Body.Children.Add(GetRenderTable(strLine, CStr(rc) & NextData & "| |" & Format(ab, "###,##0.0") & "|" &
                                      DRow("strTani"), baseFont, 0))
                                rc += 1
                                intRows += 1
                            Else
                                total = 0

                                ' Each soil in DTDoshitu names a column built from "sngDoryo",
                                ' bytDkbn and bytDoshituJyun: for example, bytDkbn 1 and
                                ' bytDoshituJyun 3 give sngDoryo13. DataRow throws when that
                                ' column is missing, so dat_Tenatu needs one for every listed
                                ' soil.
                                For Each Rowdoshitu As DataRow In DTDoshitu.Rows
                                    ab = DRowTenatu("sngDoryo" & CStr(Rowdoshitu("bytDkbn")) & CStr(Rowdoshitu("bytDoshituJyun")))
                                    ab = Format(ab, "0.0")
                                    total += ab
                                Next Rowdoshitu
                                '数量がない場合は、一行で出力
                                If total = 0 Then
                                    If intRows >= 32 Then
                                        Call Torrorel_NextPage(objPrepo, PageNo, intRows, objTable)
                                    End If
                                    ab = IIf(IsDBNull(DRowTenatu("sngSumDoryo")), 0, DRowTenatu("sngSumDoryo"))
                                    ab = Format(ab, "0.0")
                                    objPrepo.Body.Children.Add(GetRenderTable(strLine, CStr(rc) & NextData & "| |" & Format(ab, "###,##0.0") & "|" &
                                                                              DRow("strTani"), baseFont, 0))

                                    rc += 1
                                    intRows += 1
                                Else

                                    For Each Rowdoshitu As DataRow In DTDoshitu.Rows
                                        ''工種毎　改ページ↓
                                        If intRows >= 32 Then
                                            Call Torrorel_NextPage(objPrepo, PageNo, intRows, objTable)
                                        End If
                                        ab = DRowTenatu("sngDoryo" & CStr(Rowdoshitu("bytDkbn")) & CStr(Rowdoshitu("bytDoshituJyun")))
                                        ab = Format(ab, "0.0")
                                        Dim objDoshituTable As RenderTable
                                        objDoshituTable = GetRenderTable(strLine, CStr(rc) & NextData & "|" &
                                    Rowdoshitu("strDoshituNameS") & "|" & Format(ab, "###,##0.0") & "|" &
                                    DRow("strTani"), baseFont, 0)
                                        ' Like the Case 0 rows, these per-soil rows put the
                                        ' work-name column in the Gothic font, which the per-soil
                                        ' rows of Cases 1 to 6 and 8 do not.
                                        objDoshituTable.Cols(2).Style.Font = bfont14S
                                        objPrepo.Body.Children.Add(objDoshituTable)
                                        rc += 1
                                        intRows += 1
                                        ''工種毎　改ページ↑
                                    Next Rowdoshitu
                                End If
                            End If
                        End If
                    Case 99
                        '共通仮設費
                        strSQL = "SELECT dat_Kosyu.intKosyuJyun, dat_Kosyu.intKosyuID, dat_Kosyu.strKosyuName, " & _
                                "dat_Kosyu.strTanni, dat_Kosyu.strSeido, " & _
                                "dat_Kosyu.strSCode, " & _
                                "Sum(dat_Risseki.sngRisseki) AS SumRisseki " & _
                                "FROM (dat_Risseki INNER JOIN dat_Kosyu ON (dat_Risseki.intKosyuID = dat_Kosyu.intKosyuID) AND " & _
                                "(dat_Risseki.bytSekkeijyotai = dat_Kosyu.bytSekkeijyotai))  " & _
                                "Where((dat_Risseki.bytSekkeijyotai = " & planMode & ") AND (dat_Kosyu.strCyoshoBunrui='') AND " & _
                                "(dat_Kosyu.intKosyuID NOT IN (" & Groupはいっている_工種リスト.Substring(1) & "))) " & _
                                "GROUP BY dat_Kosyu.intKosyuJyun, dat_Kosyu.intKosyuID, dat_Kosyu.strKosyuName, " & _
                                    "dat_Kosyu.strTanni, " & _
                                    "dat_Kosyu.strSeido, dat_Kosyu.strSCode " & _
                                "ORDER BY dat_Kosyu.intKosyuJyun"

                        DTGyosyu = sdmCommon.OpenRecordset(strSQL, CONt)
                        For Each rs As DataRow In DTGyosyu.Rows
                            ''工種毎　改ページ↓
                            If intRows >= 32 Then
                                Call Torrorel_NextPage(objPrepo, PageNo, intRows, objTable)
                            End If
                            ' NextData is rebuilt for each work type, with empty code and
                            ' work-name columns and an empty auxiliary column. For example, row 12
                            ' gives "12|||S1|name|||5.0|m3". The unit comes from
                            ' dat_Kosyu.strTanni, not from the driving row's strTani.
                            NextData = "||"
                            NextData &= "|" & rs("strSCode")
                            NextData &= "|" & rs("strKosyuName")
                            NextData &= "|"
                            Dim objKosyuTable As RenderTable = GetRenderTable(strLine, CStr(rc) & NextData & "||" &
                                    Format(IIf(IsDBNull(rs("SumRisseki")), 0, rs("SumRisseki")), "###,##0.0") & "|" &
                                    rs("strTanni"), baseFont, 0)
                            objKosyuTable.Cols(2).Style.Font = bfont14S
                            objPrepo.Body.Children.Add(objKosyuTable)
                            rc += 1
                            intRows += 1
                            ''工種毎　改ページ↑
                        Next rs
                        DTGyosyu = Nothing

                End Select
            Next DRow
            ' The page number is added once, after all rows, as a text placed at the fixed
            ' coordinates given to GetRenderText.
            PageNo += 1
            objText = GetRenderText(3402, 1361, "(" & PageNo & ")", baseFont, 0)
            objPrepo.Body.Children.Add(objText)

        End With
        Return objPrepo
    End Function

End Module
