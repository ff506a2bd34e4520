' Copies the dat_JyudanRyuyo rows for the current planMode into a working table in Tmp.ewj, loads
' that table sorted into rsJyudan, and shows one of its rows in the _lblryu labels. LOAD_TmpTable
' must run first. It rebuilds dat_JyudanRyuyo_Tmp and reads the distance and volume ranges into
' MaxKyo, minkyo, MaxDo and minDo. It calls SetRsJyudan only when those ranges are non-zero.
' FormInitialize reads intBDmax for the same planMode, and Set_PointInfo then writes that value
' and row intcurrent of rsJyudan into the labels.
Option Strict Off
Option Explicit On

Imports System.Linq

Partial Public Class frmJyudanRyuyou
    Inherits System.Windows.Forms.Form

    Public WithEvents _Picture1_2 As System.Windows.Forms.Panel
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents pnlBtns As System.Windows.Forms.Panel
    Public WithEvents _Label1_17 As System.Windows.Forms.Label
    Public WithEvents _Label1_15 As System.Windows.Forms.Label
    Public WithEvents _Label1_14 As System.Windows.Forms.Label
    Public WithEvents _Label1_13 As System.Windows.Forms.Label
    Public WithEvents _Label1_12 As System.Windows.Forms.Label
    Public WithEvents _Label1_11 As System.Windows.Forms.Label
    Public WithEvents _Label1_10 As System.Windows.Forms.Label
    Public WithEvents _Label1_2 As System.Windows.Forms.Label
    Public WithEvents _lblryu_7 As System.Windows.Forms.Label
    Public WithEvents _lblryu_6 As System.Windows.Forms.Label
    Public WithEvents _lblryu_5 As System.Windows.Forms.Label
    Public WithEvents _lblryu_4 As System.Windows.Forms.Label
    Public WithEvents _lblryu_3 As System.Windows.Forms.Label
    Public WithEvents _lblryu_2 As System.Windows.Forms.Label
    Public WithEvents _lblryu_1 As System.Windows.Forms.Label
    Public WithEvents _lblryu_0 As System.Windows.Forms.Label
    Public WithEvents _Label1_3 As System.Windows.Forms.Label
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
	

    Public Function LOAD_TmpTable() As Boolean
        Dim SQL As String
        Dim r As DataRow
        LOAD_TmpTable = False

        ' MyDB stays open after this method and is reused by SetRsJyudan and FormInitialize.
        MyDB = sdmCommon.OpenDatabase("Tmp.ewj", sdmCommon.GPath)
        Dim MyCommand = MyDB.CreateCommand
        ''①．一時テーブルから削除
        MyCommand.CommandText = "Drop Table dat_JyudanRyuyo_Tmp"
        ' The drop fails when the table does not exist yet; the error is ignored so that a first
        ' run still reaches the SELECT INTO, which needs the old table gone.
        Try
            MyCommand.ExecuteNonQuery()
        Catch exp As Exception

        End Try
        ''②．一時テーブル作成（dat_JyudanRyuyo_Tmp）
        SQL = "SELECT dat_JyudanRyuyo.* INTO dat_JyudanRyuyo_Tmp"
        SQL = SQL & " From dat_JyudanRyuyo"
        SQL = SQL & " WHERE (((dat_JyudanRyuyo.bytSekkeijyotai)=" & planMode & "));"
        MyCommand.CommandText = SQL
        MyCommand.ExecuteNonQuery()

        ' Rows with a null lngJyunban get 0, so every copied row has a numeric value for the third
        ' sort key in SetRsJyudan.
        SQL = "UPDATE dat_JyudanRyuyo_Tmp SET lngJyunban=0 "
        SQL = SQL & " WHERE bytSekkeijyotai=" & planMode & " AND lngJyunban IS NULL;"
        MyCommand.CommandText = SQL
        MyCommand.ExecuteNonQuery()


        ''   ③．一時テーブルよりレコードセット作成（rsJyudan）
        SQL = "SELECT Max(dat_JyudanRyuyo.sngRuikakyori) AS maxkyo, Min(dat_JyudanRyuyo.sngRuikakyori) AS minkyo, Max(dat_JyudanRyuyo.sngRuikaDoryo) AS maxdo, Min(dat_JyudanRyuyo.sngRuikaDoryo) AS mindo"
        SQL = SQL & " From dat_JyudanRyuyo"
        SQL = SQL & " WHERE (((dat_JyudanRyuyo.bytSekkeijyotai)=" & planMode & "))"

        Using r1 = OpenRecordset(SQL, MyDB)
            If r1.Rows.Count > 0 Then
                r = r1.Rows(0)
                ' A null maximum means no row matched, so the method returns False without
                ' changing the range variables.
                If IsDBNull(r.Item("MaxDo")) Then Return False
                MaxDo = r.Item("MaxDo")
                minDo = r.Item("minDo")
                MaxKyo = r.Item("MaxKyo")
                minkyo = r.Item("minkyo")
            End If
        End Using
        ' For example, if every row has sngRuikaDoryo 0, MaxDo and minDo are both 0, the result is
        ' False and rsJyudan is not reloaded.
        If (MaxDo = 0 And minDo = 0) Or (MaxKyo = 0 And minkyo = 0) Then
            LOAD_TmpTable = False
        Else
            Call SetRsJyudan()
            LOAD_TmpTable = True
        End If

    End Function

    Private Sub SetRsJyudan()
        Dim SQL As String

        SQL = "SELECT dat_JyudanRyuyo_tmp.*"
        SQL = SQL & " From dat_JyudanRyuyo_tmp"
        ' Rows that share a cumulative distance are ordered by bytSokutenKubun and then by
        ' lngJyunban.
        SQL = SQL & " ORDER BY dat_JyudanRyuyo_tmp.sngRuikakyori, dat_JyudanRyuyo_Tmp.bytSokutenKubun, dat_JyudanRyuyo_tmp.lngJyunban"
        rsJyudan = OpenRecordset(SQL, MyDB)
    End Sub

    Private Sub FormInitialize()

        sngXpos = 5
        sngYpos = 5

        Dim sql = "SELECT dat_KeisanJyoken.intBDmax"
        sql += " From dat_KeisanJyoken"
        sql += " WHERE (((dat_KeisanJyoken.bytSekkeijyotai)=" & planMode & "));"
        Using MyCommand = New OleDb.OleDbCommand(sql, MyDB)
            ' ExecuteScalar returns the first column of the first row, and Option Strict Off lets
            ' it be assigned without a cast.
            intBDmax = MyCommand.ExecuteScalar
        End Using

    End Sub
    ''' <summary>
    ''' intcurrent is a zero-based index into rsJyudan.Rows and must be within its row count.
    ''' </summary>
    Private Sub Set_PointInfo(ByVal intcurrent As Integer)
        With rsJyudan.Rows(intcurrent)
            _lblryu_0.Text = " " + .Item("strsokutenmei")
            ' The checks run in order: a name containing 仮想点 is red, one containing No. is black,
            ' and any other name is blue.
            If .Item("strsokutenmei") Like "*仮想点*" Then
                _lblryu_0.ForeColor = System.Drawing.Color.Red
            ElseIf .Item("strsokutenmei") Like "*No.*" Then
                _lblryu_0.ForeColor = System.Drawing.Color.Black
            Else
                _lblryu_0.ForeColor = System.Drawing.Color.Blue
            End If
            _lblryu_1.Text = Format(.Item("sngruikakyori"), "0.00") & "  "
            If Not IsDBNull(.Item("sngKoutenKyori")) Then _
               _lblryu_2.Text = IIf(.Item("sngKoutenKyori") = "0", "", Format(.Item("sngKoutenKyori"), "0.00") & "  ")
            _lblryu_3.Text = Format(.Item("sngRuikadoryo"), "0.0") & "   "
            ' A null value becomes 0 through Val, and the "###" format turns 0 into an empty
            ' string.
            _lblryu_4.Text = Format(Val("" & .Item("intRyuyoNo1")), "###") & "   "
            ' Code 1 shows BD運搬, code 2 shows DT運搬, and any other code shows nothing.
            _lblryu_5.Text = IIf("" & .Item("bytRyuyoHou") = "1", "BD運搬", IIf("" & .Item("bytRyuyoHou") = "2", "DT運搬", ""))
            _lblryu_6.Text = intBDmax.ToString & "     "
            If Not IsDBNull(.Item("sngRyuAvgKyori")) Then
                _lblryu_7.Text = IIf(.Item("sngRyuAvgKyori") = 0, "", Format(.Item("sngRyuAvgKyori"), "0.00") & "  ")
            End If

        End With
    End Sub
	
End Class
