' Loads the soil-reuse calculation settings from the temporary database into the shared Doshitu
' structure, shows them on the form, and lets the user reorder reuse priority in a second dialog.
' loKeisanList fills Doshitu's scalar settings from dat_KeisanJyoken, then builds Doshitu.List and
' Doshitu.Count from the soil tables, with a row order that depends on Doshitu.Yuusen.
' loKeisanDisp first regroups that list through loKeisan_RyuyohChenge so entries marked for reuse
' come first. It then pushes each entry and setting into panels, labels, radio buttons, the combo
' box and text boxes. The priority button handler opens frmCalcCondition2 modally and, on
' confirmation, copies its ranking into Doshitu2, then redisplays and saves.
Partial Friend Class frmCalcCondition
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checked by loKeisanDisp when Doshitu.Henshin is False; its partner opt偏心距離_考慮する is checked
    ''' when Henshin is True.
    ''' </summary>
    Public WithEvents opt偏心距離_考慮しない As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Checked by loKeisanDisp when Doshitu.DosekiKeisan is False.
    ''' </summary>
    Public WithEvents opt土積調査計算_しない As System.Windows.Forms.RadioButton

#Region "処理詳細一覧：土量履歴優先度のデータをセット"

    ''' <summary>処理詳細一覧：土量履歴優先度のデータをセット</summary>
    ''' <history>
    '''     2005/11/02  新規作成
    '''     2013/09/03  共通化
    ''' </history>
    Public Sub loKeisanList()
        Dim cnAccess As New OleDb.OleDbConnection

        Dim cmAccess As New OleDb.OleDbCommand
        Dim adAccess As New OleDb.OleDbDataAdapter
        Dim rdAccess As OleDb.OleDbDataReader

        Dim sql As String
        Dim i As Short

        'データベースをオープン
        cnAccess = New OleDb.OleDbConnection(sdmCommon2.makeConnDBStr("Tmp.ewj", sdmCommon.GPath))
        cnAccess.Open()

        'SQLデータベースコマンドオブジェクトを生成する
        cmAccess = cnAccess.CreateCommand

        ' planMode is concatenated straight into the SQL text, so it must render as a bare numeric
        ' literal for the WHERE clause to parse.
        sql = "SELECT dat_KeisanJyoken.* From dat_KeisanJyoken WHERE dat_KeisanJyoken.bytSekkeijyotai=" & planMode & ";"

        ' SQLステートメントを設定し、レコードセットを取得
        cmAccess.CommandText = sql
        rdAccess = cmAccess.ExecuteReader(CommandBehavior.SingleResult)

        ' If there is no settings row for this plan mode, the Else branch below supplies defaults
        ' instead.
        If rdAccess.HasRows Then '1件でもデータがある場合
            ' Each row overwrites every Doshitu field, so if several rows match the plan mode, the
            ' last one read wins.
            Do While rdAccess.Read '1レコードずつ読み込む
                'DBから読み込み
                Doshitu.KussakuBH = rdAccess.Item("bytKussakuBH")
                Doshitu.KussakuBD = rdAccess.Item("bytKussakuBD")
                Doshitu.Yuusen = rdAccess.Item("bytYuusen")
                Doshitu.ShikigaiMorido = rdAccess.Item("blnShikigaiMorido")
                Doshitu.KiridoMorido = rdAccess.Item("blnKiridoMorido")
                Doshitu.DosekiKeisan = rdAccess.Item("blnDosekiKeisan")
                Doshitu.Henshin = rdAccess.Item("blnHenshin")
                ' A stored 0 is replaced by the default 60, and NULL becomes an empty string for a
                ' blank text box. For example, 0 gives 60, 45 stays 45, and NULL shows nothing.
                If IsDBNull(rdAccess.Item("intBDmax")) = True Then
                    Doshitu.BDMax = ""
                ElseIf rdAccess.Item("intBDmax") = 0 Then
                    Doshitu.BDMax = 60
                Else
                    Doshitu.BDMax = rdAccess.Item("intBDmax")
                End If
                ' Same rule as BDMax, but with a default of 20: a stored 0 gives 20 and NULL gives
                ' an empty string.
                If IsDBNull(rdAccess.Item("intBDave")) = True Then
                    Doshitu.BDave = ""
                ElseIf rdAccess.Item("intBDave") = 0 Then
                    Doshitu.BDave = 20
                Else
                    Doshitu.BDave = rdAccess.Item("intBDave")
                End If

                If IsDBNull(rdAccess.Item("strZandoBasyo1")) = True Then
                    Doshitu.ZandoBasyo1 = ""
                Else
                    Doshitu.ZandoBasyo1 = rdAccess.Item("strZandoBasyo1")
                End If
                Doshitu.Fusokudo = rdAccess.Item("blnFusokudo")
                ' Distances are stored as text, and the string "0" is treated as no distance, so
                ' the box shows blank rather than 0. The two residual-soil distances below follow
                ' the same rule.
                If IsDBNull(rdAccess.Item("strFusokudoKyori")) = True Then
                    Doshitu.FusokudoKyori = ""
                ElseIf rdAccess.Item("strFusokudoKyori") = "0" Then
                    Doshitu.FusokudoKyori = ""
                Else
                    Doshitu.FusokudoKyori = rdAccess.Item("strFusokudoKyori")
                End If
                If IsDBNull(rdAccess.Item("strFusokudoMemo")) = True Then
                    Doshitu.FusokudoMemo = ""
                Else
                    Doshitu.FusokudoMemo = rdAccess.Item("strFusokudoMemo")
                End If
                If IsDBNull(rdAccess.Item("strZandoBasyo2")) = True Then
                    Doshitu.ZandoBasyo2 = ""
                Else
                    Doshitu.ZandoBasyo2 = rdAccess.Item("strZandoBasyo2")
                End If
                If IsDBNull(rdAccess.Item("strZandoKyori1")) = True Then
                    Doshitu.ZandoKyori1 = ""
                ElseIf rdAccess.Item("strZandoKyori1") = "0" Then
                    Doshitu.ZandoKyori1 = ""
                Else
                    Doshitu.ZandoKyori1 = rdAccess.Item("strZandoKyori1")
                End If
                If IsDBNull(rdAccess.Item("strZandoKyori2")) = True Then
                    Doshitu.ZandoKyori2 = ""
                ElseIf rdAccess.Item("strZandoKyori2") = "0" Then
                    Doshitu.ZandoKyori2 = ""
                Else
                    Doshitu.ZandoKyori2 = rdAccess.Item("strZandoKyori2")
                End If
                If IsDBNull(rdAccess.Item("strZandoMemo1")) = True Then
                    Doshitu.ZandoMemo1 = ""
                Else
                    Doshitu.ZandoMemo1 = rdAccess.Item("strZandoMemo1")
                End If
                If IsDBNull(rdAccess.Item("strZandoMemo2")) = True Then
                    Doshitu.ZandoMemo2 = ""
                Else
                    Doshitu.ZandoMemo2 = rdAccess.Item("strZandoMemo2")
                End If
            Loop

            'レコードセットをクローズする
            rdAccess.Close()
        Else
            ' These defaults match the zero substitutions above: 60 and 20 for the two distances,
            ' all options on except Henshin, and Yuusen 0, which selects the first list-ordering
            ' scheme below.
            Doshitu.KussakuBH = 0
            Doshitu.KussakuBD = 0
            Doshitu.Yuusen = 0

            Doshitu.ShikigaiMorido = True
            Doshitu.KiridoMorido = True
            Doshitu.DosekiKeisan = True
            Doshitu.Henshin = False
            Doshitu.BDMax = 60
            Doshitu.BDave = 20

            Doshitu.ZandoBasyo1 = ""
            Doshitu.Fusokudo = True
            Doshitu.FusokudoKyori = ""
            Doshitu.FusokudoMemo = ""
            Doshitu.ZandoBasyo2 = ""
            Doshitu.ZandoKyori1 = ""
            Doshitu.ZandoKyori2 = ""
            Doshitu.ZandoMemo1 = ""
            Doshitu.ZandoMemo2 = ""
        End If

        cnAccess.Close()
        cnAccess.Dispose()


        ' Yuusen, just loaded, chooses how Doshitu.List is ordered. With 0, the order comes from
        ' bytRyuyoJyun2. With any other value, it comes from the joined
        ' dat_RyuyoJyun_Tmp.bytRyuyoJyun and is split into three groups.
        If Doshitu.Yuusen = 0 Then
            'データベースをオープン
            cnAccess = New OleDb.OleDbConnection(sdmCommon2.makeConnDBStr("Tmp.ewj", sdmCommon.GPath))
            cnAccess.Open()

            'SQLデータベースコマンドオブジェクトを生成する
            cmAccess = cnAccess.CreateCommand
            sql = "SELECT dat_Doshitu_Tmp.bytSekkeijyotai, dat_Doshitu_Tmp.bytDkbn, dat_Doshitu_Tmp.bytDoshituJyun, dat_Doshitu_Tmp.bytDoshituID, dat_Doshitu_Tmp.strDoshituName, dat_Doshitu_Tmp.strDoshituNameS, dat_Doshitu_Tmp.strHenkaL, dat_Doshitu_Tmp.strHenkaC, dat_Doshitu_Tmp.blnMoridoJyoken1, dat_RyuyoJyun_Tmp.bytRyuyoJyun, dat_Doshitu_Tmp.bytRyuyoJyun2 "
            sql = sql & "FROM dat_Doshitu_Tmp INNER JOIN dat_RyuyoJyun_Tmp ON (dat_RyuyoJyun_Tmp.bytDoshituID = dat_Doshitu_Tmp.bytDoshituID) AND (dat_Doshitu_Tmp.bytSekkeijyotai = dat_RyuyoJyun_Tmp.bytSekkeijyotai) "
            sql = sql & "Where (((dat_Doshitu_Tmp.bytSekkeijyotai) = " & planMode & ")) "
            ' Within each of the two passes below, rows keep this ORDER BY sequence, so each group
            ' is ordered by bytRyuyoJyun2.
            sql = sql & "ORDER BY dat_Doshitu_Tmp.blnMoridoJyoken1, dat_Doshitu_Tmp.bytRyuyoJyun2;"

            ' SQLステートメントを設定し、レコードセットを取得
            cmAccess.CommandText = sql
            rdAccess = cmAccess.ExecuteReader(CommandBehavior.SingleResult)

            ' i is both the next free index in Doshitu.List and, after both passes, the entry
            ' count.
            i = 0
            If rdAccess.HasRows Then '1件でもデータがある場合
                Do While rdAccess.Read '1レコードずつ読み込む
                    ' Rows whose blnMoridoJyoken1 is NULL are skipped in both passes, so they
                    ' never reach the list.
                    If IsDBNull(rdAccess.Item("blnMoridoJyoken1")) = False Then
                        If rdAccess.Item("blnMoridoJyoken1") = True Then
                            ' ReDim Preserve grows the array by one slot per accepted row and
                            ' keeps the earlier entries. If no rows are accepted, the array is
                            ' left as it was, and only Count shows that it is empty.
                            ReDim Preserve Doshitu.List(i)
                            Doshitu.List(i).Name = rdAccess.Item("strDoshituName").ToString
                            Doshitu.List(i).ID = rdAccess.Item("bytDoshituID")
                            Doshitu.List(i).RyuyoJyun1 = rdAccess.Item("bytRyuyoJyun")
                            Doshitu.List(i).RyuyoJyun2 = rdAccess.Item("bytRyuyoJyun2")
                            Doshitu.List(i).Ryuyoh = rdAccess.Item("blnMoridoJyoken1")
                            i += 1
                        End If
                    End If
                Loop

                'レコードセットをクローズする
                rdAccess.Close()
                ' レコードセットを再取得
                rdAccess = cmAccess.ExecuteReader(CommandBehavior.SingleResult)
                ' This second run of the same command appends the rows not marked for reuse after
                ' all the reuse rows. That guarantees reuse-first order no matter how the database
                ' sorts the Boolean column.
                Do While rdAccess.Read '1レコードずつ読み込む
                    If IsDBNull(rdAccess.Item("blnMoridoJyoken1")) = False Then
                        If rdAccess.Item("blnMoridoJyoken1") = False Then
                            ReDim Preserve Doshitu.List(i)
                            Doshitu.List(i).Name = rdAccess.Item("strDoshituName")
                            Doshitu.List(i).ID = rdAccess.Item("bytDoshituID")
                            Doshitu.List(i).RyuyoJyun1 = rdAccess.Item("bytRyuyoJyun")
                            Doshitu.List(i).RyuyoJyun2 = rdAccess.Item("bytRyuyoJyun2")
                            Doshitu.List(i).Ryuyoh = rdAccess.Item("blnMoridoJyoken1")
                            i += 1
                        End If
                    End If
                Loop

                'レコードセットをクローズする
                rdAccess.Close()

                ' Count is set after the rows are read; with no rows it becomes 0.
            End If
            ' This is assigned outside the HasRows check so that an empty result resets Count to
            ' 0. Callers loop from 0 to Count - 1, so stale array contents beyond Count are never
            ' shown.
            Doshitu.Count = i

            cnAccess.Close()
            cnAccess.Dispose()
        Else
            'データベースをオープン
            cnAccess = New OleDb.OleDbConnection(sdmCommon2.makeConnDBStr("Tmp.ewj", sdmCommon.GPath))
            cnAccess.Open()

            'SQLデータベースコマンドオブジェクトを生成する
            cmAccess = cnAccess.CreateCommand
            sql = "SELECT dat_Doshitu_Tmp.bytSekkeijyotai, dat_Doshitu_Tmp.bytDkbn, dat_Doshitu_Tmp.bytDoshituJyun, dat_Doshitu_Tmp.bytDoshituID, dat_Doshitu_Tmp.strDoshituName, dat_Doshitu_Tmp.strDoshituNameS, dat_Doshitu_Tmp.strHenkaL, dat_Doshitu_Tmp.strHenkaC, dat_Doshitu_Tmp.blnMoridoJyoken1, dat_RyuyoJyun_Tmp.bytRyuyoJyun, dat_Doshitu_Tmp.bytRyuyoJyun2 "
            sql = sql & "FROM dat_Doshitu_Tmp INNER JOIN dat_RyuyoJyun_Tmp ON (dat_RyuyoJyun_Tmp.bytDoshituID = dat_Doshitu_Tmp.bytDoshituID) AND (dat_Doshitu_Tmp.bytSekkeijyotai = dat_RyuyoJyun_Tmp.bytSekkeijyotai) "
            sql = sql & "Where (((dat_Doshitu_Tmp.bytSekkeijyotai) = " & planMode & ")) "
            ' This ORDER BY sequence (flag, reuse rank, soil ID) sets the order within each of the
            ' three passes below.
            sql = sql & "ORDER BY dat_Doshitu_Tmp.blnMoridoJyoken1, dat_RyuyoJyun_Tmp.bytRyuyoJyun, dat_Doshitu_Tmp.bytDoshituID;"


            ' SQLステートメントを設定し、レコードセットを取得
            cmAccess.CommandText = sql
            rdAccess = cmAccess.ExecuteReader(CommandBehavior.SingleResult)


            i = 0
            If rdAccess.HasRows Then '1件でもデータがある場合
                ' First pass: rows marked for reuse that have a nonzero rank. For example, D(rank
                ' 1) and A(rank 2) both land here, in that order.
                Do While rdAccess.Read '1レコードずつ読み込む
                    'publicな変数にセットしておく
                    If rdAccess.Item("bytRyuyoJyun") <> 0 And rdAccess.Item("blnMoridoJyoken1") = True Then

                        ' Each pass appends at index i, continuing from where the previous pass
                        ' stopped, so the three groups form one contiguous list.
                        ReDim Preserve Doshitu.List(i)
                        Doshitu.List(i).Name = rdAccess.Item("strDoshituName")
                        Doshitu.List(i).ID = rdAccess.Item("bytDoshituID")
                        Doshitu.List(i).RyuyoJyun1 = rdAccess.Item("bytRyuyoJyun")
                        Doshitu.List(i).RyuyoJyun2 = rdAccess.Item("bytRyuyoJyun2")
                        Doshitu.List(i).Ryuyoh = rdAccess.Item("blnMoridoJyoken1")
                        i += 1
                    End If
                Loop
                'レコードセットをクローズする
                rdAccess.Close()
                ' レコードセットを再取得
                rdAccess = cmAccess.ExecuteReader(CommandBehavior.SingleResult)
                ' Second pass: rows marked for reuse but with rank 0 follow the ranked ones. An
                ' unranked reusable soil B therefore lands after D and A.
                Do While rdAccess.Read '1レコードずつ読み込む
                    'publicな変数にセットしておく
                    If rdAccess.Item("bytRyuyoJyun") = 0 And rdAccess.Item("blnMoridoJyoken1") = True Then
                        ReDim Preserve Doshitu.List(i)
                        Doshitu.List(i).Name = rdAccess.Item("strDoshituName")
                        Doshitu.List(i).ID = rdAccess.Item("bytDoshituID")
                        Doshitu.List(i).RyuyoJyun1 = rdAccess.Item("bytRyuyoJyun")
                        Doshitu.List(i).RyuyoJyun2 = rdAccess.Item("bytRyuyoJyun2")
                        Doshitu.List(i).Ryuyoh = rdAccess.Item("blnMoridoJyoken1")
                        i += 1
                    End If
                Loop

                'レコードセットをクローズする
                rdAccess.Close()

                ' レコードセットを再取得
                rdAccess = cmAccess.ExecuteReader(CommandBehavior.SingleResult)
                ' Third pass: all rows not marked for reuse go last. Given the examples above, a
                ' soil C gives the final order D, A, B, C.
                Do While rdAccess.Read '1レコードずつ読み込む
                    'publicな変数にセットしておく
                    If rdAccess.Item("blnMoridoJyoken1") = False Then
                        ReDim Preserve Doshitu.List(i)
                        Doshitu.List(i).Name = rdAccess.Item("strDoshituName")
                        Doshitu.List(i).ID = rdAccess.Item("bytDoshituID")
                        Doshitu.List(i).RyuyoJyun1 = rdAccess.Item("bytRyuyoJyun")
                        Doshitu.List(i).RyuyoJyun2 = rdAccess.Item("bytRyuyoJyun2")
                        Doshitu.List(i).Ryuyoh = rdAccess.Item("blnMoridoJyoken1")
                        i += 1
                    End If
                Loop
                'レコードセットをクローズする
                rdAccess.Close()
            End If
            ' Dispose on an OleDbConnection also closes it, so this block ends with the connection
            ' closed, like the others.
            Doshitu.Count = i

            cnAccess.Dispose()

        End If
    End Sub
#End Region

#Region "処理詳細一覧：土量履歴優先度のデータ表示"

    ''' <summary>
    ''' Reads Doshitu and changes only controls, apart from the reordering that
    ''' loKeisan_RyuyohChenge applies to Doshitu.List first. Panel and label i are matched to list
    ''' entry i, so the list must already be in display order.
    ''' </summary>
    Sub loKeisanDisp()
        ' This must run before the loop so that reuse entries occupy the top panels, and
        ' RyuyoJyun1 matches each position.
        loKeisan_RyuyohChenge()

        Dim i As Short
        Dim optOn As RadioButton
        Dim optOff As RadioButton
        Dim lbl優先順位 As Label

        For i = 0 To Doshitu.Count - 1
            ' Controls are looked up by name suffix. A panel grp_i and a label lbl土質流用優先順位_i must
            ' exist for every index below Count, or DirectCast returns Nothing and the next member
            ' access fails.
            Dim p As Panel = DirectCast(grp土質流用.Controls("grp_" & i), Panel)

            lbl優先順位 = DirectCast(grp土質流用.Controls("lbl土質流用優先順位_" & i), Label)

            optOn = DirectCast(p.Controls("opt_流用する_" & i), RadioButton)
            optOff = DirectCast(p.Controls("opt_流用しない_" & i), RadioButton)

            ' White labels mark soils to be reused and gray labels mark soils that are not. The
            ' radio button is assigned only when it differs from the stored flag.
            If Doshitu.List(i).Ryuyoh Then
                If optOn.Checked = False Then
                    optOn.Checked = True
                End If
                lbl優先順位.BackColor = Color.White
            Else
                If optOff.Checked = False Then
                    optOff.Checked = True
                End If
                lbl優先順位.BackColor = Color.Gray
            End If
            lbl優先順位.Enabled = True
            p.Enabled = True

            lbl優先順位.Text = Doshitu.List(i).Name
            lbl優先順位.ForeColor = Color.Black
        Next

        '-------------------------------------------------
        ' 土量計算
        '-------------------------------------------------

        If Doshitu.Henshin = True Then
            opt偏心距離_考慮する.Checked = True
        Else
            opt偏心距離_考慮しない.Checked = True
        End If

        If Doshitu.DosekiKeisan = True Then
            opt土積調査計算_する.Checked = True
        Else
            opt土積調査計算_しない.Checked = True
        End If

        If Doshitu.KiridoMorido = True Then
            opt発生量入力_する.Checked = True
        Else
            opt発生量入力_しない.Checked = True
        End If

        ' Selects the combo entry that matches Yuusen, the priority mode that also decided the
        ' list order in loKeisanList.
        sdmCommon3.gb_SetComboItem(cbo土質流用優先方式, Doshitu.Yuusen)

        If Doshitu.ShikigaiMorido = True Then
            opt転圧工法する.Checked = True
        Else
            opt転圧工法しない.Checked = True
        End If

        ' BDMax and BDave may hold an empty string from a NULL database value, which leaves the
        ' box blank.
        Me.txt縦断流用.Text = Doshitu.BDMax
        Me.txt横断流用.Text = Doshitu.BDave


        Me.txt第一捨土指定場所.Text = Doshitu.ZandoBasyo1
        Me.txt残土運搬距離1.Text = Doshitu.ZandoKyori1
        Me.txt残土条件_コメント1.Text = Doshitu.ZandoMemo1

        Me.txt第二捨土指定場所.Text = Doshitu.ZandoBasyo2
        Me.txt残土運搬距離2.Text = Doshitu.ZandoKyori2
        Me.txt残土条件_コメント2.Text = Doshitu.ZandoMemo2

        If Doshitu.Fusokudo = True Then
            opt不足土流用.Checked = True
        Else
            opt不足土購入土.Checked = True
        End If

        Me.txt不足土運搬距離.Text = Doshitu.FusokudoKyori
        Me.txt不足土条件_コメント.Text = Doshitu.FusokudoMemo

    End Sub
#End Region

#Region "処理詳細一覧：「優先順位」または「順位決定」の位置を入れ替える"

    ''' <summary>
    ''' Stable partition of Doshitu.List: reuse entries first, then the rest, each group in its
    ''' existing order. RyuyoJyun1 is then renumbered 1 to Count over the whole list. For example,
    ''' [X not reused, Y reused, Z reused] becomes Y=1, Z=2, X=3.
    ''' </summary>
    Sub loKeisan_RyuyohChenge()
        ' The bound 7 gives eight slots, so Count must not exceed 8.
        Dim tempData(7) As EmployeeRecord
        Dim i As Short
        ' i2 starts at 0 by default and is not reset between the two loops, so the second loop
        ' continues filling after the reuse entries.
        Dim i2 As Short

        For i = 0 To Doshitu.Count - 1
            If Doshitu.List(i).Ryuyoh = True Then

                tempData(i2).ID = Doshitu.List(i).ID
                tempData(i2).Name = Doshitu.List(i).Name
                tempData(i2).Ryuyoh = Doshitu.List(i).Ryuyoh
                tempData(i2).RyuyoJyun1 = CByte(i2 + 1)
                tempData(i2).RyuyoJyun2 = Doshitu.List(i).RyuyoJyun2

                i2 += 1
            End If
        Next

        For i = 0 To Doshitu.Count - 1
            If Doshitu.List(i).Ryuyoh = False Then

                tempData(i2).ID = Doshitu.List(i).ID
                tempData(i2).Name = Doshitu.List(i).Name
                tempData(i2).Ryuyoh = Doshitu.List(i).Ryuyoh
                tempData(i2).RyuyoJyun1 = CByte(i2 + 1)
                tempData(i2).RyuyoJyun2 = Doshitu.List(i).RyuyoJyun2

                i2 += 1
            End If
        Next

        ' The write-back happens only after both passes, because copying in place would overwrite
        ' entries that had not been read yet.
        For i = 0 To Doshitu.Count - 1
            Doshitu.List(i).ID = tempData(i).ID
            Doshitu.List(i).Name = tempData(i).Name
            Doshitu.List(i).Ryuyoh = tempData(i).Ryuyoh
            Doshitu.List(i).RyuyoJyun1 = tempData(i).RyuyoJyun1
            Doshitu.List(i).RyuyoJyun2 = tempData(i).RyuyoJyun2
        Next

    End Sub
#End Region

#Region "「優先順位」button"

    ''' <summary>
    ''' Runs the priority-reordering dialog and applies its result to Doshitu2 and the form.
    ''' </summary>
    Private Sub btn優先順位_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn優先順位.Click

        ' lotouchCheckFlag and loKeisan_TextSave run before the dialog opens.
        lotouchCheckFlag()

        loKeisan_TextSave()

        Dim i As Short

        Using f As New frmCalcCondition2
            ' Visible is read from f, the dialog shown below.
            If f.Visible = False Then

                Call loKeisanDisp()

                ' With a nonzero Yuusen, the first seven priority labels (indexes 0 to 6) are
                ' blanked while the dialog is open. Both branches below call loKeisanDisp, which
                ' refills them afterward.
                If Doshitu.Yuusen <> 0 Then
                    For i = 0 To 6
                        Dim lbl As Label = DirectCast(grp土質流用.Controls("lbl土質流用優先順位_" & i), Label)
                        lbl.BackColor = Color.White
                        lbl.Text = ""
                    Next i
                End If

                'フォームロード
                If loKeisanListDisp(f) Then

                    WindowPOsi(f)
                    f.MdiParent = Nothing
                    f.AutoSize = False

                    ' ShowDialog blocks until f closes, and Me is the owner. loResult and loCnt
                    ' are read from f afterward, still inside the Using block.
                    f.ShowDialog(Me)
                    If f.loResult Then
                        Dim i2 As Integer
                        ' loCnt is used as an inclusive upper index, so loCnt + 1 entries are
                        ' copied. ID and name are taken from the same index in the two parallel
                        ' list boxes, and each entry gets rank i2 + 1.
                        For i2 = 0 To f.loCnt
                            ReDim Preserve Doshitu2.List(i2)
                            Doshitu2.List(i2).ID = f.Lst順位決定_ID.Items(i2)
                            Doshitu2.List(i2).Name = f.Lst順位決定.Items(i2)
                            Doshitu2.List(i2).RyuyoJyun1 = CByte(i2 + 1)

                            Dim p As Panel = DirectCast(grp土質流用.Controls("grp_" & i2), Panel)

                            ' Ryuyoh is set only to True here, based on the panel at the same
                            ' index. New array slots start as False, while existing slots keep
                            ' their earlier value when the button is not checked.
                            If DirectCast(p.Controls("opt_流用する_" & i2), RadioButton).Checked = True Then
                                Doshitu2.List(i2).Ryuyoh = True
                            End If
                        Next

                        ' The new ranking is applied, redisplayed and then saved, in that order.
                        loKeisanRyuyoJyun1Chenge()
                        loKeisanDisp()
                        loKeisanListSave()

                    Else
                        ' When the dialog is cancelled, only the redisplay runs, which restores
                        ' the labels blanked above from the unchanged Doshitu.
                        loKeisanDisp()
                    End If
                End If
            Else
                ' With the selected-soil list empty, the ranking is applied and saved as if
                ' confirmed. With only the ranking list empty, the form is just re-enabled. With
                ' both lists non-empty, a change is still in progress, and applying is refused
                ' with a message.
                If f.Lst選択土質名.Items.Count = 0 Then
                    Me.Enabled = True
                    loKeisanRyuyoJyun1Chenge()
                    loKeisanDisp()
                    loKeisanListSave()
                ElseIf f.Lst順位決定.Items.Count = 0 Then
                    Me.Enabled = True
                ElseIf f.Lst選択土質名.Items.Count <> 0 And f.Lst順位決定.Items.Count <> 0 Then
                    MsgBox("優先順位の変更の途中での適用はできません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, My.Application.Info.Title)
                End If
            End If
        End Using
    End Sub
#End Region
End Class
