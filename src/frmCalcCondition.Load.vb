' Prepares and runs the calculation-condition form's soil data. On load it rebuilds the temporary
' tables dat_Doshitu_Tmp and dat_RyuyoJyun_Tmp in Tmp.ewj from their default tables, then fills
' and displays the in-memory lists and sets input rules on the text boxes. When the form is shown,
' it reads the joined temporary rows for the current planMode. With a single soil type it saves
' that soil at once; a reuse-flagged soil with no priority sends the user to the priority dialog.
' Toggling a soil's reuse option updates both Doshitu.List and that soil's blnMoridoJyoken1
' column.
Option Strict Off
Option Explicit On

Partial Friend Class frmCalcCondition
    Inherits System.Windows.Forms.Form

    '61:条件設定


    Public Sub loKeisan_Ryuyoh(ByRef Index As Short, ByVal wkOpt As System.Windows.Forms.RadioButton)
        Dim i, YuusenDoshituSuu As Short
        Dim wkConn As New OleDb.OleDbConnection
        Dim wkComm As New OleDb.OleDbCommand

        ' With no reuse-priority method chosen, nothing is changed, neither in memory nor in the
        ' database.
        If cbo土質流用優先方式.SelectedIndex < 0 Then Exit Sub

        wkConn = New OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        wkConn.Open()
        wkComm = wkConn.CreateCommand
        Dim sql As String

        If wkOpt.Checked Then
            Doshitu.List(Index).Ryuyoh = True

            For i = 0 To Doshitu.Count - 1
                If Doshitu.List(i).Ryuyoh Then
                    YuusenDoshituSuu = YuusenDoshituSuu + 1
                End If
            Next
        Else
            Doshitu.List(Index).Ryuyoh = False
        End If

        ' Looks up the row for the current planMode and this soil's id, both concatenated into the
        ' SQL text.
        sql = "SELECT dat_Doshitu_Tmp.* From dat_Doshitu_Tmp " &
              "WHERE (((dat_Doshitu_Tmp.bytSekkeijyotai)=" & planMode & ") AND ((dat_Doshitu_Tmp.bytDoshituID)=" & Doshitu.List(Index).id & "));"
        wkComm.CommandText = sql
        ' The update runs on a second connection while the reader opened on wkConn is still
        ' unread. It only runs when a matching row exists, so a soil with no temporary row keeps
        ' only the in-memory change.
        If wkComm.ExecuteReader(CommandBehavior.SingleResult).HasRows Then
            Dim wkConn2 As New OleDb.OleDbConnection
            Dim wkComm2 As New OleDb.OleDbCommand
            wkConn2 = New OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
            wkConn2.Open()
            wkComm2 = wkConn2.CreateCommand
            ' Concatenating the Boolean Ryuyoh gives the text True or False in the SQL statement.
            sql = "UPDATE dat_Doshitu_Tmp " &
                  "SET blnMoridoJyoken1 = " & Doshitu.List(Index).Ryuyoh &
                  " WHERE (((dat_Doshitu_Tmp.bytSekkeijyotai)=" & planMode & ") AND ((dat_Doshitu_Tmp.bytDoshituID)=" & Doshitu.List(Index).id & "));"
            wkComm2.CommandText = sql
            wkComm2.ExecuteNonQuery()

            wkConn2.Close()
            wkConn2.Dispose()
        End If

        wkConn.Close()
        wkConn.Dispose()

    End Sub

    ''' <summary>
    ''' When Doshitu.Yuusen is 0, sorts Doshitu.List ascending by RyuyoJyun2 in place by exchanging
    ''' entries. For example, the values 3,1,2 become 1,3,2 when i is 0, then 1,2,3 when i is 1.
    ''' Equal values are never swapped.
    ''' </summary>
    Public Sub Keisan_RyuyoJyun2Chenge()
        Dim i As Short
        Dim j As Short
        '元の土質流用優先順位で並び替え[優先]を使用する場合
        If Doshitu.Yuusen = 0 Then
            For i = 0 To Doshitu.Count - 1
                For j = i To Doshitu.Count - 1
                    If Doshitu.List(i).RyuyoJyun2 > Doshitu.List(j).RyuyoJyun2 Then
                        ' Only id, Name, Ryuyoh, RyuyoJyun1 and RyuyoJyun2 are exchanged, so any
                        ' other fields of the entries stay at their old positions.
                        Dim wk As EmployeeRecord
                        wk.id = Doshitu.List(i).id
                        wk.Name = Doshitu.List(i).Name
                        wk.Ryuyoh = Doshitu.List(i).Ryuyoh
                        wk.RyuyoJyun1 = Doshitu.List(i).RyuyoJyun1
                        wk.RyuyoJyun2 = Doshitu.List(i).RyuyoJyun2

                        Doshitu.List(i).id = Doshitu.List(j).id
                        Doshitu.List(i).Name = Doshitu.List(j).Name
                        Doshitu.List(i).Ryuyoh = Doshitu.List(j).Ryuyoh
                        Doshitu.List(i).RyuyoJyun1 = Doshitu.List(j).RyuyoJyun1
                        Doshitu.List(i).RyuyoJyun2 = Doshitu.List(j).RyuyoJyun2

                        Doshitu.List(j).id = wk.id
                        Doshitu.List(j).Name = wk.Name
                        Doshitu.List(j).Ryuyoh = wk.Ryuyoh
                        Doshitu.List(j).RyuyoJyun1 = wk.RyuyoJyun1
                        Doshitu.List(j).RyuyoJyun2 = wk.RyuyoJyun2
                    End If
                Next
            Next i
        End If

    End Sub

    Private Sub frmCalcCondition_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' In close mode 0, when not aborting, the close is cancelled and routed through the cancel
        ' button instead. The form is made visible first so that button's handling runs on a shown
        ' form.
        If FormCloseMode = 0 Then
            If isAbort = False Then
                If Me.Visible = False Then
                    Me.Visible = True
                End If
                btnキャンセル.PerformClick()
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' Reached only when the close goes ahead.
        WindowChenge(Me)

    End Sub

    Private Sub frmCalcCondition_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim wkConn As New OleDb.OleDbConnection
        Dim wkComm As New OleDb.OleDbCommand
        Dim wkDataAdapter As New OleDb.OleDbDataAdapter
        Dim i As Short
        Dim wkDt As DataTable

        '計画モードをラベルに表示する
        Call DrowPlanMode(lblMode) '1:一般 2:工区 3:比較 4:修正

        '予め残土計算-土質流用優先方式コンボボックスにデフォルトを入れておく
        gb_MakeComboBox(cbo土質流用優先方式, Con_Enum_ComboBox_Identifier.土質流用優先方式)

        ' デフォルトのテーブルから計算用テーブルへのレコードを作る
        wkConn = New OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        wkConn.Open()
        wkComm = wkConn.CreateCommand

        ' Lists the user tables in Tmp.ewj once; both loops below check this same snapshot.
        wkDt = wkConn.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
        For i = 0 To wkDt.Rows.Count - 1
            If wkDt.Rows(i)("TABLE_NAME") = "dat_Doshitu_Tmp" Then
                '既存があれば一度削除する。
                loDeleteTable("dat_Doshitu_Tmp")

                Exit For
            End If
        Next

        ' Exit For leaves i at the matching row, so i equals the row count only when the table was
        ' not found, including when there are no tables at all. A missing table goes to
        ' loTableInsert; a table that was found has already gone through loDeleteTable and goes to
        ' loRowInsert.
        If i = wkDt.Rows.Count Then
            'デフォルトのテーブルから計算用テーブルへのレコードを作る
            Call loTableInsert("dat_Doshitu", "dat_Doshitu_Tmp")
        Else
            'デフォルトのテーブルから計算用テーブルへのレコードを作る
            Call loRowInsert("dat_Doshitu", "dat_Doshitu_Tmp")
        End If

        ' Same check for the priority table, still using the snapshot taken before dat_Doshitu_Tmp
        ' was handled.
        For i = 0 To wkDt.Rows.Count - 1
            If wkDt.Rows(i)("TABLE_NAME") = "dat_RyuyoJyun_Tmp" Then
                '既存があれば一度削除する。
                loDeleteTable("dat_RyuyoJyun_Tmp")

                Exit For
            End If
        Next
        If i = wkDt.Rows.Count Then
            'デフォルトのテーブルから計算用テーブルへのレコードを作る
            Call loTableInsert("dat_RyuyoJyun", "dat_RyuyoJyun_Tmp")
        Else
            'デフォルトのテーブルから計算用テーブルへのレコードを作る
            Call loRowInsert("dat_RyuyoJyun", "dat_RyuyoJyun_Tmp")
        End If

        wkConn.Close()
        wkConn.Dispose()

        ' The lists are built and displayed only after both temporary tables are rebuilt, so they
        ' read fresh copies of the defaults.
        loKeisanList()
        loKeisanDisp()

        Call lo_InitilizeControl()

        WindowPOsi(Me)
    End Sub

    Private Sub frmCalcCondition_Shown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Shown
        Dim wkconn2 As New OleDb.OleDbConnection
        Dim wkcmm2 As New OleDb.OleDbCommand
        Dim wkrd As OleDb.OleDbDataReader
        Dim sql As String

        isShown = True
        ' Index 1 is the second entry, so gb_MakeComboBox must have added at least two items.
        cbo土質流用優先方式.SelectedIndex = 1
        wkconn2 = New OleDb.OleDbConnection(makeConnDBStr("Tmp.ewj", GPath))
        wkconn2.Open()
        wkcmm2 = wkconn2.CreateCommand

        ' Joins each soil to its priority row by soil id and planMode, ordered by the reuse flag
        ' and then by bytRyuyoJyun2.
        sql = "SELECT dat_Doshitu_Tmp.bytSekkeijyotai, dat_Doshitu_Tmp.bytDkbn, dat_Doshitu_Tmp.bytDoshituJyun, dat_Doshitu_Tmp.bytDoshituID, dat_Doshitu_Tmp.strDoshituName, dat_Doshitu_Tmp.strDoshituNameS, dat_Doshitu_Tmp.strHenkaL, " &
            "dat_Doshitu_Tmp.strHenkaC, dat_Doshitu_Tmp.blnMoridoJyoken1, dat_RyuyoJyun_Tmp.bytRyuyoJyun, dat_Doshitu_Tmp.bytRyuyoJyun2 " &
            "FROM dat_Doshitu_Tmp INNER JOIN dat_RyuyoJyun_Tmp ON (dat_RyuyoJyun_Tmp.bytDoshituID = dat_Doshitu_Tmp.bytDoshituID) AND (dat_Doshitu_Tmp.bytSekkeijyotai = dat_RyuyoJyun_Tmp.bytSekkeijyotai) " &
            "Where (((dat_Doshitu_Tmp.bytSekkeijyotai) = " & planMode & ")) " &
            "ORDER BY dat_Doshitu_Tmp.blnMoridoJyoken1, dat_Doshitu_Tmp.bytRyuyoJyun2"

        wkcmm2.CommandText = sql
        wkrd = wkcmm2.ExecuteReader(CommandBehavior.SingleResult)

        If wkrd.HasRows Then
            Do While wkrd.Read()

                ' The test uses the in-memory Doshitu.Count, so the first row decides this case.
                ' That soil goes into Doshitu2.List(0) with priority 1 and reuse set, is saved,
                ' and the priority check below is skipped.
                If Doshitu.Count = 1 Then '土質の種類が１種類のみの場合は、理由にかかわらず[０]で処理する。
                    ReDim Preserve Doshitu2.List(0)
                    Doshitu2.List(0).id = wkrd.Item("bytDoshituID")
                    Doshitu2.List(0).Name = wkrd.Item("strDoshituName")
                    Doshitu2.List(0).RyuyoJyun1 = 1
                    Doshitu2.List(0).Ryuyoh = True
                    wkrd.Close()
                    wkcmm2.Dispose()
                    wkconn2.Dispose()
                    Call loKeisanListSave()

                    Exit Sub
                End If

                ' Stops at the first reuse-flagged soil whose priority is 0. The reader and
                ' connection are released before the message box, and then the priority button is
                ' clicked.
                If wkrd.Item("bytRyuyoJyun") = 0 And wkrd.Item("blnMoridoJyoken1") = True Then
                    wkrd.Close()
                    wkcmm2.Dispose()
                    wkconn2.Dispose()
                    Call System.Windows.Forms.MessageBox.Show("土質の流用優先順位を設定してください。", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    btn優先順位.PerformClick()
                    Exit Sub

                End If
            Loop
        End If

        ' Reached when every row passed the check or no rows matched planMode.
        wkrd.Close()
        wkcmm2.Dispose()
        wkconn2.Dispose()

    End Sub

    Private Sub lo_InitilizeControl()
        ' Each text box gets an input pattern from Con_Enum_Control_Ptn and a size argument: 30
        ' for the place fields, 90 for the comments, 6 for the distances and 3 for the reuse
        ' fields.
        gb_SetHandler(txt第一捨土指定場所, Con_Enum_Control_Ptn.Text_Japanese_On, 30)
        gb_SetHandler(txt第二捨土指定場所, Con_Enum_Control_Ptn.Text_Japanese_On, 30)
        gb_SetHandler(txt残土条件_コメント1, Con_Enum_Control_Ptn.Text_Japanese_On, 90)
        gb_SetHandler(txt残土条件_コメント2, Con_Enum_Control_Ptn.Text_Japanese_On, 90)
        gb_SetHandler(txt残土運搬距離1, Con_Enum_Control_Ptn.Text_Code_N_Mai, 6)
        gb_SetHandler(txt残土運搬距離2, Con_Enum_Control_Ptn.Text_Code_N_Mai, 6)
        gb_SetHandler(txt不足土運搬距離, Con_Enum_Control_Ptn.Text_Code_N_Mai, 6)
        gb_SetHandler(txt不足土条件_コメント, Con_Enum_Control_Ptn.Text_Japanese_On, 90)
        gb_SetHandler(txt横断流用, Con_Enum_Control_Ptn.Text_Code_N, 3)
        gb_SetHandler(txt縦断流用, Con_Enum_Control_Ptn.Text_Code_N, 3)
    End Sub

End Class
