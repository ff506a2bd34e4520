' Builds the shortfall-soil rows for the quantity statement and estimate, and handles page breaks
' in the printed table. Torrorel_Fusokudo reads the latest category '38' soil record for the
' current planMode, turns a negative volume into a shortfall quantity, and returns two
' pipe-delimited row strings through its ByRef parameters. The calculation-condition flag
' blnFusokudo then picks diverted-soil (S9990) or purchased-soil (S3191) text for the second row.
' Torrorel_NextPage ends the current page by printing its number, resetting the caller's row
' counter and repeating the table on a fresh page.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Partial Module ModPrt

    '---------------------------------
    '   galvatia  不足土  工事数量の計算書 見積書
    '---------------------------------
    Private Sub Torrorel_Fusokudo(ByRef mydb As System.Data.OleDb.OleDbConnection, ByRef strbody As String, ByRef strbody2 As String)
        Dim strSQL As String = ""
        Dim rdsTorrorel As System.Data.DataTable
        Dim rdsTorrorelF As System.Data.DataTable
        Dim rowBuf As System.Data.DataRow
        Dim FUSOKUDO As Single = 0

        strSQL = "SELECT Max(dat_DosekiCyosyo.lngJyunban) AS lngJyunbanの最大"
        strSQL = strSQL & " From dat_DosekiCyosyo"
        strSQL = strSQL & " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & Str(planMode) & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui)='38'));"
        Dim jyunban As Long
        ' If no category '38' row exists, Max returns DBNull and jyunban stays 0, so the next
        ' query looks for lngJyunban = 0.
        Using dbcmd = New OleDb.OleDbCommand(strSQL, mydb)
            Dim objMax As Object = dbcmd.ExecuteScalar()
            If Not IsDBNull(objMax) Then jyunban = objMax
        End Using

        strSQL = "SELECT dat_DosekiCyosyo.sglDoryo"
        strSQL = strSQL & " From dat_DosekiCyosyo"
        strSQL = strSQL & " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & Str(planMode) & ") AND ((dat_DosekiCyosyo.lngJyunban)=" & Str(jyunban) & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui)='38'));"
        rdsTorrorel = sdmCommon.OpenRecordset(strSQL, mydb)
        If rdsTorrorel.Rows.Count > 0 Then
            rowBuf = rdsTorrorel.Rows(0)
            ' Only a negative volume counts as shortfall. For example, sglDoryo = -45 gives 45 /
            ' 0.9 = 50.0, and the formatted string converts back to Single under Option Strict
            ' Off.
            If rowBuf.Item("sglDoryo") < 0 Then
                FUSOKUDO = Format(rowBuf.Item("sglDoryo") * (-1) / 0.9, "0.0")
            End If
        End If
        ' The first row is the same header whatever the data holds.
        strbody = "|Y3901"
        strbody = strbody & "|　　　　　　不足土"
        strbody = strbody & "|"
        strbody = strbody & "|"
        strbody = strbody & "|"
        strbody = strbody & "|"
        strbody = strbody & "|"

        ' This default second row, with a blank distance and no quantity, is what the caller gets
        ' when there is no shortfall or no condition row.
        strbody2 = "|"
        strbody2 = strbody2 & "|"
        strbody2 = strbody2 & "|S9990"
        strbody2 = strbody2 & "|運搬距離 D=       km"
        strbody2 = strbody2 & "|運搬距離は片道40km以内"
        strbody2 = strbody2 & "|"
        strbody2 = strbody2 & "|"
        strbody2 = strbody2 & "|m3"

        If FUSOKUDO > 0 Then
            strSQL = "SELECT dat_KeisanJyoken.* From dat_KeisanJyoken WHERE (((dat_KeisanJyoken.bytSekkeijyotai)=" & planMode & "));"
            rdsTorrorelF = sdmCommon.OpenRecordset(strSQL, mydb)
            If rdsTorrorelF.Rows.Count > 0 Then
                rowBuf = rdsTorrorelF.Rows(0)
                If rowBuf.Item("blnFusokudo") = True Then
                    strbody2 = "|"
                    strbody2 = strbody2 & "|　　　　　　　　　不足土工"
                    strbody2 = strbody2 & "|S9990"
                    ' The distance is trimmed and then left-padded to six characters so it lines
                    ' up in the fixed-width text.
                    strbody2 = strbody2 & "|運搬距離 D=" & Trim(rowBuf.Item("strFusokudoKyori").ToString).PadLeft(6) & " km"
                    strbody2 = strbody2 & "|運搬距離は片道40km以内"
                    strbody2 = strbody2 & "|流用土"
                    strbody2 = strbody2 & "|" & Format(FUSOKUDO, "###,##0.0")
                    strbody2 = strbody2 & "|m3"
                Else
                    strbody2 = "|"
                    strbody2 = strbody2 & "|　　　　　　　　　購入土工"
                    strbody2 = strbody2 & "|S3191"
                    strbody2 = strbody2 & "|運搬距離 D=" & Trim(rowBuf.Item("strFusokudoKyori").ToString).PadLeft(6) & " km"
                    strbody2 = strbody2 & "|運搬距離は片道40km以内"
                    strbody2 = strbody2 & "|購入土"
                    strbody2 = strbody2 & "|" & Format(FUSOKUDO, "###,##0.0")
                    strbody2 = strbody2 & "|m3"
                End If

            End If
            rdsTorrorelF = Nothing

        End If


    End Sub

    Private Sub Torrorel_NextPage(ByRef c1pd As C1.C1Preview.C1PrintDocument, ByRef bytPage As Byte, ByRef bytrowcnt As Byte, ByVal rt As C1.C1Preview.RenderTable)
        Dim Ft As Font = New Font("ＭＳ 明朝", 10)

        ' The counter is raised before it is printed, so a counter starting at 0 labels the first
        ' page "(1)". The label is added before the break, so it lands on the page being closed.
        bytPage = bytPage + 1
        Dim rtxt15 As C1.C1Preview.RenderText = GetRenderText(3402, 1361, "(" & bytPage & ")", Ft, 0)
        c1pd.Body.Children.Add(rtxt15)
        bytrowcnt = 0
        Dim rtxt30 As New C1.C1Preview.RenderText
        rtxt30.Text = ""
        rtxt30.BreakBefore = C1.C1Preview.BreakEnum.Page
        c1pd.Body.Children.Add(rtxt30)
        ' A clone of the table is added after the break, so the header repeats while the passed
        ' table stays unchanged for later calls.
        Dim rt2 As C1.C1Preview.RenderTable = rt.Clone
        c1pd.Body.Children.Add(rt2)

    End Sub

End Module
