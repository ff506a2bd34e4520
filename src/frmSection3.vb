' A dialog for deleting a range of rows from frmSection's grid: the user picks a first and a last
' row in two combo boxes that list the row names. On confirmation, Section_Delete removes that
' range from frmSection's DataArray, NameArray and MaeData and from the grid itself, then
' renumbers the rows that follow. In data mode 0 it also removes the range from two temporary
' tables and shifts their later sequence numbers down. The form reaches its real close only
' through button_Click, because FormClosing turns any other close request into a Close-button
' click.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmSection3

    ''' <summary>
    ''' 0 while a close request comes from outside the form; button_Click sets it to 1 just around
    ''' Me.Close so FormClosing lets the close go through.
    ''' </summary>
    Private FormCloseMode As Integer = 0

    Private Sub button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click, btnJikko.Click

        If sender Is btnJikko Then
            ' Answering No returns before FormCloseMode is set, so the dialog stays open.
            If MsgBoxResult.No = MsgBox("行を削除します。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) Then
                Exit Sub
            End If
            ' The grid bookmark is set to the smaller of the two indexes, so Section_Delete
            ' receives the first row of the range whichever combo holds it.
            If CSComboBox0.SelectedIndex < CSComboBox1.SelectedIndex Then
                frmSection.TDBGrid0.Bookmark = CSComboBox0.SelectedIndex
            Else
                frmSection.TDBGrid0.Bookmark = CSComboBox1.SelectedIndex
            End If

            frmSection.TDBGrid0.Refresh()
            ' Lets the grid repaint at the new bookmark before the rows are deleted.
            System.Windows.Forms.Application.DoEvents()

            Call Section_Delete(frmSection.TDBGrid0.Bookmark)

        ElseIf sender Is btnClose Then

        End If

        ' Both buttons reach this point, so either one closes the form after Section_Delete has
        ' finished.
        Me.FormCloseMode = 1
        Me.Close()
        Me.FormCloseMode = 0

    End Sub

    Private Sub frmSection3_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim i As Short
        For i = 0 To frmSection.TDBGrid0.RowCount - 1
            ' An empty name becomes "", so every grid row gets an item and a combo index always
            ' equals a row index.
            CSComboBox0.Items.Add(VB.IIf(IsNothing(frmSection.DataArray(1, i)), "", frmSection.DataArray(1, i)))
            CSComboBox1.Items.Add(VB.IIf(IsNothing(frmSection.DataArray(1, i)), "", frmSection.DataArray(1, i)))
        Next i

        Select Case frmSection.TDBGrid0.AddNewMode
            Case C1.Win.C1TrueDBGrid.AddNewModeEnum.NoAddNew     ' データグリッドには追加行なし(0)
                ' With no current row, both combos start at the first row; otherwise both start at
                ' the current row, which gives a one-row range.
                If VB.IsDBNull(frmSection.TDBGrid0.Bookmark) Then
                    CSComboBox0.SelectedIndex = 0
                    CSComboBox1.SelectedIndex = 0
                Else
                    CSComboBox0.SelectedIndex = frmSection.TDBGrid0.Bookmark
                    CSComboBox1.SelectedIndex = frmSection.TDBGrid0.Bookmark
                End If
            Case C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewCurrent                 ' データグリッドには追加行あり(1)
                ' With the add-new row current, both combos start at the last row.
                CSComboBox0.SelectedIndex = frmSection.TDBGrid0.RowCount - 1
                CSComboBox1.SelectedIndex = frmSection.TDBGrid0.RowCount - 1
            Case C1.Win.C1TrueDBGrid.AddNewModeEnum.AddNewPending
                CSComboBox0.SelectedIndex = frmSection.DataArray.GetUpperBound(1)
                CSComboBox1.SelectedIndex = frmSection.DataArray.GetUpperBound(1)
        End Select

        CSComboBox0.Focus()

    End Sub

    Private Sub frmSection3_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' A close from the title bar or the system is cancelled and replayed as a Close click,
        ' which then closes with FormCloseMode = 1; isAbort lets the close proceed directly.
        If FormCloseMode = 0 AndAlso Not isAbort Then
            If Not Me.Visible Then Me.Visible = True
            btnClose.PerformClick()
            eventArgs.Cancel = True
            Exit Sub
        End If

        ' Runs only when the close actually goes ahead.
        WindowChenge(Me)

    End Sub

    ''' <summary>
    ''' Removes column loc (the second index) by shifting each later column one place left, then
    ''' dropping the last one. For arr(1, 3) and loc = 1, columns 2 and 3 move to 1 and 2 and the
    ''' array shrinks to arr(1, 2).
    ''' </summary>
    Private Sub deleteArray(ByRef arr As String(,), ByVal loc As Integer)

        Dim ix As Integer = 0
        Dim ix2 As Integer = 0

        Dim maxIX1 As Integer = arr.GetUpperBound(0)
        Dim maxIX2 As Integer = arr.GetUpperBound(1)

        For ix2 = loc To maxIX2 - 1
            For ix = 0 To maxIX1
                arr(ix, ix2) = arr(ix, ix2 + 1)
            Next
        Next

        ' With only one column, the array is rebuilt as a single column without Preserve, so its
        ' contents are cleared.
        If maxIX2 <= 0 Then
            ReDim arr(maxIX1, 0)
            Exit Sub
        End If
        ReDim Preserve arr(maxIX1, maxIX2 - 1)
    End Sub

    Public Sub Section_Delete(ByVal Bookmark As Integer)

        Dim i As Integer = 0
        Dim Ato As Integer = 0
        Dim upLimit As Integer = 0
        Dim msg As String

        If VB.IsDBNull(Bookmark) Then Exit Sub

        With frmSection

            If .TDBGrid0.Row = -1 Then
                Ato = 0
            Else
                Ato = .TDBGrid0.Row
                If Ato >= .TDBGrid0.VisibleRows - 1 Then
                    If Ato - 1 <= 0 Then
                        Ato = 0
                    Else
                        Ato = Ato - 1
                    End If
                End If
            End If

            ' The marquee stays off while rows are removed and is restored once the grid is
            ' rebuilt.
            .TDBGrid0.MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.NoMarquee

            upLimit = .DataArray.GetUpperBound(0)

            Dim ii As Integer
            Dim jj As Integer
            ' ii always gets the lower index and jj the higher; combos at 4 and 2 give ii = 2 and
            ' jj = 4.
            If Val(CStr(CSComboBox0.SelectedIndex)) <= Val(CStr(CSComboBox1.SelectedIndex)) Then
                ii = Val(CStr(CSComboBox0.SelectedIndex))
                jj = Val(CStr(CSComboBox1.SelectedIndex))
            Else
                ii = Val(CStr(CSComboBox1.SelectedIndex))
                jj = Val(CStr(CSComboBox0.SelectedIndex))
            End If
            ' The sequence numbers are read before the loop below overwrites these columns; the
            ' database deletes use them.
            Dim kk As Integer = Val(.DataArray(0, ii))
            Dim ll As Integer = Val(.DataArray(0, jj))

            Dim maxJBN As Integer = .DataArray.GetUpperBound(0)

            ' Deleting from the high end down leaves the indexes ii to i - 1 unchanged, so each
            ' pass still removes the right column.
            For i = jj To ii Step -1
                ' The name is kept before its column is removed, for the K-name rule below.
                msg = .DataArray(1, i)
                deleteArray(.DataArray, i)
                deleteArray(.NameArray, i)
                deleteArray(.MaeData, i)
                ' A shortened K name that follows the range takes the km head of the nearest deleted
                ' full name, as saving would have given it: "     025.00" after "001K 010.00".
                If dataMode = 1 And .intSokuKeisiki = 1 And InStr(msg, "K") <> 0 And i <= .DataArray.GetUpperBound(1) Then
                    If InStr(.DataArray(1, i), "K") = 0 And Trim(.DataArray(1, i)) <> "" Then .DataArray(1, i) = Mid(msg, 1, InStr(msg, "K") + 1) & Trim(.DataArray(1, i))
                End If
            Next


            ' The grid stays hidden while its rows are deleted one by one, in the same descending
            ' order as the arrays.
            .TDBGrid0.Visible = False

            For i = jj To ii Step -1
                .TDBGrid0.Row = i
                .TDBGrid0.Delete()
            Next i

            .TDBGrid0.SelectedCols.Clear()
            .TDBGrid0.SelectedRows.Clear()
            .TDBGrid0.Visible = True

            ' If every row was removed, one empty row is added and DataArray is rebuilt with one
            ' empty column to match it.
            If .TDBGrid0.RowCount = 0 Then
                .TDBGrid0.AddRows(1)

                .DataArray = New String(maxJBN, 0) {}
            End If

            If Bookmark < 0 Then Bookmark = 0


            ' Rows before ii keep their numbers, so renumbering starts at ii; deleting rows 2 to 4
            ' out of 7 leaves rows 2 and 3, numbered 3 and 4.
            For i = ii To .TDBGrid0.RowCount - 1
                .DataArray(0, i) = i + 1
                .TDBGrid0(i, 0) = i + 1
                .TDBGrid0(i, 1) = .DataArray(1, i)
            Next


            ' If the arrays have no columns left, each is grown back to one column; NameArray
            ' keeps two entries in its first dimension.
            If .DataArray.GetLength(1) = 0 Then

                ReDim Preserve .DataArray(upLimit, 0)
                ReDim Preserve .NameArray(1, 0)
                ReDim Preserve .MaeData(upLimit, 0)

                Ato = 0
            End If

            Call .Section_AllowAddNew()

            .TDBGrid0.Splits(0).MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRowRaiseCell
            .TDBGrid0.Splits(1).MarqueeStyle = C1.Win.C1TrueDBGrid.MarqueeEnum.HighlightRow

            'Access接続文字列の生成

            '''''''''''''''''''''''''''''
            '   背景作成用テンポラリファイルの処理
            '''''''''''''''''''''''''''''
            If dataMode = 0 Then

                Dim strConnectionTemp As String = makeConnDBStr("Tmp.ewj", GPath)

                Using Cn As New System.Data.OleDb.OleDbConnection(strConnectionTemp)
                    Cn.Open()

                    '連番が‘１’から飛んでいる場合は自動修正をかける
                    msg = "Delete dat_MoridoRyo_tmp.bytSekkeijyotai, dat_MoridoRyo_tmp.lngJyunban"
                    msg &= " From dat_MoridoRyo_tmp"
                    ' Removes the temporary rows of the current planMode whose lngJyunban lies
                    ' from kk to ll.
                    msg &= " WHERE (((dat_MoridoRyo_tmp.bytSekkeijyotai)=" & planMode.ToString & ")" & " AND ((dat_MoridoRyo_tmp.lngJyunban)>=" & kk & " And (dat_MoridoRyo_tmp.lngJyunban)<=" & ll & "));"
                    Using cmd As New System.Data.OleDb.OleDbCommand(msg, Cn)
                        cmd.ExecuteNonQuery()
                    End Using

                    ' Later rows move down by the number deleted; with kk = 3 and ll = 5, rows 6
                    ' and 7 become 3 and 4.
                    msg = "UPDATE dat_MoridoRyo_tmp SET dat_MoridoRyo_tmp.lngJyunban = [lngJyunban]-" & (ll - kk + 1)
                    msg &= " WHERE (((dat_MoridoRyo_tmp.lngJyunban)>" & ll & ")" & " AND ((dat_MoridoRyo_tmp.bytSekkeijyotai)=" & planMode & "));"
                    Using cmd As New System.Data.OleDb.OleDbCommand(msg, Cn)
                        cmd.ExecuteNonQuery()
                    End Using


                    ' The same delete and renumbering is done for the second temporary table.
                    msg = "Delete dat_Henshin_tmp.bytSekkeijyotai, dat_Henshin_tmp.lngJyunban"
                    msg &= " From dat_Henshin_tmp"
                    msg &= " WHERE (((dat_Henshin_tmp.bytSekkeijyotai)=" & planMode & ")" & " AND ((dat_Henshin_tmp.lngJyunban)>=" & kk & " And (dat_Henshin_tmp.lngJyunban)<=" & ll & "));"
                    Using cmd As New System.Data.OleDb.OleDbCommand(msg, Cn)
                        cmd.ExecuteNonQuery()
                    End Using

                    msg = "UPDATE dat_Henshin_tmp SET dat_Henshin_tmp.lngJyunban = [lngJyunban]-" & (ll - kk + 1)
                    msg &= " WHERE (((dat_Henshin_tmp.lngJyunban)>" & ll & ")" & " AND ((dat_Henshin_tmp.bytSekkeijyotai)=" & planMode & "));"
                    Using cmd As New System.Data.OleDb.OleDbCommand(msg, Cn)
                        cmd.ExecuteNonQuery()
                    End Using

                End Using
            End If


            If dataMode = 1 And .intSokuKeisiki = 1 Then

                ' The recalculation starts at the row before the deleted range, or at row 0 when
                ' the range began at the first row.
                If Bookmark = 0 Then
                    .Section_TDBGrid_Tankyori_K(Bookmark)
                Else
                    .Section_TDBGrid_Tankyori_K(Bookmark - 1)
                End If

            Else
                .Section_TDBGrid_Tankyori2(0)
            End If
        End With

    End Sub
End Class
