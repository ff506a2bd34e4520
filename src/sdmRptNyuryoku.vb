''' <summary>
''' Builds a landscape A4 data-entry sheet for section areas as a C1 print document. Depending on
''' the mode flag, the sheet is either filled with stored values or left as a blank form.
''' PrintDataNyuryoku reads the soil and work-type tables to lay out the value columns, then reads
''' the station rows. In filled mode it also reads the section-area rows into a lookup grid, and it
''' then emits pages of 28 station rows by 14 value columns. Every row of every page is one table
''' built by GetRenderTableNyuryoku from a pipe-separated format string and a pipe-separated text
''' string. get_RnameNyuryoku supplies the route and section caption, and it opens and closes its
''' own connection to Tmp.ewj, separate from the report's.
''' </summary>
Module sdmRptNyuryoku
    ''' <summary>
    ''' Soil name and ID copied from one dat_Doshitu row; array slot n corresponds to the strS(n+1)
    ''' flag column of a work-type row.
    ''' </summary>
    Private Structure strDoshitu1
        Public Name As String
        Public ID As Byte
    End Structure

    ''' <summary>
    ''' Work-type ID and soil ID for one output value column, used to match dat_Danmenseki rows to
    ''' columns; Doshitu stays 0 for columns not tied to one soil.
    ''' </summary>
    Private Structure intDanmenIdt1
        Public Kosyu As Short
        Public Doshitu As Short
    End Structure

    ''' <summary>
    ''' blnMode True builds the filled sheet, and when there are no work types it shows a message
    ''' and returns Nothing; False builds the blank form.
    ''' </summary>
    Public Function PrintDataNyuryoku(ByRef blnMode As Boolean) As C1.C1Preview.C1PrintDocument
        Dim Prt As New C1.C1Preview.C1PrintDocument
        Dim Cn As OleDb.OleDbConnection
        Dim rsS As DataTable
        Dim rsK As DataTable
        Dim rsSC As DataTable
        Dim rsDM As DataTable

        Dim R As Short
        Dim i As Short
        Dim idx1, idx2 As Short
        ' Seven slots, 0 to 6, filled in query order, so the soil ordering decides which soil each
        ' flag strS1 to strS7 points at.
        Dim strDoshitu(6) As strDoshitu1 '土質								
        Dim intDanmenIdt() As intDanmenIdt1
        ' One entry per value column: rows 0 and 1 hold the two short names, row 2 the third
        ' header line (soil name, third short name or blank), row 3 the work-type ID. Columns sit
        ' in the second index because ReDim Preserve can only grow the last dimension.
        Dim strKosyu(,) As String 'コード配列のカウント
        Dim strStable() As Object ' 測点測長選択
        Dim strHeadMax(4) As String ' ヘッドセルの最大文字数
        Dim strHeadBody1(1) As String ' ヘッドセルの最大文字数
        Dim strHeadBody2(3) As String ' ヘッドセルの最大文字数
        Dim strPreFix As String = CStr(sdmCommon.dataMode)
        Dim intCntKosyu, intCntSokuten As Short
        Dim PageVer, PageHor, PageJyuufuku As Short ' 丁数

        Dim strNendo As String = ""
        Dim strRosen As String = ""
        Dim strKoku As String = ""
        Dim m_RnameNyuryoku As String '行名称

        Dim intCntDoshitu As Short

        Dim intDanRow As Short
        Dim strStbl1() As Short
        ' Lookup built only in filled mode when section rows exist: first index 0 is strMaeData
        ' and 1 is strDanmenseki, second is station sequence minus one, third is value column. It
        ' stays Nothing otherwise, which the row builder tests.
        Dim strStbl2(,,) As String
        Dim strDnSkRos As String
        Dim fnt As Font
        Dim lnd As C1.C1Preview.LineDef

        ' Caption is fetched first; get_RnameNyuryoku opens and closes a connection of its own
        ' before this method opens the report connection.
        m_RnameNyuryoku = get_RnameNyuryoku(strNendo, strRosen, strKoku)

        ' データベース接続
        Cn = sdmCommon.OpenDatabase("Tmp.ewj", sdmCommon.GPath)
        '土質名
        rsS = sdmCommon.OpenRecordset("  SELECT dat_Doshitu.* From dat_Doshitu Where (((dat_Doshitu.bytSekkeijyotai) = " & PlanMode & "))" _
                + " ORDER BY dat_Doshitu.bytDkbn , dat_Doshitu.bytDoshituJyun;",
                    Cn)
        ' Soils arrive ordered by bytDkbn then bytDoshituJyun, and that order fixes slot 0 to 6;
        ' the array has room for seven rows only.
        R = rsS.Rows.Count
        For idx1 = 0 To CShort(R - 1)
            With rsS.Rows.Item(idx1)
                strDoshitu(idx1).Name = .Item("strDoshituNameS").ToString()
                strDoshitu(idx1).ID = CByte(.Item("bytDoshituID").ToString())
                Application.DoEvents()
            End With
        Next
        '工種名
        rsK = sdmCommon.OpenRecordset("  SELECT dat_Kosyu.* From dat_Kosyu Where (((dat_Kosyu.bytSekkeijyotai) = " & PlanMode & "))" _
                + " ORDER BY dat_Kosyu.intKosyuJyun, dat_Kosyu.intKosyuID;",
                    Cn)
        ' Each work-type row becomes one column or, for the soil placeholder, one column per
        ' flagged soil.
        intCntKosyu = rsK.Rows.Count
        If intCntKosyu > 0 Then
            ReDim strStable(intCntKosyu - 1)
            idx1 = 0
            idx2 = 0
            ' Set once a flag value of 2 has produced a column in this row, so every later flag of
            ' 2 in the same row adds nothing and all soils marked 2 share one blank-headed column.
            Dim flg As Boolean '土質１と土質２が一緒の土質用フラグ
            Do
                flg = False
                With rsK.Rows.Item(idx1)
                    ' A row whose third short name is not the placeholder gives exactly one column
                    ' headed by its own three short names; its Doshitu stays 0, the default left
                    ' by ReDim Preserve.
                    If Trim(.Item("strKosyuShort3").ToString()) <> "土質名" Then
                        ReDim Preserve strKosyu(3, idx2)
                        strKosyu(0, idx2) = .Item("strKosyuShort1").ToString()
                        strKosyu(1, idx2) = .Item("strKosyuShort2").ToString()
                        strKosyu(2, idx2) = .Item("strKosyuShort3").ToString()
                        strKosyu(3, idx2) = .Item("intKosyuID").ToString()

                        ReDim Preserve intDanmenIdt(idx2)
                        intDanmenIdt(idx2).Kosyu = CShort(.Item("intKosyuID").ToString())
                        idx2 = idx2 + 1
                    Else
                        ' Placeholder rows expand by soil. Each flag equal to 1 adds a column
                        ' headed and keyed by that soil. Only the first flag equal to 2 adds a
                        ' blank-headed column with soil ID 0. Example: strS1=1, strS2=2, strS3=2
                        ' gives two columns, soil slot 0 plus one shared blank column.
                        If .Item("strS1").ToString() = 1 Then
                            ReDim Preserve strKosyu(3, idx2)
                            strKosyu(0, idx2) = .Item("strKosyuShort1").ToString()
                            strKosyu(1, idx2) = .Item("strKosyuShort2").ToString()
                            strKosyu(2, idx2) = strDoshitu(0).Name
                            strKosyu(3, idx2) = .Item("intKosyuID").ToString()

                            ReDim Preserve intDanmenIdt(idx2)
                            intDanmenIdt(idx2).Kosyu = CShort(.Item("intKosyuID").ToString())
                            If .Item("strS1").ToString() = 1 Then
                                intDanmenIdt(idx2).Doshitu = strDoshitu(0).ID
                            Else
                                intDanmenIdt(idx2).Doshitu = 0
                            End If

                            idx2 = idx2 + 1
                        ' No flg test here because strS1 is the first flag examined for the row.
                        ElseIf .Item("strS1").ToString() = 2 Then
                            ReDim Preserve strKosyu(3, idx2)
                            strKosyu(0, idx2) = .Item("strKosyuShort1").ToString()
                            strKosyu(1, idx2) = .Item("strKosyuShort2").ToString()
                            strKosyu(2, idx2) = ""
                            strKosyu(3, idx2) = .Item("intKosyuID").ToString()

                            ReDim Preserve intDanmenIdt(idx2)
                            intDanmenIdt(idx2).Kosyu = CShort(.Item("intKosyuID").ToString())
                            flg = True
                            idx2 = idx2 + 1
                        End If
                        ' The same pattern repeats for strS2 through strS7, tied to soil slots 1
                        ' through 6.
                        If .Item("strS2").ToString() = 1 Then
                            ReDim Preserve strKosyu(3, idx2)
                            strKosyu(0, idx2) = .Item("strKosyuShort1").ToString()
                            strKosyu(1, idx2) = .Item("strKosyuShort2").ToString()
                            strKosyu(2, idx2) = strDoshitu(1).Name

                            ReDim Preserve intDanmenIdt(idx2)
                            intDanmenIdt(idx2).Kosyu = CShort(.Item("intKosyuID").ToString())
                            If .Item("strS2").ToString() = 1 Then
                                intDanmenIdt(idx2).Doshitu = strDoshitu(1).ID
                            Else
                                intDanmenIdt(idx2).Doshitu = 0
                            End If

                            idx2 = idx2 + 1
                        ElseIf .Item("strS2").ToString() = 2 And Not flg Then
                            ReDim Preserve strKosyu(3, idx2)
                            strKosyu(0, idx2) = .Item("strKosyuShort1").ToString()
                            strKosyu(1, idx2) = .Item("strKosyuShort2").ToString()
                            strKosyu(2, idx2) = ""
                            strKosyu(3, idx2) = .Item("intKosyuID").ToString()

                            ReDim Preserve intDanmenIdt(idx2)
                            intDanmenIdt(idx2).Kosyu = CShort(.Item("intKosyuID").ToString())
                            flg = True
                            idx2 = idx2 + 1
                        End If
                        If .Item("strS3") = 1 Then
                            ReDim Preserve strKosyu(3, idx2)
                            strKosyu(0, idx2) = .Item("strKosyuShort1").ToString()
                            strKosyu(1, idx2) = .Item("strKosyuShort2").ToString()
                            strKosyu(2, idx2) = strDoshitu(2).Name

                            ReDim Preserve intDanmenIdt(idx2)
                            intDanmenIdt(idx2).Kosyu = CShort(.Item("intKosyuID").ToString())
                            If .Item("strS3").ToString() = 1 Then
                                intDanmenIdt(idx2).Doshitu = strDoshitu(2).ID
                            Else
                                intDanmenIdt(idx2).Doshitu = 0
                            End If

                            idx2 = idx2 + 1
                        ElseIf .Item("strS3").ToString() = 2 And Not flg Then
                            ReDim Preserve strKosyu(3, idx2)
                            strKosyu(0, idx2) = .Item("strKosyuShort1").ToString()
                            strKosyu(1, idx2) = .Item("strKosyuShort2").ToString()
                            strKosyu(2, idx2) = ""
                            strKosyu(3, idx2) = .Item("intKosyuID").ToString()

                            ReDim Preserve intDanmenIdt(idx2)
                            intDanmenIdt(idx2).Kosyu = CShort(.Item("intKosyuID").ToString())
                            flg = True
                            idx2 = idx2 + 1
                        End If
                        If .Item("strS4") = 1 Then
                            ReDim Preserve strKosyu(3, idx2)
                            strKosyu(0, idx2) = .Item("strKosyuShort1").ToString()
                            strKosyu(1, idx2) = .Item("strKosyuShort2").ToString()
                            strKosyu(2, idx2) = strDoshitu(3).Name

                            ReDim Preserve intDanmenIdt(idx2)
                            intDanmenIdt(idx2).Kosyu = CShort(.Item("intKosyuID").ToString())
                            If .Item("strS4").ToString() = 1 Then
                                intDanmenIdt(idx2).Doshitu = strDoshitu(3).ID
                            Else
                                intDanmenIdt(idx2).Doshitu = 0
                            End If

                            idx2 = idx2 + 1
                        ElseIf .Item("strS4").ToString() = 2 And Not flg Then
                            ReDim Preserve strKosyu(3, idx2)
                            strKosyu(0, idx2) = .Item("strKosyuShort1").ToString()
                            strKosyu(1, idx2) = .Item("strKosyuShort2").ToString()
                            strKosyu(2, idx2) = ""
                            strKosyu(3, idx2) = .Item("intKosyuID").ToString()

                            ReDim Preserve intDanmenIdt(idx2)
                            intDanmenIdt(idx2).Kosyu = CShort(.Item("intKosyuID").ToString())
                            flg = True
                            idx2 = idx2 + 1
                        End If
                        If .Item("strS5").ToString() = 1 Then
                            ReDim Preserve strKosyu(3, idx2)
                            strKosyu(0, idx2) = .Item("strKosyuShort1").ToString()
                            strKosyu(1, idx2) = .Item("strKosyuShort2").ToString()
                            strKosyu(2, idx2) = strDoshitu(4).Name

                            ReDim Preserve intDanmenIdt(idx2)
                            intDanmenIdt(idx2).Kosyu = CShort(.Item("intKosyuID").ToString())
                            If .Item("strS5").ToString() = 1 Then
                                intDanmenIdt(idx2).Doshitu = strDoshitu(4).ID
                            Else
                                intDanmenIdt(idx2).Doshitu = 0
                            End If

                            idx2 = idx2 + 1
                        ElseIf .Item("strS5").ToString() = 2 And Not flg Then
                            ReDim Preserve strKosyu(3, idx2)
                            strKosyu(0, idx2) = .Item("strKosyuShort1").ToString()
                            strKosyu(1, idx2) = .Item("strKosyuShort2").ToString()
                            strKosyu(2, idx2) = ""
                            strKosyu(3, idx2) = .Item("intKosyuID").ToString()

                            ReDim Preserve intDanmenIdt(idx2)
                            intDanmenIdt(idx2).Kosyu = CShort(.Item("intKosyuID").ToString())
                            flg = True
                            idx2 = idx2 + 1
                        End If
                        If .Item("strS6").ToString() = 1 Then
                            ReDim Preserve strKosyu(3, idx2)
                            strKosyu(0, idx2) = .Item("strKosyuShort1").ToString()
                            strKosyu(1, idx2) = .Item("strKosyuShort2").ToString()
                            strKosyu(2, idx2) = strDoshitu(5).Name

                            ReDim Preserve intDanmenIdt(idx2)
                            intDanmenIdt(idx2).Kosyu = CShort(.Item("intKosyuID").ToString())
                            If .Item("strS6").ToString() = 1 Then
                                intDanmenIdt(idx2).Doshitu = strDoshitu(5).ID
                            Else
                                intDanmenIdt(idx2).Doshitu = 0
                            End If

                            idx2 = idx2 + 1
                        ElseIf .Item("strS6").ToString() = 2 And Not flg Then
                            ReDim Preserve strKosyu(3, idx2)
                            strKosyu(0, idx2) = .Item("strKosyuShort1")
                            strKosyu(1, idx2) = .Item("strKosyuShort2").ToString()
                            strKosyu(2, idx2) = ""
                            strKosyu(3, idx2) = .Item("intKosyuID").ToString()

                            ReDim Preserve intDanmenIdt(idx2)
                            intDanmenIdt(idx2).Kosyu = CShort(.Item("intKosyuID").ToString())
                            flg = True
                            idx2 = idx2 + 1
                        End If
                        If .Item("strS7").ToString() = 1 Then
                            ReDim Preserve strKosyu(3, idx2)
                            strKosyu(0, idx2) = .Item("strKosyuShort1").ToString()
                            strKosyu(1, idx2) = .Item("strKosyuShort2").ToString()
                            strKosyu(2, idx2) = strDoshitu(6).Name

                            ReDim Preserve intDanmenIdt(idx2)
                            intDanmenIdt(idx2).Kosyu = CShort(.Item("intKosyuID").ToString())
                            If .Item("strS7").ToString() = 1 Then
                                intDanmenIdt(idx2).Doshitu = strDoshitu(6).ID
                            Else
                                intDanmenIdt(idx2).Doshitu = 0
                            End If

                            idx2 = idx2 + 1
                        ElseIf .Item("strS7").ToString() = 2 And Not flg Then
                            ReDim Preserve strKosyu(3, idx2)
                            strKosyu(0, idx2) = .Item("strKosyuShort1").ToString()
                            strKosyu(1, idx2) = .Item("strKosyuShort2").ToString()
                            strKosyu(2, idx2) = ""
                            strKosyu(3, idx2) = .Item("intKosyuID").ToString()

                            ReDim Preserve intDanmenIdt(idx2)
                            intDanmenIdt(idx2).Kosyu = CShort(.Item("intKosyuID").ToString())
                            flg = True
                            idx2 = idx2 + 1
                        End If
                    End If
                End With
                idx1 = idx1 + 1
            Loop While intCntKosyu <> idx1
        End If
        ' Count of value columns; 0 when there are no work-type rows, since idx2 keeps its default
        ' of 0.
        intCntDoshitu = idx2
        ' Only the filled sheet stops here; the blank form carries on, and with no columns
        ' PageHor1 below is 0 and no page is drawn.
        If blnMode = True And intCntKosyu = 0 Then
            MsgBox("印刷するデータがありません。印刷処理を中止します。", MsgBoxStyle.OkOnly, "エラー")
            ' The connection is closed before leaving, so no document reaches the caller in this
            ' case.
            PrintDataNyuryoku = Nothing
            Cn.Close()
            Exit Function
        End If
        ' 測点・測長データ取得
        rsSC = sdmCommon.OpenRecordset("SELECT lngJyunban, strSokutenmei, strTankyo, intHankei" _
                            + " FROM dat_Sokuten Where (((bytSekkeijyotai) = " & PlanMode & ")) ORDER BY lngJyunban", Cn)
        ' Stations come ordered by lngJyunban, so row position in rsSC is the printed row order.
        intCntSokuten = rsSC.Rows.Count
        ' 断面積データ取得
        rsDM = sdmCommon.OpenRecordset("SELECT lngJyunban, intKosyuID, intDoshituID, strDanmenseki, strMaeData" _
                            + " FROM dat_Danmenseki Where (((bytSekkeijyotai) = " & PlanMode & "))", Cn)
        ' Section-row count; zero leaves strStbl2 as Nothing, and the filled sheet then prints
        ' empty value cells.
        PageJyuufuku = rsDM.Rows.Count

        ' Lookup is built only for the filled sheet; the blank form prints no values.
        If PageJyuufuku > 0 Then
            If blnMode = True Then ' 入力時


                ReDim strStbl1(rsK.Rows.Count)

                ' Rounds the column count up to a multiple of 14, the columns per page: 20 gives
                ' 28, 14 gives 14, 0 gives 0.
                idx1 = 0
                Do While idx1 < intCntDoshitu
                    idx1 = idx1 + 14 '土質などを１４列ずつ１ページに表示する
                Loop
                idx2 = 0

                ' lngJyunban is used as a 1-based station position, so each sequence number must
                ' be at least 1 and at most intCntSokuten plus one to land inside the station
                ' dimension.
                ReDim strStbl2(1, intCntSokuten, idx1)
                For intDanRow = 0 To PageJyuufuku - 1
                    With rsDM.Rows.Item(intDanRow)
                        For idx2 = 0 To intCntDoshitu - 1
                            ' A section row is stored in the first column whose work-type and soil
                            ' IDs both match; rows matching no column are not kept. Blank-headed
                            ' columns carry soil ID 0, so they take rows stored with soil ID 0.
                            If .Item("intKosyuID").ToString() = intDanmenIdt(idx2).Kosyu And .Item("intDoshituID").ToString() = intDanmenIdt(idx2).Doshitu Then
                                strStbl2(0, CInt(.Item("lngJyunban").ToString() - 1), idx2) = .Item("strMaeData").ToString()
                                strStbl2(1, CInt(.Item("lngJyunban").ToString() - 1), idx2) = .Item("strDanmenseki").ToString()
                                Exit For
                            End If
                        Next
                        ' Lets the UI process messages during long loops.
                        Application.DoEvents()
                    End With
                Next
            End If
        End If

        Dim PageHisu1 As Short
        Dim PageVer1 As Short
        Dim PageHor1 As Short = 0
        ' 横行数
        PageHor1 = CShort(Int(intCntDoshitu / 14 + 0.999))
        ' ページ数
        PageVer1 = CShort(Int(intCntSokuten / 28 + 0.999))


        If blnMode = True Then
            Prt.DocumentInfo.Title = "データ入力表(実数)"
        Else
            Prt.DocumentInfo.Title = "データ入力表(白表)"
        End If
        ' The title and header text distinguish the filled sheet from the blank form.
        With Prt.PageLayout
            ' A4サイズを横に
            .PageSettings.PaperKind = Drawing.Printing.PaperKind.A4
            .PageSettings.Landscape = True
            ' ページヘッダーを設定
            If blnMode = True Then
                .PageHeader = New C1.C1Preview.RenderText("データ入力表(実数)")
            Else
                .PageHeader = New C1.C1Preview.RenderText("データ入力表(白表)")
            End If

            .PageHeader.Style.FontName = "ＭＳ ゴシック"
            .PageHeader.Style.FontSize = 18
            ' 文字は左揃え
            .PageHeader.Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left

            ' マージン設定
            .PageSettings.TopMargin = New C1.C1Preview.Unit(1417.5, C1.C1Preview.UnitTypeEnum.Twip) 'MarginTop
            ' Margins are in twips at 567 per centimetre: the top 1417.5 is 2.5cm and the left 567
            ' is 1cm.
            .PageSettings.LeftMargin = New C1.C1Preview.Unit(567, C1.C1Preview.UnitTypeEnum.Twip)   'MarginLeft
            .PageSettings.RightMargin = 0          'MarginRight
            .PageSettings.BottomMargin = 0       'MarginBottom
        End With

        ' Format strings for GetRenderTableNyuryoku: per column, style codes followed by a width
        ' in twips, columns split by '|'. Every header and body row totals 15786 twips
        ' (1530+990+540+14×909), so stacked tables line up column for column.
        strHeadMax(0) = ">+~" & CStr(15786)

        strHeadMax(1) = "<+BB~" & CStr(15786)

        ' Second header row: three label columns plus one 12726-twip cell spanning the 14 value
        ' columns (14×909). In '^+BFRR~12726' the codes F, RR, B, ^, ~ and + are stripped in turn,
        ' leaving 12726 as the width.
        strHeadMax(2) = "^+FLL~" & CStr(1530) _
        & "|^+F~" & CStr(990) _
        & "|^+FRR~" & CStr(540) _
        & "|^+BFRR~" & CStr(12726)
        ' Header rows for the three short names; strHeadMax(4) gets thin bottom lines on its value
        ' columns in the loop below, strHeadMax(3) does not.
        strHeadMax(3) = "^+FLL~" & CStr(1530) _
        & "|^+F~" & CStr(990) _
        & "|^+FRR~" & CStr(540)
        strHeadMax(4) = "^+FLL~" & CStr(1530) _
        & "|^+F~" & CStr(990) _
        & "|^+FRR~" & CStr(540)

        ' Body formats: (0) for ordinary station rows with thin bottom lines, (1) for the last row
        ' of a page with 1pt bottom lines.
        strHeadBody1(0) = "<+LLB~" & CStr(1530) _
            & "|>+B~" & CStr(990) _
            & "|>+BRR~" & CStr(540)
        strHeadBody1(1) = "<+LLBB~" & CStr(1530) _
            & "|>+BB~" & CStr(990) _
            & "|>+BBRR~" & CStr(540)
        ' Appends the 14 value columns of 909 twips each; only the last gets RR, the 1pt right
        ' border closing the table.
        For idx1 = 0 To 13
            If idx1 = 13 Then
                strHeadMax(3) = strHeadMax(3) & "|<+FRR~" & CStr(909)
                strHeadMax(4) = strHeadMax(4) & "|<+FBRR~" & CStr(909)
                strHeadBody1(0) = strHeadBody1(0) & "|>+BRR~" & CStr(909)
                strHeadBody1(1) = strHeadBody1(1) & "|>+BBRR~" & CStr(909)
            Else
                strHeadMax(3) = strHeadMax(3) & "|<+F~" & CStr(909)
                strHeadMax(4) = strHeadMax(4) & "|<+FB~" & CStr(909)
                strHeadBody1(0) = strHeadBody1(0) & "|>+B~" & CStr(909)
                strHeadBody1(1) = strHeadBody1(1) & "|>+BB~" & CStr(909)
            End If
        Next

        ' DBデータの取得及び作成

        ' フォントを指定
        fnt = New Font("ＭＳ 明朝", 10, GraphicsUnit.Point)
        lnd = New C1.C1Preview.LineDef("1pt", Color.Black)

        PageVer = 1
        PageHor = 1
        ' Pages go column block first: all vertical pages of the first 14 columns, then the next
        ' block. With 20 columns and 60 stations that is 2 × 3 = 6 pages.
        For PageHor = 1 To PageHor1
            For PageVer = 1 To PageVer1

                '改様式対応
                Dim objArea As C1.C1Preview.RenderArea = New C1.C1Preview.RenderArea()
                ' Each page body is its own area, 1cm in and 3.43cm down, 28cm wide, enough for
                ' the 15786-twip (about 27.8cm) tables.
                objArea.X = "1cm"
                objArea.Y = "3.43cm"
                objArea.Width = "28cm"
                Prt.Body.Children.Add(objArea)

                ' Only the first '|' piece is shown, because strHeadMax(0) defines a single cell.
                strHeadBody2(0) = "Page : 横  " & PageHor & " /  " & PageHor1 _
                    & ", 縦  " & PageVer & " /  " & PageVer1 & "　　　|"
                objArea.Children.Add(GetRenderTableNyuryoku( _
                                            strHeadMax(0), _
                                            strHeadBody2(0), _
                                            fnt, False, "0.5cm"))

                strHeadBody2(0) = m_RnameNyuryoku
                objArea.Children.Add(GetRenderTableNyuryoku( _
                                            strHeadMax(1), _
                                            strHeadBody2(0), _
                                            fnt, False, "0.5cm"))

                ' Leading pipes leave the three label cells blank so the caption falls in the wide
                ' fourth cell.
                strHeadBody2(0) = "|||断    面    積"
                strHeadBody2(1) = "測点名|単距離|曲線"
                strHeadBody2(2) = "|(m)|半径"
                strHeadBody2(3) = "||(m)"
                ' Header text is added only for columns that exist in this block; missing trailing
                ' cells come out empty through the padding in GetRenderTableNyuryoku.
                For idx1 = 0 + (PageHor - 1) * 14 To 14 - 1 + (PageHor - 1) * 14
                    If idx1 < intCntDoshitu Then
                        strHeadBody2(1) = strHeadBody2(1) & "|" & strKosyu(0, idx1)
                        strHeadBody2(2) = strHeadBody2(2) & "|" & strKosyu(1, idx1)
                        strHeadBody2(3) = strHeadBody2(3) & "|" & strKosyu(2, idx1)
                        Application.DoEvents()
                    End If
                Next idx1

                objArea.Children.Add(GetRenderTableNyuryoku( _
                                            strHeadMax(2), _
                                            strHeadBody2(0), _
                                            fnt, True, "0.35cm"))
                objArea.Children.Add(GetRenderTableNyuryoku( _
                                            strHeadMax(3), _
                                            strHeadBody2(1), _
                                            fnt, True, "0.35cm"))
                objArea.Children.Add(GetRenderTableNyuryoku( _
                                            strHeadMax(4), _
                                            strHeadBody2(2), _
                                            fnt, True, "0.35cm"))
                objArea.Children.Add(GetRenderTableNyuryoku( _
                                            strHeadMax(3), _
                                            strHeadBody2(3), _
                                            fnt, True, "0.35cm"))
                Dim rl As C1.C1Preview.RenderLine
                ' 68pt is about 2.4cm, the summed heights of the six header tables above
                ' (0.5+0.5+4×0.35cm), so this 1pt rule underlines the header across the full
                ' 15786-twip width.
                rl = New C1.C1Preview.RenderLine(New C1.C1Preview.Unit(0, C1.C1Preview.UnitTypeEnum.Twip) _
                                              , New C1.C1Preview.Unit(68, C1.C1Preview.UnitTypeEnum.Point) _
                                              , New C1.C1Preview.Unit(15786, C1.C1Preview.UnitTypeEnum.Twip) _
                                              , New C1.C1Preview.Unit(68, C1.C1Preview.UnitTypeEnum.Point) _
                                              , lnd)
                objArea.Children.Add(rl)
                ' 列
                PageHisu1 = (PageVer - 1) * 28
                ' Always emits 28 rows per page; rows past the last station get empty text so the
                ' grid is drawn to full height.
                For PageHisu1 = 0 + (PageVer - 1) * (28) To (28) - 1 + (PageVer - 1) * (28)
                    If PageHisu1 < intCntSokuten Then
                        With rsSC.Rows.Item(PageHisu1)
                            ' 測点名
                            ' + が入っていた場合段落ちする
                            strDnSkRos = .Item("strSokutenmei")
                            For idx1 = 1 To Len(.Item("strSokutenmei"))
                                If Mid(.Item("strSokutenmei"), idx1, 1) = "+" Then
                                    strDnSkRos = "      " & Mid(.Item("strSokutenmei"), idx1)
                                    Exit For
                                End If
                            Next idx1

                            ' 単距離
                            strDnSkRos = strDnSkRos & "|" & .Item("strTankyo")
                            ' The filled sheet prints the radius, with '0' shown as ' -'; the
                            ' blank form leaves that cell empty. Both end with '|', so each value
                            ' below is appended as value then '|'.
                            If blnMode = True Then
                                ' 半径
                                If .Item("intHankei") = "0" Then
                                    strDnSkRos = strDnSkRos + "| -|"
                                Else
                                    strDnSkRos = strDnSkRos & "|" & .Item("intHankei") & "|"
                                End If
                            Else
                                strDnSkRos = strDnSkRos + "|"
                            End If

                            ' 実数時
                            If blnMode = True Then
                                i = 0
                                ' Walks the same 14-column block as the header; columns past
                                ' intCntDoshitu, or a missing lookup grid, give empty cells.
                                For i = 0 + (PageHor - 1) * 14 To 14 - 1 + (PageHor - 1) * 14
                                    If i < intCntDoshitu Then
                                        If Not IsNothing(strStbl2) Then
                                            ' Prints the strDanmenseki value from plane 1; entries
                                            ' judged null or empty by
                                            ' sdmCommon2.isInputDbNullOrEmpty print blank.
                                            If sdmCommon2.isInputDbNullOrEmpty(strStbl2(1, PageHisu1, i)) = False Then
                                                strDnSkRos = strDnSkRos + strStbl2(1, PageHisu1, i) + "|"
                                            Else
                                                strDnSkRos = strDnSkRos + "|"
                                            End If
                                        Else
                                            strDnSkRos = strDnSkRos + "|"
                                        End If
                                    Else
                                        strDnSkRos = strDnSkRos + "|"
                                    End If
                                    'データが無い場所はブランクを入れる
                                Next i
                            End If
                        End With
                    Else
                        ' Past the last station the row text is empty, so every cell comes from
                        ' the padding and prints blank.
                        strDnSkRos = ""
                    End If
                    '工種
                    If PageHisu1 = ((PageVer - 1) * 28 + 28 - 1) Then
                        objArea.Children.Add(GetRenderTableNyuryoku( _
                                                strHeadBody1(1), _
                                                strDnSkRos, _
                                                fnt, True, "0.52cm"))
                    Else
                        objArea.Children.Add(GetRenderTableNyuryoku( _
                                                strHeadBody1(0), _
                                                strDnSkRos, _
                                                fnt, True, "0.52cm"))
                    End If
                Next PageHisu1
                ' Leave after the page that reaches the last station so no break follows it;
                ' otherwise a page break separates vertical pages. With the ceiling above, this
                ' fires on the final vertical page.
                If PageVer * 28 >= intCntSokuten Then
                    Exit For
                End If
                Dim t As C1.C1Preview.RenderText
                ' An empty text whose BreakBefore pushes the next page area onto a new page.
                t = New C1.C1Preview.RenderText
                t.Text = ""
                t.BreakBefore = C1.C1Preview.BreakEnum.Page
                Prt.Body.Children.Add(t)
                Application.DoEvents()
            Next PageVer
            ' After the last column block the loop ends without adding another break, so nothing
            ' follows the final page.
            If PageVer * 28 >= intCntSokuten Then
                If PageHor = PageHor1 Then
                    Exit For
                End If
            End If
            Dim t1 As C1.C1Preview.RenderText
            t1 = New C1.C1Preview.RenderText
            t1.Text = ""
            ' 改ページ（１ページ毎に改ページ） 
            t1.BreakBefore = C1.C1Preview.BreakEnum.Page
            Prt.Body.Children.Add(t1)
            PageVer = 1
            strDnSkRos = ""

            Application.DoEvents()
        Next PageHor

        ' Lays out all added render objects into pages; the returned document is already
        ' generated.
        Prt.Generate()

        ' リソース解放
        rsS.Dispose()
        ' Closes the report connection after rendering; all table data was read into memory
        ' earlier.
        Cn.Close()
        rsS = Nothing
        Cn = Nothing

        PrintDataNyuryoku = Prt
    End Function

    ''' <summary>
    ''' Builds one single-row table from a '|'-separated format per column and the matching
    ''' '|'-separated cell texts. Codes are tested and stripped in a fixed order: F 8pt font, RR/LL
    ''' 1pt right/left line, BB 1pt or B 0.3pt bottom line, T 1pt top line, &gt;, &lt;, ^ horizontal
    ''' alignment, ~ dropped, + or _ vertical centre or bottom. What remains, if numeric, is the
    ''' width in twips. Line adds vertical grid lines, Hight sets row height.
    ''' </summary>
    Public Function GetRenderTableNyuryoku(ByVal strBodyFormat As String, ByVal strBody As String, _
            ByVal fnt As Font, Optional ByVal Line As Boolean = True, Optional ByVal Hight As String = "0.52cm") _
                                            As C1.C1Preview.RenderTable

        Dim tbl As New C1.C1Preview.RenderTable
        Dim str() As String, strForm() As String
        Dim i As Short, r As Integer = 0

        ' Appends 60 separators so str has a piece for each format column even when the body
        ' supplies fewer texts; those cells get empty strings.
        strBody = strBody + "||||||||||||||||||||||||||||||||||||||||||||||||||||||||||||"
        str = Split(strBody, "|")
        strForm = Split(strBodyFormat, "|")

        For i = 0 To UBound(strForm)

            With tbl
                ' パディング(文字の回り)
                With .CellStyle.Padding
                    .Left = "0.5mm"
                    .Right = "0.5mm"
                End With
                .Cells(0, i).Text = str(i)

                ' The table-level height, grid lines and font are reapplied on each pass, with the
                ' same result as setting them once.
                tbl.Height = Hight

                If Line = True Then
                    ' 線の設定
                    tbl.Style.GridLines.Left = New C1.C1Preview.LineDef("0.5pt", Color.Black)       '左Col線
                    tbl.Style.GridLines.Right = New C1.C1Preview.LineDef("0.5pt", Color.Black)      '右Col線
                    tbl.Style.GridLines.Vert = New C1.C1Preview.LineDef("0.1pt", Color.Black)       '縦線
                End If
                ' フォント設定
                tbl.Style.Font = fnt
                ' Each code is removed once applied so that only the width digits remain for
                ' IsNumeric; a format with any other leftover character gets no width and adds
                ' nothing to the total.
                If strForm(i) Like "*F*" Then
                    .Cols(i).Style.Font = New Font("ＭＳ 明朝", 8, GraphicsUnit.Point)
                    strForm(i) = strForm(i).Replace("F", "")
                End If

                If strForm(i) Like "*RR*" Then
                    .Cols(i).Style.GridLines.Right = New C1.C1Preview.LineDef("1pt", Color.Black)   '右Col線
                    strForm(i) = strForm(i).Replace("RR", "")
                End If
                If strForm(i) Like "*LL*" Then
                    .Cols(i).Style.GridLines.Left = New C1.C1Preview.LineDef("1pt", Color.Black)    '左Col線
                    strForm(i) = strForm(i).Replace("LL", "")
                End If

                ' BB is tested first, and the ElseIf keeps a 'BB' from also matching the single-B
                ' rule.
                If strForm(i) Like "*BB*" Then
                    .Cols(i).Style.GridLines.Bottom = New C1.C1Preview.LineDef("1pt", Color.Black)  '下Col線
                    strForm(i) = strForm(i).Replace("BB", "")
                ElseIf strForm(i) Like "*B*" Then
                    .Cols(i).Style.GridLines.Bottom = New C1.C1Preview.LineDef("0.3pt", Color.Black)  '下Col線
                    strForm(i) = strForm(i).Replace("B", "")
                End If
                If strForm(i) Like "*T*" Then
                    .Cols(i).Style.GridLines.Top = New C1.C1Preview.LineDef("1pt", Color.Black)  '上Col線
                    strForm(i) = strForm(i).Replace("T", "")
                End If

                '文字のレイアウトを設定
                If strForm(i) Like "*>*" Then
                    .Cols(i).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Right    '文字の左右揃え
                    strForm(i) = strForm(i).Replace(">", "")
                End If
                ' When several alignment codes appear, the last tested wins: ^ over < over >.
                If strForm(i) Like "*<*" Then
                    .Cols(i).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Left    '文字の左右揃え
                    strForm(i) = strForm(i).Replace("<", "")
                End If
                If strForm(i) Like "*^*" Then
                    .Cols(i).Style.TextAlignHorz = C1.C1Preview.AlignHorzEnum.Center    '文字の左右揃え
                    strForm(i) = strForm(i).Replace("^", "")
                End If

                If strForm(i) Like "*~*" Then
                    strForm(i) = strForm(i).Replace("~", "")
                End If
                If strForm(i) Like "*+*" Then
                    .Cols(i).Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Center    '文字の上下揃え
                    strForm(i) = strForm(i).Replace("+", "")
                End If
                If strForm(i) Like "*_*" Then
                    .Cols(i).Style.TextAlignVert = C1.C1Preview.AlignVertEnum.Bottom    '文字の上下揃え
                    strForm(i) = strForm(i).Replace("_", "")
                End If

                ' r sums the column widths so the table width equals them exactly, 15786 twips for
                ' every format used in this module.
                If IsNumeric(strForm(i)) Then
                    .Cols(i).Width = New C1.C1Preview.Unit(Val(strForm(i)), C1.C1Preview.UnitTypeEnum.Twip)
                    r = r + Val(strForm(i))
                End If
            End With

        Next i

        tbl.Width = New C1.C1Preview.Unit(r, C1.C1Preview.UnitTypeEnum.Twip)
        ' 列幅を固定幅に
        tbl.StretchColumns = C1.C1Preview.StretchTableEnum.None
        ' Fixed sizing with no stretching keeps the twip widths exact, so the separately built row
        ' tables align column for column.
        tbl.ColumnSizingMode = C1.C1Preview.TableSizingModeEnum.Fixed

        GetRenderTableNyuryoku = tbl

    End Function


    ''' <summary>
    ''' Reads the first dat_Init row into strRosen (road type, a space, then route) and strKoku, and
    ''' returns a caption for the current DataMode; with no row the ByRef arguments keep their
    ''' incoming values.
    ''' </summary>
    Function get_RnameNyuryoku(ByRef strNendo As String, ByRef strRosen As String, ByRef strKoku As String) As String

        '行名称の取得
        Dim Cn As OleDb.OleDbConnection
        Dim Rs As DataTable
        Dim Rw As DataRow

        ' データベース接続
        Cn = sdmCommon.OpenDatabase("Tmp.ewj", sdmCommon.GPath)

        Rs = sdmCommon.OpenRecordset("SELECT strRoadSyubetu, dtmKoujiNendo, strRosen, strRoadSyubetu, strKoku" _
                            + " FROM dat_Init", Cn)
        With Rs
            If Rs.Rows.Count <> 0 Then
                Rw = .Rows.Item(0)
                strRosen = Rw.Item("strRoadSyubetu").ToString & " " & Rw.Item("strRosen").ToString
                strKoku = Rw.Item("strKoku").ToString
                Application.DoEvents()
            End If
        End With
        Rw = Nothing
        Cn.Close()

        ' DataMode 0 labels the first name as a route and 1 as a river; any other mode gives an
        ' empty caption.
        Select Case DataMode
            Case 0 '道路
                get_RnameNyuryoku = "路線名【" & strRosen & "】　工区名【" & strKoku & "】"
            Case 1 '河川
                get_RnameNyuryoku = "河川名【" & strRosen & "】　工区名【" & strKoku & "】"
            Case Else
                get_RnameNyuryoku = ""
        End Select
    End Function


End Module
