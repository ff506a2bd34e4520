' Scans the rows of a DataTable by their sngRuikaDoryo values, checks dat_JyudanRyuyo for a
' matching row, and runs a calculation sequence. The two find functions start next to an index the
' caller holds by reference and move it onto the first match, so repeated calls step through
' successive matches. Main_Atokeisan opens the database and shows frmKeisan. It reads bytYuusen
' for the current planMode, then runs CyosyoKeisan2 and Tenatukeisan and records the outcome with
' setProcState before closing everything.
Imports System.Data.OleDb
Partial Public Class ClsKeisan


    ''' <summary>
    ''' Scans forward from the row after rnum. Mode 1 matches a sngRuikaDoryo at or below sngdoryo,
    ''' and any other mode matches at or above it. On a match rnum moves to that row; otherwise it
    ''' keeps its value. E.g. rnum=2, mode 1, value 50, rows 3 to 5 holding 80, 40, 30 gives rnum=4.
    ''' </summary>
    Public Function Jyudan_FindNext(ByVal dt As DataTable, ByRef rnum As Integer, ByVal sngdoryo As Single, ByVal bytmode As Byte) As Boolean

        Dim i As Integer

        Jyudan_FindNext = False

        If bytmode = 1 Then
            For i = rnum + 1 To dt.Rows.Count - 1
                If dt.Rows(i).Item("sngRuikaDoryo") <= sngdoryo Then
                    rnum = i
                    Jyudan_FindNext = True
                    Exit For
                End If
            Next

        Else
            For i = rnum + 1 To dt.Rows.Count - 1
                If dt.Rows(i).Item("sngRuikaDoryo") >= sngdoryo Then
                    rnum = i
                    Jyudan_FindNext = True
                    Exit For
                End If
            Next

        End If


    End Function

    '**********************************************************************
    '   処理概要　：　前に戻って検索
    '   パラメータ：  dt          レコードセット
    '       :    ByRef rnum   レコードインデックス
    '       : sngdoryo 値
    '       : bytmode 条件（数字以上or以下）
    '   戻り値　　: 検索結果(True/False)
    '**********************************************************************
    Public Function Jyudan_FindPrev(ByVal dt As DataTable, ByRef rnum As Integer, ByVal sngdoryo As Single, ByVal bytmode As Byte) As Boolean

        Dim i As Integer

        Jyudan_FindPrev = False

        If bytmode = 1 Then
            ' Runs from rnum-1 down to row 0, so rnum=0 finds nothing and returns False with rnum
            ' unchanged.
            For i = rnum - 1 To 0 Step -1

                If dt.Rows(i).Item("sngRuikaDoryo") <= sngdoryo Then
                    rnum = i
                    Jyudan_FindPrev = True
                    Exit For
                End If

            Next

        Else
            For i = rnum - 1 To 0 Step -1

                If dt.Rows(i).Item("sngRuikaDoryo") >= sngdoryo Then
                    rnum = i
                    Jyudan_FindPrev = True
                    Exit For
                End If

            Next
        End If


    End Function

    '///////////////////////////////////////////////////////////////////////////
    '処理概要   : データベースに存在した場合Trueを返す
    '引数 IN OUT: ruikaDoryo  : 累加土量
    '            ruikaKyori  : 累加距離
    Public Function foundOsusume(ByVal sekkeiKubun As Byte, ByRef ruikaDoryo As Single, ByRef ruikaKyori As Single) As Boolean
        Dim strSQL As String

        ' The arguments are written into the SQL text as strings, and only rows with
        ' bytSokutenKubun 1 count. The ByRef arguments are only read here.
        strSQL = "SELECT *" &
                            " FROM dat_JyudanRyuyo" &
                            " WHERE bytSekkeijyotai = " & sekkeiKubun &
                            " AND sngRuikaDoryo = " & ruikaDoryo &
                            " AND sngRuikakyori = " & ruikaKyori &
                            " AND bytSokutenKubun = 1;"

        Using rs As DataTable = OpenRecordset(strSQL, MyDB)
            If rs.Rows.Count > 0 Then
                foundOsusume = True
            Else
                foundOsusume = False
            End If
        End Using
    End Function

    Public Function Main_Atokeisan() As Boolean

        Cursor.Current = Cursors.WaitCursor

        'データベースオープン
        load_wspdb()


        objFrmKeisan = New frmKeisan()
        objFrmKeisan.Show()

        Dim strSQL As String
        strSQL = "SELECT dat_KeisanJyoken.bytYuusen" _
        & " From dat_KeisanJyoken" _
        & " WHERE (((dat_KeisanJyoken.bytSekkeijyotai)=" & planMode & "));"

        Dim rs As DataTable = OpenRecordset(strSQL, MyDB)

        ' Expects the query to return at least one row for planMode; only the first row's
        ' bytYuusen is used.
        Dim bytYuusen As Byte = rs.Rows(0).Item("bytYuusen")

        rs.Dispose()

        Call CyosyoKeisan2(bytYuusen)


        ' CyosyoKeisan2 has already run, but only Tenatukeisan's result sets step 10 to state 1 or
        ' 2. Either way the form and database are closed and True is returned.
        If Tenatukeisan() Then
            '処理状態を設定する
            Call setProcState(planMode, 10, 1)
        Else
            Call setProcState(planMode, 10, 2)
        End If


        objFrmKeisan.Dispose()
        objFrmKeisan = Nothing

        'データベースクローズ
        Unload_wspdb()

        Cursor.Current = Cursors.Default

        Return True

    End Function
End Class
