Imports System.Data.OleDb
''' <summary>
''' 縦断流用の表示範囲(始点・終点の測点順番 lngJyunban)を選ぶ
''' </summary>
Public Class frmJyuset

    ''' <summary>
    ''' Holds the lngJyunban values in the same order as the items of both combo boxes, so a combo
    ''' index maps to an order number by position.
    ''' </summary>
    Private Jyunban As New List(Of Integer)

    Public Property StSokuten() As Integer
    Public Property EndSokuten() As Integer

    Private Sub frmJyuset_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' 作業中の流用データ(dat_JyudanRyuyo_tmp)の測点を順番どおりに並べる。
        Using cn As New OleDbConnection(makeConnDBStr(DB_COPY_TMP, GPath))
            ' Rows whose lngJyunban is 0 or less are not listed, so they can never be chosen as a
            ' start or end point.
            Dim rs As DataTable = OpenRecordset("SELECT lngJyunban, strSokutenmei FROM dat_JyudanRyuyo_tmp WHERE lngJyunban>0 ORDER BY lngJyunban", cn)
            For Each row As DataRow In rs.Rows
                Jyunban.Add(row("lngJyunban"))
                CSComboBox0.Items.Add(row("strSokutenmei").ToString)
                CSComboBox1.Items.Add(row("strSokutenmei").ToString)
            Next
        End Using
        ' IndexOf gives -1 when the incoming value is not listed, which leaves that combo with
        ' nothing selected.
        CSComboBox0.SelectedIndex = Jyunban.IndexOf(StSokuten)
        CSComboBox1.SelectedIndex = Jyunban.IndexOf(EndSokuten)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' With either side unselected, the dialog stays open and both properties keep their
        ' previous values.
        If CSComboBox0.SelectedIndex < 0 Or CSComboBox1.SelectedIndex < 0 Then Exit Sub
        ' 始点と終点が逆に選ばれたときは入れ替える。
        StSokuten = Jyunban(Math.Min(CSComboBox0.SelectedIndex, CSComboBox1.SelectedIndex))
        ' For example, picking index 5 as start and 2 as end gives StSokuten = Jyunban(2) and
        ' EndSokuten = Jyunban(5).
        EndSokuten = Jyunban(Math.Max(CSComboBox0.SelectedIndex, CSComboBox1.SelectedIndex))
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

End Class
