Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic

Partial Public Class ClsKeisan

	'''-------------------------------------------------------------------------------
	'''機能       : 全体数量計算のチェックし、メッセージを表示
	'''
	'''返り値　 　: False（計算終了）
	'''
	'''機能説明　 : 全体数量計算のチェックし、メッセージを表示
	'''
	'''備考       :
	'''-------------------------------------------------------------------------------
	Function Tenatukeisan() As Boolean
		' strSQL is rebuilt for every statement below, and planMode is concatenated into each one.
		' Every delete, insert, select and update therefore touches only the rows whose
		' bytSekkeijyotai equals planMode.
		Dim strSQL As String
		Dim adoDataTableT As DataTable, adoDataTableDT As DataTable
		' sngDoryo is scratch space reused for each soil's amount, then for the row 101 column
		' total, and at the end for the two differences shown in the dialog.
		Dim sngDoryo As Double
		' sglSumDoryoD collects the raw classification 25 to 30 and 39 to 40 sums plus the size of
		' a negative classification 38 entry. sglSumDoryoT is the row 1 to 12 total. sglSumDoryoK
		' is the converted dat_Risseki total. The final check compares D with T and sglSumDoryo
		' with K.
		Dim sglSumDoryoD As Double, sglSumDoryoK As Double, sglSumDoryoT As Double
		' sglSumDoryo collects the signed classification 38 amount and the row 101 total, then the
		' classification 5 and dat_RyuyoKankeiItiran amounts. It ends up as the row 105 value.
		Dim sglSumDoryo As Double
		Dim adoCMD1 As OleDbCommand
		Dim vntRec As Object

		' b_sngSumDoryo is the reduced weight total for the second proportional split, after some
		' Dkbn 2 soils are taken out.
		Dim b_sngSumDoryo As Single
		Dim intRec As Integer

		' ErrSet becomes the return value. Both branches of the final check set it explicitly, so
		' its initial False is never returned as is.
		Dim ErrSet As Boolean
		Dim bytTmp() As Byte

		sglSumDoryo = 0
		sglSumDoryoD = 0
		sglSumDoryoK = 0
		sglSumDoryoT = 0

		' Refresh repaints the label now, because the queries below keep the UI thread busy until
		' they finish.
		objFrmKeisan.Label1.Visible = True
		objFrmKeisan.Label1.Text = "全体数量計算チェック中・・・"
		objFrmKeisan.Picture1.Visible = False
		objFrmKeisan.Refresh()

		' Every later step appends rows for this planMode. Clearing them first keeps a rerun from
		' doubling the totals.
		strSQL = "Delete *"
		strSQL = strSQL & " From dat_Tenatu"
		strSQL = strSQL & " WHERE (((dat_Tenatu.bytSekkeijyotai)=" & planMode & "));"

		' ExecuteNonQuery needs MyDB to be open already, because this method never opens or closes
		' the connection.
		Using cmd As OleDbCommand = New OleDbCommand(strSQL, MyDB)
			cmd.ExecuteNonQuery()
		End Using

		' Each Switch returns the number of the first branch that matches. An intKosyuID that no
		' branch matches yields Null, and HAVING drops it. The same Switch is written out in
		' SELECT, GROUP BY and HAVING, so a change must be made to all three. Format rounds each
		' group's sum to one decimal.
		strSQL = "INSERT INTO dat_Tenatu ( bytSekkeijyotai, bytlineNo, sngSumDoryo )"
		' This insert fills only bytSekkeijyotai, the line number and sngSumDoryo. The seven soil
		' columns keep whatever the table gives new rows until the proportional updates further
		' down overwrite some of them.
		strSQL = strSQL & "  SELECT dat_Risseki.bytSekkeijyotai, "
		strSQL = strSQL & "    Switch([intKosyuID] In (0),1,"
		strSQL = strSQL & "      [intKosyuID] In (20,249,253),2,"
		strSQL = strSQL & "      [intKosyuID] In (21,250,254),3,"
		strSQL = strSQL & "      [intKosyuID] In (22,251,255),4,"
		strSQL = strSQL & "      [intKosyuID]=0,5,"
		strSQL = strSQL & "      [intKosyuID]=24,6,"
		strSQL = strSQL & "      [intKosyuID]=25,7,"
		strSQL = strSQL & "      [intKosyuID]=26,8,"
		strSQL = strSQL & "      [intKosyuID] in (27, 334),9,"
		strSQL = strSQL & "      [intKosyuID]=31,11"
		strSQL = strSQL & "    ) AS lineno, "
		strSQL = strSQL & "    Format(Sum(dat_Risseki.sngRisseki),'0.0') AS sngRissekiの合計"
		strSQL = strSQL & "  From dat_Risseki"
		strSQL = strSQL & "  GROUP BY dat_Risseki.bytSekkeijyotai, "
		strSQL = strSQL & "    Switch([intKosyuID] In (0),1,"
		strSQL = strSQL & "      [intKosyuID] In (20,249,253),2,"
		strSQL = strSQL & "      [intKosyuID] In (21,250,254),3,"
		strSQL = strSQL & "      [intKosyuID] In (22,251,255),4,"
		strSQL = strSQL & "      [intKosyuID]=0,5,"
		strSQL = strSQL & "      [intKosyuID]=24,6,"
		strSQL = strSQL & "      [intKosyuID]=25,7,"
		strSQL = strSQL & "      [intKosyuID]=26,8,"
		strSQL = strSQL & "      [intKosyuID] in (27, 334),9,"
		strSQL = strSQL & "      [intKosyuID]=31,11"
		strSQL = strSQL & "    )"
		' bytSekkeijyotai is a GROUP BY key, so testing it in HAVING keeps the same groups a WHERE
		' test would.
		strSQL = strSQL & "  HAVING (dat_Risseki.bytSekkeijyotai = " & planMode & " AND "
		strSQL = strSQL & "    Switch([intKosyuID] In (0),1,"
		strSQL = strSQL & "   [intKosyuID] In (20,249,253),2,"
		strSQL = strSQL & "   [intKosyuID] In (21,250,254),3,"
		strSQL = strSQL & "   [intKosyuID] In (22,251,255),4,"
		strSQL = strSQL & "   [intKosyuID]=0,5,"
		strSQL = strSQL & "   [intKosyuID]=24,6,"
		strSQL = strSQL & "   [intKosyuID]=25,7,"
		strSQL = strSQL & "   [intKosyuID]=26,8,"
		strSQL = strSQL & "   [intKosyuID] in (27, 334),9,"
		strSQL = strSQL & "   [intKosyuID]=31,11) > 0"
		strSQL = strSQL & "  );"

		' After this runs there is one row per line number that had matching dat_Risseki rows. A
		' line with no matching rows gets no row at all and so adds nothing to the later sums.
		Using cmd As OleDbCommand = New OleDbCommand(strSQL, MyDB)
			cmd.ExecuteNonQuery()
		End Using

		' OleDb binds parameters by their order of Add, not by name. The order below must match
		' the placeholder order in the VALUES list. The names only serve to look parameters up in
		' the Parameters collection.
		strSQL = "Insert into dat_Tenatu(bytSekkeijyotai,bytlineNo,sngDoryo11,sngDoryo12,sngDoryo13,sngDoryo14,sngDoryo21,sngDoryo22,sngDoryo23,sngSumDoryo) values(" & planMode & ",@bytlineNo,@sngDoryo11,@sngDoryo12,@sngDoryo13,@sngDoryo14,@sngDoryo21,@sngDoryo22,@sngDoryo23,@sngSumDoryo)"
		' This one command is reused for every summary row that follows. Each row sets all nine
		' parameters and then calls ExecuteNonQuery once.
		adoCMD1 = New OleDbCommand(strSQL, MyDB)
		adoCMD1.Parameters.Add("@bytlineNo", OleDbType.Integer)
		adoCMD1.Parameters.Add("@sngDoryo11", OleDbType.Single)
		adoCMD1.Parameters.Add("@sngDoryo12", OleDbType.Single)
		adoCMD1.Parameters.Add("@sngDoryo13", OleDbType.Single)
		adoCMD1.Parameters.Add("@sngDoryo14", OleDbType.Single)
		adoCMD1.Parameters.Add("@sngDoryo21", OleDbType.Single)
		adoCMD1.Parameters.Add("@sngDoryo22", OleDbType.Single)
		adoCMD1.Parameters.Add("@sngDoryo23", OleDbType.Single)
		adoCMD1.Parameters.Add("@sngSumDoryo", OleDbType.Single)

		' Only negative classification 6 entries are summed, one group per soil. strHenkaC is
		' grouped but not used for this row.
		strSQL = "SELECT dat_Doshitu.bytDkbn, dat_Doshitu.bytDoshituJyun, dat_Doshitu.strHenkaC, Sum(dat_DosekiCyosyo.sglDoryo) AS sum_sglDoryo"
		strSQL = strSQL & " FROM dat_DosekiCyosyo INNER JOIN dat_Doshitu ON (dat_DosekiCyosyo.bytDoshituID = dat_Doshitu.bytDoshituID) AND (dat_DosekiCyosyo.bytSekkeijyotai = dat_Doshitu.bytSekkeijyotai)"
		strSQL = strSQL & " Where (((dat_DosekiCyosyo.bytSekkeijyotai) = " & planMode & ") And ((dat_DosekiCyosyo.strCyoshoBunrui) = '6') And ((dat_DosekiCyosyo.sglDoryo) < 0))"
		strSQL = strSQL & " GROUP BY dat_Doshitu.bytDkbn, dat_Doshitu.bytDoshituJyun, dat_Doshitu.strHenkaC;"

		adoDataTableT = sdmCommon.OpenRecordset(strSQL, MyDB)

		' The parameters keep their values after each insert. Every summary line therefore zeroes
		' all of them first, or one line's figures would carry into the next.
		With adoCMD1
			' Row 12 holds the size of each soil's negative classification 6 total. It counts
			' toward the row 1 to 12 total below but not toward the row 1 to 11 column sums.
			.Parameters("@bytlineNo").Value = 12
			.Parameters("@sngDoryo11").Value = 0
			.Parameters("@sngDoryo12").Value = 0
			.Parameters("@sngDoryo13").Value = 0
			.Parameters("@sngDoryo14").Value = 0
			.Parameters("@sngDoryo21").Value = 0
			.Parameters("@sngDoryo22").Value = 0
			.Parameters("@sngDoryo23").Value = 0
			.Parameters("@sngSumDoryo").Value = 0
		End With
		For Each adoRec As DataRow In adoDataTableT.Rows
			' Example: a soil sum of -12.346 becomes Abs 12.346, and then the Double 12.35.
			sngDoryo = VB.Format(Math.Abs(adoRec("sum_sglDoryo")), "0.00")
			' The parameter name is built from bytDkbn and bytDoshituJyun, e.g. Dkbn 2 and Jyun 1
			' give "@sngDoryo21". Only 11 to 14 and 21 to 23 exist. Any other pair fails the
			' lookup.
			adoCMD1.Parameters("@sngDoryo" & adoRec("bytDkbn") & adoRec("bytDoshituJyun")).Value = VB.Format(sngDoryo, "0.00")
			adoCMD1.Parameters("@sngSumDoryo").Value = VB.Format((adoCMD1.Parameters("@sngSumDoryo").Value + sngDoryo), "0.00")
		Next

		' Row 12 is inserted even when the query returned no rows, and then every amount in it is
		' zero.
		adoCMD1.ExecuteNonQuery()

		adoDataTableT.Dispose()

		' Classifications 25 to 30 are summed per soil. The planMode test sits on dat_Doshitu,
		' which is enough because the join also matches bytSekkeijyotai.
		strSQL = "SELECT dat_Doshitu.bytDkbn, dat_Doshitu.bytDoshituJyun, dat_Doshitu.strHenkaC, Sum(dat_DosekiCyosyo.sglDoryo) AS sum_sglDoryo"
		strSQL = strSQL & " FROM dat_DosekiCyosyo INNER JOIN dat_Doshitu ON (dat_DosekiCyosyo.bytSekkeijyotai = dat_Doshitu.bytSekkeijyotai) AND (dat_DosekiCyosyo.bytDoshituID = dat_Doshitu.bytDoshituID)"
		strSQL = strSQL & " WHERE (((dat_DosekiCyosyo.strCyoshoBunrui)='25' Or (dat_DosekiCyosyo.strCyoshoBunrui)='26' Or (dat_DosekiCyosyo.strCyoshoBunrui)='27' Or (dat_DosekiCyosyo.strCyoshoBunrui)='28' Or (dat_DosekiCyosyo.strCyoshoBunrui)='29' Or (dat_DosekiCyosyo.strCyoshoBunrui)='30') AND ((dat_Doshitu.bytSekkeijyotai)=" & planMode & "))"
		strSQL = strSQL & " GROUP BY dat_Doshitu.bytDkbn, dat_Doshitu.bytDoshituJyun, dat_Doshitu.strHenkaC;"

		adoDataTableT = sdmCommon.OpenRecordset(strSQL, MyDB)

		' With no rows, neither row 90 nor row 125 is written, and the proportional weights below
		' then come from row 126 alone.
		If adoDataTableT.Rows.Count > 0 Then
			With adoCMD1
				.Parameters("@bytlineNo").Value = 90
				.Parameters("@sngDoryo11").Value = 0
				.Parameters("@sngDoryo12").Value = 0
				.Parameters("@sngDoryo13").Value = 0
				.Parameters("@sngDoryo14").Value = 0
				.Parameters("@sngDoryo21").Value = 0
				.Parameters("@sngDoryo22").Value = 0
				.Parameters("@sngDoryo23").Value = 0
				.Parameters("@sngSumDoryo").Value = 0
			End With

			For Each adoRec As DataRow In adoDataTableT.Rows
				' VB.Format returns text, which is converted back to Double. Each running total is
				' therefore rounded to two decimals at every step, not once at the end.
				sglSumDoryoD = VB.Format(sglSumDoryoD + adoRec("sum_sglDoryo"), "0.00")
				' Row 90 holds each sum divided by the soil's strHenkaC, read through Val.
				' Example: a sum of 120 with strHenkaC "1.2" stores 100.00 in its column.
				sngDoryo = VB.Format(adoRec("sum_sglDoryo"), "0.00") / Val(adoRec("strHenkaC"))
				adoCMD1.Parameters("@sngDoryo" & adoRec("bytDkbn") & adoRec("bytDoshituJyun")).Value = VB.Format(sngDoryo, "0.00")
				adoCMD1.Parameters("@sngSumDoryo").Value = VB.Format((adoCMD1.Parameters("@sngSumDoryo").Value + sngDoryo), "0.00")
			Next

			adoCMD1.ExecuteNonQuery()

			With adoCMD1
				.Parameters("@bytlineNo").Value = 125
				.Parameters("@sngDoryo11").Value = 0
				.Parameters("@sngDoryo12").Value = 0
				.Parameters("@sngDoryo13").Value = 0
				.Parameters("@sngDoryo14").Value = 0
				.Parameters("@sngDoryo21").Value = 0
				.Parameters("@sngDoryo22").Value = 0
				.Parameters("@sngDoryo23").Value = 0
				.Parameters("@sngSumDoryo").Value = 0
			End With

			' Row 125 holds the same sums unconverted, 120.00 in the example above. These raw
			' figures become the per-soil weights below.
			For Each adoRec As DataRow In adoDataTableT.Rows
				sngDoryo = VB.Format(adoRec("sum_sglDoryo"), "0.00")
				adoCMD1.Parameters("@sngDoryo" & adoRec("bytDkbn") & adoRec("bytDoshituJyun")).Value = VB.Format(sngDoryo, "0.00")
				adoCMD1.Parameters("@sngSumDoryo").Value = VB.Format((adoCMD1.Parameters("@sngSumDoryo").Value + sngDoryo), "0.00")
			Next

			adoCMD1.ExecuteNonQuery()
		End If

		adoDataTableT.Dispose()

		' Classifications 39 and 40 follow the same pattern. Row 91 gets the converted sums, row
		' 126 the raw ones, and sglSumDoryoD takes the raw sums.
		strSQL = "SELECT dat_Doshitu.bytDkbn, dat_Doshitu.bytDoshituJyun, dat_Doshitu.strHenkaC, Sum(dat_DosekiCyosyo.sglDoryo) AS sum_sglDoryo"
		strSQL = strSQL & " FROM dat_DosekiCyosyo INNER JOIN dat_Doshitu ON (dat_DosekiCyosyo.bytSekkeijyotai = dat_Doshitu.bytSekkeijyotai) AND (dat_DosekiCyosyo.bytDoshituID = dat_Doshitu.bytDoshituID)"
		strSQL = strSQL & " WHERE (((dat_DosekiCyosyo.strCyoshoBunrui)='39' Or (dat_DosekiCyosyo.strCyoshoBunrui)='40') AND ((dat_Doshitu.bytSekkeijyotai)=" & planMode & "))"
		strSQL = strSQL & " GROUP BY dat_Doshitu.bytDkbn, dat_Doshitu.bytDoshituJyun, dat_Doshitu.strHenkaC;"

		adoDataTableT = sdmCommon.OpenRecordset(strSQL, MyDB)

		If adoDataTableT.Rows.Count > 0 Then
			With adoCMD1
				.Parameters("@bytlineNo").Value = 91
				.Parameters("@sngDoryo11").Value = 0
				.Parameters("@sngDoryo12").Value = 0
				.Parameters("@sngDoryo13").Value = 0
				.Parameters("@sngDoryo14").Value = 0
				.Parameters("@sngDoryo21").Value = 0
				.Parameters("@sngDoryo22").Value = 0
				.Parameters("@sngDoryo23").Value = 0
				.Parameters("@sngSumDoryo").Value = 0
			End With

			For Each adoRec As DataRow In adoDataTableT.Rows
				sglSumDoryoD = VB.Format(sglSumDoryoD + adoRec("sum_sglDoryo"), "0.00")
				sngDoryo = VB.Format(adoRec("sum_sglDoryo"), "0.00") / Val(adoRec("strHenkaC"))
				adoCMD1.Parameters("@sngDoryo" & adoRec("bytDkbn") & adoRec("bytDoshituJyun")).Value = VB.Format(sngDoryo, "0.00")
				adoCMD1.Parameters("@sngSumDoryo").Value = VB.Format((adoCMD1.Parameters("@sngSumDoryo").Value + sngDoryo), "0.00")
			Next

			adoCMD1.ExecuteNonQuery()

			With adoCMD1
				.Parameters("@bytlineNo").Value = 126
				.Parameters("@sngDoryo11").Value = 0
				.Parameters("@sngDoryo12").Value = 0
				.Parameters("@sngDoryo13").Value = 0
				.Parameters("@sngDoryo14").Value = 0
				.Parameters("@sngDoryo21").Value = 0
				.Parameters("@sngDoryo22").Value = 0
				.Parameters("@sngDoryo23").Value = 0
				.Parameters("@sngSumDoryo").Value = 0
			End With

			For Each adoRec As DataRow In adoDataTableT.Rows
				sngDoryo = VB.Format(adoRec("sum_sglDoryo"), "0.00")
				adoCMD1.Parameters("@sngDoryo" & adoRec("bytDkbn") & adoRec("bytDoshituJyun")).Value = VB.Format(sngDoryo, "0.00")
				adoCMD1.Parameters("@sngSumDoryo").Value = VB.Format((adoCMD1.Parameters("@sngSumDoryo").Value + sngDoryo), "0.00")
			Next

			adoCMD1.ExecuteNonQuery()
		End If

		adoDataTableT.Dispose()

		' ReDim gives indices 0 to 3 and index 0 stays unused. Slot n + 1 holds the ID of the nth
		' Dkbn 2 soil in bytDoshituJyun order and is tested against column 2n, so this assumes at
		' most three such soils. Slots with no row stay 0.
		ReDim bytTmp(3)
		bytTmp(1) = 0
		bytTmp(2) = 0
		bytTmp(3) = 0
		strSQL = "SELECT dat_Doshitu.bytDoshituID"
		strSQL = strSQL & " From dat_Doshitu"
		strSQL = strSQL & " Where (((dat_Doshitu.bytSekkeijyotai) = " & planMode & ") And ((dat_Doshitu.bytDkbn) = 2))"
		strSQL = strSQL & " ORDER BY dat_Doshitu.bytDoshituJyun"

		adoDataTableDT = sdmCommon.OpenRecordset(strSQL, MyDB)

		' A fourth Dkbn 2 soil would index bytTmp(4), past the end of the array, and throw.
		For n As Integer = 0 To (adoDataTableDT.Rows.Count - 1)
			With adoDataTableDT.Rows(n)
				bytTmp(n + 1) = .Item("bytDoshituID")
			End With
		Next

		adoDataTableDT.Dispose()

		' Rows 125 and 126 must be inserted before this point, because their per-soil totals are
		' the weights for the updates below.
		strSQL = "SELECT Sum(dat_Tenatu.sngDoryo11) AS sngDoryo11G, Sum(dat_Tenatu.sngDoryo12) AS sngDoryo12G, Sum(dat_Tenatu.sngDoryo13) AS sngDoryo13G, Sum(dat_Tenatu.sngDoryo14) AS sngDoryo14G, Sum(dat_Tenatu.sngDoryo21) AS sngDoryo21G, Sum(dat_Tenatu.sngDoryo22) AS sngDoryo22G, Sum(dat_Tenatu.sngDoryo23) AS sngDoryo23G, Sum(dat_Tenatu.sngSumDoryo) AS sngSumDoryoG"
		strSQL = strSQL & " From dat_Tenatu"
		strSQL = strSQL & " WHERE (((dat_Tenatu.bytSekkeijyotai)=" & planMode & ") AND ((dat_Tenatu.bytlineNo)=125 Or (dat_Tenatu.bytlineNo)=126));"

		adoDataTableT = sdmCommon.OpenRecordset(strSQL, MyDB)

		' A Sum with no GROUP BY returns one row even when nothing matches, with Null totals. So
		' it is the Null test, not the row count, that skips both updates when rows 125 and 126
		' are both missing.
		If adoDataTableT.Rows.Count > 0 AndAlso Not IsDBNull(adoDataTableT.Rows(0)("sngSumDoryoG")) Then
			vntRec = adoDataTableT.Rows(0)

			strSQL = "UPDATE dat_Tenatu SET "
			' Only columns with a positive total enter the SET list. The others keep their
			' inserted value.
			If vntRec("sngDoryo11G") > 0 Then
				' The ratio is computed in VB and written into the SQL as a literal. Example:
				' totals 11G = 30, 21G = 70 and SumG = 100 give sngDoryo11 = [sngSumDoryo]*0.3 and
				' sngDoryo21 = [sngSumDoryo]*0.7. A row with sngSumDoryo 50 then gets 15 and 35.
				strSQL = strSQL & "dat_Tenatu.sngDoryo11 =[sngSumDoryo]*" & vntRec("sngDoryo11G") / vntRec("sngSumDoryoG") & ","
			End If
			If vntRec("sngDoryo12G") > 0 Then
				strSQL = strSQL & "dat_Tenatu.sngDoryo12 =[sngSumDoryo]*" & vntRec("sngDoryo12G") / vntRec("sngSumDoryoG") & ","
			End If
			If vntRec("sngDoryo13G") > 0 Then
				strSQL = strSQL & "dat_Tenatu.sngDoryo13 =[sngSumDoryo]*" & vntRec("sngDoryo13G") / vntRec("sngSumDoryoG") & ","
			End If
			If vntRec("sngDoryo14G") > 0 Then
				strSQL = strSQL & "dat_Tenatu.sngDoryo14 =[sngSumDoryo]*" & vntRec("sngDoryo14G") / vntRec("sngSumDoryoG") & ","
			End If
			If vntRec("sngDoryo21G") > 0 Then
				strSQL = strSQL & "dat_Tenatu.sngDoryo21 =[sngSumDoryo]*" & vntRec("sngDoryo21G") / vntRec("sngSumDoryoG") & ","
			End If
			If vntRec("sngDoryo22G") > 0 Then
				strSQL = strSQL & "dat_Tenatu.sngDoryo22 =[sngSumDoryo]*" & vntRec("sngDoryo22G") / vntRec("sngSumDoryoG") & ","
			End If
			If vntRec("sngDoryo23G") > 0 Then
				strSQL = strSQL & "dat_Tenatu.sngDoryo23 =[sngSumDoryo]*" & vntRec("sngDoryo23G") / vntRec("sngSumDoryoG") & ","
			End If
			' When no column was added, the bare "UPDATE dat_Tenatu SET " would be invalid SQL, so
			' the update is skipped. Otherwise the trailing comma is cut before WHERE.
			If strSQL Like "*dat_Tenatu.sngDoryo*" Then
				strSQL = Left(strSQL, Len(strSQL) - 1)
				' Rows 3, 4 and 7 to 11 are split across every soil with a positive total,
				' including all Dkbn 2 soils.
				strSQL = strSQL & " WHERE (((dat_Tenatu.bytSekkeijyotai)=" & planMode & ") AND ((dat_Tenatu.bytlineNo) in (3,4,7,8,9,10,11)));"
				Using cmd2 As OleDbCommand = New OleDbCommand(strSQL, MyDB)
					cmd2.ExecuteNonQuery()
				End Using
			End If
			' The second split uses a smaller total. From the grand total it subtracts each Dkbn 2
			' column whose soil ID in bytTmp is 9 or 10. Example: SumG 100 and 21G 70 with
			' bytTmp(1) = 9 give b_sngSumDoryo 30.
			b_sngSumDoryo = vntRec("sngSumDoryoG")
			If (bytTmp(1) = 9 Or bytTmp(1) = 10) AndAlso vntRec("sngDoryo21G") > 0 Then
				b_sngSumDoryo = b_sngSumDoryo - vntRec("sngDoryo21G")
			End If
			If (bytTmp(2) = 9 Or bytTmp(2) = 10) AndAlso vntRec("sngDoryo22G") > 0 Then
				b_sngSumDoryo = b_sngSumDoryo - vntRec("sngDoryo22G")
			End If
			If (bytTmp(3) = 9 Or bytTmp(3) = 10) AndAlso vntRec("sngDoryo23G") > 0 Then
				b_sngSumDoryo = b_sngSumDoryo - vntRec("sngDoryo23G")
			End If

			' In this second split the excluded columns are not divided, so the remaining ratios
			' are taken over b_sngSumDoryo. In the example, sngDoryo11 = [sngSumDoryo]*1 (30/30),
			' and sngDoryo21 is left out for rows 1, 2, 5 and 6.
			strSQL = "UPDATE dat_Tenatu SET "
			If vntRec("sngDoryo11G") > 0 Then
				strSQL = strSQL & "dat_Tenatu.sngDoryo11 =[sngSumDoryo]*" & vntRec("sngDoryo11G") / b_sngSumDoryo & ","
			End If
			If vntRec("sngDoryo12G") > 0 Then
				strSQL = strSQL & "dat_Tenatu.sngDoryo12 =[sngSumDoryo]*" & vntRec("sngDoryo12G") / b_sngSumDoryo & ","
			End If
			If vntRec("sngDoryo13G") > 0 Then
				strSQL = strSQL & "dat_Tenatu.sngDoryo13 =[sngSumDoryo]*" & vntRec("sngDoryo13G") / b_sngSumDoryo & ","
			End If
			If vntRec("sngDoryo14G") > 0 Then
				strSQL = strSQL & "dat_Tenatu.sngDoryo14 =[sngSumDoryo]*" & vntRec("sngDoryo14G") / b_sngSumDoryo & ","
			End If
			' A Dkbn 2 column whose soil ID is 9 or 10 is never written in this update and keeps
			' its inserted value on rows 1, 2, 5 and 6.
			If Not (bytTmp(1) = 9 Or bytTmp(1) = 10) AndAlso vntRec("sngDoryo21G") > 0 Then
				strSQL = strSQL & "dat_Tenatu.sngDoryo21 =[sngSumDoryo]*" & vntRec("sngDoryo21G") / b_sngSumDoryo & ","
			End If
			If Not (bytTmp(2) = 9 Or bytTmp(2) = 10) AndAlso vntRec("sngDoryo22G") > 0 Then
				strSQL = strSQL & "dat_Tenatu.sngDoryo22 =[sngSumDoryo]*" & vntRec("sngDoryo22G") / b_sngSumDoryo & ","
			End If
			If Not (bytTmp(3) = 9 Or bytTmp(3) = 10) AndAlso vntRec("sngDoryo23G") > 0 Then
				strSQL = strSQL & "dat_Tenatu.sngDoryo23 =[sngSumDoryo]*" & vntRec("sngDoryo23G") / b_sngSumDoryo & ","
			End If
			If strSQL Like "*dat_Tenatu.sngDoryo*" Then
				strSQL = Left(strSQL, Len(strSQL) - 1)
				strSQL = strSQL & " WHERE (((dat_Tenatu.bytSekkeijyotai)=" & planMode & ") AND ((dat_Tenatu.bytlineNo) in (1,2,5,6)));"
				Using cmd3 As OleDbCommand = New OleDbCommand(strSQL, MyDB)
					cmd3.ExecuteNonQuery()
				End Using
			End If
		End If
		adoDataTableT.Dispose()

		' Rows are sorted by lngJyunban descending and only the first is read, so only the last
		' classification 38 entry counts. It counts only when negative.
		strSQL = "SELECT dat_DosekiCyosyo.sglDoryo"
		strSQL = strSQL & " From dat_DosekiCyosyo"
		strSQL = strSQL & " WHERE (((dat_DosekiCyosyo.bytSekkeijyotai)=" & planMode & ") AND ((dat_DosekiCyosyo.strCyoshoBunrui)='38'))"
		strSQL = strSQL & " ORDER BY dat_DosekiCyosyo.lngJyunban DESC;"

		adoDataTableT = sdmCommon.OpenRecordset(strSQL, MyDB)

		If adoDataTableT.Rows.Count > 0 Then
			vntRec = adoDataTableT.Rows(0)
			' A zero or positive latest entry writes neither row 92 nor row 104 and changes no
			' total.
			If vntRec("sglDoryo") < 0 Then
				' Example: an entry of -5.5 adds 5.50 to sglSumDoryoD and -5.50 to sglSumDoryo.
				' Row 92 then stores 5.50 and row 104 stores -5.50.
				sglSumDoryoD = VB.Format(sglSumDoryoD + Math.Abs(vntRec("sglDoryo")), "0.00")
				sglSumDoryo = VB.Format(sglSumDoryo + vntRec("sglDoryo"), "0.00")

				With adoCMD1
					.Parameters("@bytlineNo").Value = 92
					.Parameters("@sngDoryo11").Value = 0
					.Parameters("@sngDoryo12").Value = 0
					.Parameters("@sngDoryo13").Value = 0
					.Parameters("@sngDoryo14").Value = 0
					.Parameters("@sngDoryo21").Value = 0
					.Parameters("@sngDoryo22").Value = 0
					.Parameters("@sngDoryo23").Value = 0
					.Parameters("@sngSumDoryo").Value = 0
					.Parameters("@sngSumDoryo").Value = VB.Format(Math.Abs(vntRec("sglDoryo")), "0.00")
				End With

				adoCMD1.ExecuteNonQuery()

				With adoCMD1
					.Parameters("@bytlineNo").Value = 104
					.Parameters("@sngDoryo11").Value = 0
					.Parameters("@sngDoryo12").Value = 0
					.Parameters("@sngDoryo13").Value = 0
					.Parameters("@sngDoryo14").Value = 0
					.Parameters("@sngDoryo21").Value = 0
					.Parameters("@sngDoryo22").Value = 0
					.Parameters("@sngDoryo23").Value = 0
					.Parameters("@sngSumDoryo").Value = 0
					.Parameters("@sngSumDoryo").Value = VB.Format(vntRec("sglDoryo"), "0.00")
				End With

				adoCMD1.ExecuteNonQuery()
			End If
		End If

		adoDataTableT.Dispose()

		' Row 93 records sglSumDoryoD as it stands now. It is written even when every contributing
		' query was empty, and then it is 0.
		With adoCMD1
			.Parameters("@bytlineNo").Value = 93
			.Parameters("@sngDoryo11").Value = 0
			.Parameters("@sngDoryo12").Value = 0
			.Parameters("@sngDoryo13").Value = 0
			.Parameters("@sngDoryo14").Value = 0
			.Parameters("@sngDoryo21").Value = 0
			.Parameters("@sngDoryo22").Value = 0
			.Parameters("@sngDoryo23").Value = 0
			.Parameters("@sngSumDoryo").Value = 0
			.Parameters("@sngSumDoryo").Value = sglSumDoryoD
		End With

		adoCMD1.ExecuteNonQuery()

		' The row 1 to 12 total includes the Risseki lines and row 12, and it becomes
		' sglSumDoryoT, the figure checked against sglSumDoryoD.
		strSQL = "SELECT Sum(dat_Tenatu.sngSumDoryo) AS sum_sngSumDoryo"
		strSQL = strSQL & " From dat_Tenatu"
		strSQL = strSQL & " WHERE (((dat_Tenatu.bytSekkeijyotai)=" & planMode & ") AND ((dat_Tenatu.bytlineNo) Between 1 And 12));"

		adoDataTableT = sdmCommon.OpenRecordset(strSQL, MyDB)

		' This aggregate has no GROUP BY, so the table always has exactly one row here.
		If adoDataTableT.Rows.Count > 0 Then
			vntRec = adoDataTableT.Rows(0)

			With adoCMD1
				.Parameters("@bytlineNo").Value = 94
				.Parameters("@sngDoryo11").Value = 0
				.Parameters("@sngDoryo12").Value = 0
				.Parameters("@sngDoryo13").Value = 0
				.Parameters("@sngDoryo14").Value = 0
				.Parameters("@sngDoryo21").Value = 0
				.Parameters("@sngDoryo22").Value = 0
				.Parameters("@sngDoryo23").Value = 0
				.Parameters("@sngSumDoryo").Value = 0
				.Parameters("@sngSumDoryo").Value = VB.Format(vntRec("sum_sngSumDoryo"), "0.00")
			End With

			adoCMD1.ExecuteNonQuery()
			sglSumDoryoT = VB.Format(vntRec("sum_sngSumDoryo"), "0.00")
		End If

		adoDataTableT.Dispose()

		' The per-column sums cover rows 1 to 11 only, so row 12 has no part in row 101.
		strSQL = "SELECT Sum(dat_Tenatu.sngDoryo11) AS sngDoryo11G, Sum(dat_Tenatu.sngDoryo12) AS sngDoryo12G, Sum(dat_Tenatu.sngDoryo13) AS sngDoryo13G, Sum(dat_Tenatu.sngDoryo14) AS sngDoryo14G, Sum(dat_Tenatu.sngDoryo21) AS sngDoryo21G, Sum(dat_Tenatu.sngDoryo22) AS sngDoryo22G, Sum(dat_Tenatu.sngDoryo23) AS sngDoryo23G"
		strSQL = strSQL & " From dat_Tenatu"
		strSQL = strSQL & " WHERE (((dat_Tenatu.bytSekkeijyotai)=" & planMode & ") AND ((dat_Tenatu.bytlineNo) Between 1 And 11));"

		adoDataTableT = sdmCommon.OpenRecordset(strSQL, MyDB)

		If adoDataTableT.Rows.Count > 0 Then
			vntRec = adoDataTableT.Rows(0)

			With adoCMD1
				.Parameters("@bytlineNo").Value = 101
				.Parameters("@sngDoryo11").Value = 0
				.Parameters("@sngDoryo12").Value = 0
				.Parameters("@sngDoryo13").Value = 0
				.Parameters("@sngDoryo14").Value = 0
				.Parameters("@sngDoryo21").Value = 0
				.Parameters("@sngDoryo22").Value = 0
				.Parameters("@sngDoryo23").Value = 0
				.Parameters("@sngSumDoryo").Value = 0
				' A column whose sum is Null, because no row had a value, stays at the 0 set just
				' above.
				If Not IsDBNull(vntRec("sngDoryo11G")) Then .Parameters("@sngDoryo11").Value = VB.Format(vntRec("sngDoryo11G"), "0.00")
				If Not IsDBNull(vntRec("sngDoryo12G")) Then .Parameters("@sngDoryo12").Value = VB.Format(vntRec("sngDoryo12G"), "0.00")
				If Not IsDBNull(vntRec("sngDoryo13G")) Then .Parameters("@sngDoryo13").Value = VB.Format(vntRec("sngDoryo13G"), "0.00")
				If Not IsDBNull(vntRec("sngDoryo14G")) Then .Parameters("@sngDoryo14").Value = VB.Format(vntRec("sngDoryo14G"), "0.00")
				If Not IsDBNull(vntRec("sngDoryo21G")) Then .Parameters("@sngDoryo21").Value = VB.Format(vntRec("sngDoryo21G"), "0.00")
				If Not IsDBNull(vntRec("sngDoryo22G")) Then .Parameters("@sngDoryo22").Value = VB.Format(vntRec("sngDoryo22G"), "0.00")
				If Not IsDBNull(vntRec("sngDoryo23G")) Then .Parameters("@sngDoryo23").Value = VB.Format(vntRec("sngDoryo23G"), "0.00")
				' The column total is rounded to two decimals after each addition. It becomes row
				' 101's sngSumDoryo and is added to sglSumDoryo.
				sngDoryo = 0
				If Not IsDBNull(vntRec("sngDoryo11G")) Then sngDoryo = VB.Format(vntRec("sngDoryo11G"), "0.00")
				If Not IsDBNull(vntRec("sngDoryo12G")) Then sngDoryo = VB.Format(sngDoryo + vntRec("sngDoryo12G"), "0.00")
				If Not IsDBNull(vntRec("sngDoryo13G")) Then sngDoryo = VB.Format(sngDoryo + vntRec("sngDoryo13G"), "0.00")
				If Not IsDBNull(vntRec("sngDoryo14G")) Then sngDoryo = VB.Format(sngDoryo + vntRec("sngDoryo14G"), "0.00")
				If Not IsDBNull(vntRec("sngDoryo21G")) Then sngDoryo = VB.Format(sngDoryo + vntRec("sngDoryo21G"), "0.00")
				If Not IsDBNull(vntRec("sngDoryo22G")) Then sngDoryo = VB.Format(sngDoryo + vntRec("sngDoryo22G"), "0.00")
				If Not IsDBNull(vntRec("sngDoryo23G")) Then sngDoryo = VB.Format(sngDoryo + vntRec("sngDoryo23G"), "0.00")
				.Parameters("@sngSumDoryo").Value = sngDoryo
				sglSumDoryo = VB.Format(sglSumDoryo + sngDoryo, "0.00")
				adoCMD1.ExecuteNonQuery()
			End With
		End If

		adoDataTableT.Dispose()

		' Classification 5 entries are summed per soil, signed and without conversion, for row
		' 102.
		strSQL = "SELECT dat_Doshitu.bytDkbn, dat_Doshitu.bytDoshituJyun, dat_Doshitu.strHenkaC, Sum(dat_DosekiCyosyo.sglDoryo) AS sum_sglDoryo"
		strSQL = strSQL & " FROM dat_DosekiCyosyo INNER JOIN dat_Doshitu ON (dat_DosekiCyosyo.bytDoshituID = dat_Doshitu.bytDoshituID) AND (dat_DosekiCyosyo.bytSekkeijyotai = dat_Doshitu.bytSekkeijyotai)"
		strSQL = strSQL & " Where (((dat_DosekiCyosyo.bytSekkeijyotai) = " & planMode & ") And ((dat_DosekiCyosyo.strCyoshoBunrui) = '5'))"
		strSQL = strSQL & " GROUP BY dat_Doshitu.bytDkbn, dat_Doshitu.bytDoshituJyun, dat_Doshitu.strHenkaC;"

		adoDataTableT = sdmCommon.OpenRecordset(strSQL, MyDB)

		With adoCMD1
			.Parameters("@bytlineNo").Value = 102
			.Parameters("@sngDoryo11").Value = 0
			.Parameters("@sngDoryo12").Value = 0
			.Parameters("@sngDoryo13").Value = 0
			.Parameters("@sngDoryo14").Value = 0
			.Parameters("@sngDoryo21").Value = 0
			.Parameters("@sngDoryo22").Value = 0
			.Parameters("@sngDoryo23").Value = 0
			.Parameters("@sngSumDoryo").Value = 0
		End With

		If adoDataTableT.Rows.Count > 0 Then
			For Each adoRec As DataRow In adoDataTableT.Rows
				sngDoryo = VB.Format(adoRec("sum_sglDoryo"), "0.00")
				sglSumDoryo = VB.Format((sglSumDoryo + sngDoryo), "0.00")
				adoCMD1.Parameters("@sngDoryo" & adoRec("bytDkbn") & adoRec("bytDoshituJyun")).Value = VB.Format(sngDoryo, "0.00")
				adoCMD1.Parameters("@sngSumDoryo").Value = VB.Format((adoCMD1.Parameters("@sngSumDoryo").Value + sngDoryo), "0.00")
			Next
		End If
		' Row 102 is inserted even with no classification 5 rows, and then it is all zeros.
		adoCMD1.ExecuteNonQuery()
		adoDataTableT.Dispose()

		' Grouping with HAVING on both group keys leaves at most one row, the bytRyuyoKubun 3
		' totals for this planMode.
		strSQL = "SELECT Sum(dat_RyuyoKankeiItiran.sngDoryo11) AS sngDoryo11の合計, Sum(dat_RyuyoKankeiItiran.sngDoryo12) AS sngDoryo12の合計, Sum(dat_RyuyoKankeiItiran.sngDoryo13) AS sngDoryo13の合計, Sum(dat_RyuyoKankeiItiran.sngDoryo14) AS sngDoryo14の合計, Sum(dat_RyuyoKankeiItiran.sngDoryo21) AS sngDoryo21の合計, Sum(dat_RyuyoKankeiItiran.sngDoryo22) AS sngDoryo22の合計, Sum(dat_RyuyoKankeiItiran.sngDoryo23) AS sngDoryo23の合計"
		strSQL = strSQL & " From dat_RyuyoKankeiItiran"
		strSQL = strSQL & " GROUP BY dat_RyuyoKankeiItiran.bytSekkeijyotai, dat_RyuyoKankeiItiran.bytRyuyoKubun"
		strSQL = strSQL & " HAVING (((dat_RyuyoKankeiItiran.bytSekkeijyotai)=" & planMode & ") AND ((dat_RyuyoKankeiItiran.bytRyuyoKubun)=3));"

		adoDataTableT = sdmCommon.OpenRecordset(strSQL, MyDB)

		With adoCMD1
			.Parameters("@bytlineNo").Value = 103
			.Parameters("@sngDoryo11").Value = 0
			.Parameters("@sngDoryo12").Value = 0
			.Parameters("@sngDoryo13").Value = 0
			.Parameters("@sngDoryo14").Value = 0
			.Parameters("@sngDoryo21").Value = 0
			.Parameters("@sngDoryo22").Value = 0
			.Parameters("@sngDoryo23").Value = 0
			.Parameters("@sngSumDoryo").Value = 0
		End With

		If adoDataTableT.Rows.Count > 0 Then
			vntRec = adoDataTableT.Rows(0)

			For intRec = 0 To 6
				' vntRec(0) to vntRec(6) follow the SELECT order, sngDoryo11 to sngDoryo23, and
				' match parameters 1 to 7.
				sngDoryo = Val(VB.Format(vntRec(intRec), "0.00"))
				sglSumDoryo = Val(VB.Format(sglSumDoryo + sngDoryo, "0.00"))
				' The index is positional. Parameter 0 is @bytlineNo, so intRec 0 to 6 maps onto
				' @sngDoryo11 to @sngDoryo23.
				adoCMD1.Parameters(intRec + 1).Value = sngDoryo
				adoCMD1.Parameters("@sngSumDoryo").Value = Val(VB.Format(adoCMD1.Parameters("@sngSumDoryo").Value + sngDoryo, "0.00"))
			Next
		End If

		adoCMD1.ExecuteNonQuery()

		adoDataTableT.Dispose()

		With adoCMD1
			' Row 105 is the cut-side total. Example: row 101 = 500, row 102 = 20, row 103 = 30
			' and a classification 38 amount of -5.5 give 544.50.
			.Parameters("@bytlineNo").Value = 105
			.Parameters("@sngDoryo11").Value = 0
			.Parameters("@sngDoryo12").Value = 0
			.Parameters("@sngDoryo13").Value = 0
			.Parameters("@sngDoryo14").Value = 0
			.Parameters("@sngDoryo21").Value = 0
			.Parameters("@sngDoryo22").Value = 0
			.Parameters("@sngDoryo23").Value = 0
			.Parameters("@sngSumDoryo").Value = 0
			.Parameters("@sngSumDoryo").Value = sglSumDoryo
		End With
		adoCMD1.ExecuteNonQuery()

		' dat_Risseki rows with a non-empty classification other than 5 are summed per soil.
		strSQL = "SELECT dat_Doshitu.bytDkbn, dat_Doshitu.bytDoshituJyun, dat_Doshitu.strHenkaC, Sum(dat_Risseki.sngRisseki) AS sum_sngRisseki"
		strSQL = strSQL & " FROM dat_Risseki INNER JOIN dat_Doshitu ON (dat_Risseki.bytDoshituID = dat_Doshitu.bytDoshituID) AND (dat_Risseki.bytSekkeijyotai = dat_Doshitu.bytSekkeijyotai)"
		strSQL = strSQL & " WHERE (((dat_Risseki.bytSekkeijyotai)=" & planMode & ") AND (Not (dat_Risseki.strCyoshoBunrui) Is Null And (dat_Risseki.strCyoshoBunrui)<>'' And (dat_Risseki.strCyoshoBunrui)<>'5'))"
		strSQL = strSQL & " GROUP BY dat_Doshitu.bytDkbn, dat_Doshitu.bytDoshituJyun, dat_Doshitu.strHenkaC;"

		adoDataTableT = sdmCommon.OpenRecordset(strSQL, MyDB)

		If adoDataTableT.Rows.Count > 0 Then
			For Each adoRec As DataRow In adoDataTableT.Rows
				' Each soil sum is multiplied by strHenkaC. Example: 100 with "1.2" adds 120.00 to
				' sglSumDoryoK. With no rows, row 106 is not written and sglSumDoryoK stays 0.
				sngDoryo = VB.Format(adoRec("sum_sngRisseki"), "0.00") * Val(adoRec("strHenkaC"))
				sglSumDoryoK = VB.Format(sglSumDoryoK + sngDoryo, "0.00")
			Next

			With adoCMD1
				.Parameters("@bytlineNo").Value = 106
				.Parameters("@sngDoryo11").Value = 0
				.Parameters("@sngDoryo12").Value = 0
				.Parameters("@sngDoryo13").Value = 0
				.Parameters("@sngDoryo14").Value = 0
				.Parameters("@sngDoryo21").Value = 0
				.Parameters("@sngDoryo22").Value = 0
				.Parameters("@sngDoryo23").Value = 0
				.Parameters("@sngSumDoryo").Value = 0
				.Parameters("@sngSumDoryo").Value = sglSumDoryoK
			End With
			adoCMD1.ExecuteNonQuery()
		End If

		adoDataTableT.Dispose()
		' Both differences under 3 return True with no dialog. The dialog marks each one OK only
		' under 2. So a difference of 2.5 shows NG when the other check has failed.
		If VB.Format(Math.Abs(sglSumDoryoD - sglSumDoryoT), "0.00") < 3 And VB.Format(Math.Abs(sglSumDoryo - sglSumDoryoK), "0.00") < 3 Then
			ErrSet = True
		Else
			objFrmKeisan.Hide()
			Using Form As New frmAllSuryoChk
				With Form
					.Label1_1.Text = "盛土量チェック"
					' The first line shows sglSumDoryoT, then sglSumDoryoD, then their difference.
					' PadLeft right-aligns each number in a fixed width so the two lines line up.
					.Label1_1.Text = .Label1_1.Text + "　" + VB.Format(sglSumDoryoT, "0.00").PadLeft(11)
					.Label1_1.Text = .Label1_1.Text + " = "
					.Label1_1.Text = .Label1_1.Text + VB.Format(sglSumDoryoD, "0.00").PadLeft(11)
					.Label1_1.Text = .Label1_1.Text + "　（差 = "
					' sngDoryo is reused here to hold the shown difference.
					sngDoryo = VB.Format(Math.Abs(sglSumDoryoD - sglSumDoryoT), "0.00")
					.Label1_1.Text = .Label1_1.Text + VB.Format(sngDoryo, "0.00").PadLeft(10) + "）"
					.lbl_OKNG_0.Text = IIf(sngDoryo < 2, "ＯＫ", "ＮＧ")
					.Label1_2.Text = "切土量チェック"
					' The second line shows sglSumDoryoK against sglSumDoryo in the same layout.
					.Label1_2.Text = .Label1_2.Text + "　" + VB.Format(sglSumDoryoK, "0.00").PadLeft(11)
					.Label1_2.Text = .Label1_2.Text + " = "
					.Label1_2.Text = .Label1_2.Text + VB.Format(sglSumDoryo, "0.00").PadLeft(11)
					.Label1_2.Text = .Label1_2.Text + "　（差 = "
					sngDoryo = VB.Format(Math.Abs(sglSumDoryo - sglSumDoryoK), "0.00")
					.Label1_2.Text = .Label1_2.Text + VB.Format(sngDoryo, "0.00").PadLeft(10) + "）"
					.lbl_OKNG_1.Text = IIf(sngDoryo < 2, "ＯＫ", "ＮＧ")

					' Any close other than Cancel returns True, and only Cancel returns False. The
					' progress form stays hidden afterward.
					.ShowDialog()
					ErrSet = True
					If .DialogResult = Windows.Forms.DialogResult.Cancel Then
						ErrSet = False
					End If
				End With
			End Using
		End If

		adoDataTableT = Nothing : adoDataTableDT = Nothing
		' The result is True when both checks pass or the dialog closes without Cancel, and False
		' only on Cancel.
		Tenatukeisan = ErrSet
	End Function
End Class
