' Stand-in for the Jet 4.0 OLE DB provider (Access database engine): the data adapter and the command builder that
' writes a filled table back (INSERT, and UPDATE/DELETE by primary key).

Namespace Global.System.Data.OleDb

    ''' <summary>
    ''' Fills a DataTable from the SELECT command, opening and closing a closed connection around
    ''' each query. Once an OleDbCommandBuilder has registered itself through Builder, it writes
    ''' added, changed and deleted rows back to the single table of that SELECT. By default the .NET
    ''' command builder matches every original column value in UPDATE and DELETE, and Update throws
    ''' DBConcurrencyException when a statement affects no row. This stub matches the primary key
    ''' alone and counts a row as written whatever ExecuteNonQuery returns.
    ''' </summary>
    Public Class OleDbDataAdapter
        Implements IDisposable

        Public Property SelectCommand As OleDbCommand
        Friend Builder As OleDbCommandBuilder

        Public Sub New()
        End Sub

        Public Sub New(cmd As OleDbCommand)
            SelectCommand = cmd
        End Sub

        Public Sub New(sql As String, conn As OleDbConnection)
            SelectCommand = New OleDbCommand(sql, conn)
        End Sub

        Public Function Fill(table As DataTable) As Integer
            Dim rd = Query(1)
            AddColumns(table, rd)
            Dim ords = rd.Names.Select(Function(n) table.Columns(n).Ordinal).ToArray()
            table.BeginLoadData()
            For Each row In rd.Rows
                Dim vals(table.Columns.Count - 1) As Object
                For k = 0 To ords.Length - 1
                    vals(ords(k)) = row(k)
                Next
                table.LoadDataRow(vals, True)
            Next
            table.EndLoadData()
            Return rd.Rows.Count
        End Function

        Public Function Fill(ds As DataSet, tableName As String) As Integer
            If Not ds.Tables.Contains(tableName) Then ds.Tables.Add(tableName)
            Return Fill(ds.Tables(tableName))
        End Function

        ' Columns (names, order, types) and the primary key of the table behind the SELECT.
        Public Function FillSchema(table As DataTable, type As SchemaType) As DataTable
            AddColumns(table, Query(2))
            Dim cols = KeyInfo()
            If cols IsNot Nothing Then
                Dim key = cols.Where(Function(c) c.Pk AndAlso table.Columns.Contains(c.Name)).Select(Function(c) table.Columns(c.Name)).ToArray()
                If key.Length > 0 Then table.PrimaryKey = key
            End If
            Return table
        End Function

        ' Writes the added, changed and deleted rows through the command builder's statements.
        Public Function Update(table As DataTable) As Integer
            If Builder Is Nothing Then Throw New InvalidOperationException("Update requires an OleDbCommandBuilder.")
            Dim cn = SelectCommand.Connection
            Dim wasClosed = cn.State = ConnectionState.Closed
            If wasClosed Then cn.Open()
            Dim n = 0
            Try
                Dim base = SqlTranslator.FromTable(SqlTranslator.Tokenize(SelectCommand.CommandText))
                Dim cols = KeyInfo().Where(Function(c) table.Columns.Contains(c.Name)).ToList()
                Dim keys = cols.Where(Function(c) c.Pk).ToList()
                For Each row In table.Rows.Cast(Of DataRow).ToArray()
                    Dim cmd As New OleDbCommand("", cn)
                    Dim where = " WHERE " & String.Join(" AND ", keys.Select(Function(c) "[" & c.Name & "] = ?"))
                    Select Case row.RowState
                        Case DataRowState.Added
                            ' A required column left Null is omitted, so that its default applies.
                            Dim ins = cols.Where(Function(c) Not (c.NotNull AndAlso TypeOf row(c.Name) Is DBNull)).ToList()
                            cmd.CommandText = "INSERT INTO [" & base & "] (" & String.Join(", ", ins.Select(Function(c) "[" & c.Name & "]")) &
                                ") VALUES (" & String.Join(", ", ins.Select(Function(c) "?")) & ")"
                            For Each c In ins
                                cmd.Parameters.AddWithValue(c.Name, row(c.Name))
                            Next
                        Case DataRowState.Modified, DataRowState.Deleted
                            If keys.Count = 0 Then Throw New InvalidOperationException("Dynamic SQL generation is not supported against a SelectCommand that does not return any key column information.")
                            If row.RowState = DataRowState.Modified Then
                                cmd.CommandText = "UPDATE [" & base & "] SET " & String.Join(", ", cols.Select(Function(c) "[" & c.Name & "] = ?")) & where
                                For Each c In cols
                                    cmd.Parameters.AddWithValue(c.Name, row(c.Name))
                                Next
                            Else
                                cmd.CommandText = "DELETE FROM [" & base & "]" & where
                            End If
                            For Each c In keys
                                cmd.Parameters.AddWithValue(c.Name, row(c.Name, DataRowVersion.Original))
                            Next
                        Case Else
                            Continue For
                    End Select
                    cmd.ExecuteNonQuery()
                    row.AcceptChanges()
                    n += 1
                Next
            Finally
                If wasClosed Then cn.Close()
            End Try
            Return n
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ' Runs the SELECT (opening and closing a closed connection): mode 1 all rows, 2 the columns only.
        Private Function Query(mode As Integer) As OleDbDataReader
            Dim cn = SelectCommand.Connection
            Dim wasClosed = cn.State = ConnectionState.Closed
            If wasClosed Then cn.Open()
            Try
                Return DirectCast(SelectCommand.Run(mode), OleDbDataReader)
            Finally
                If wasClosed Then cn.Close()
            End Try
        End Function

        Private Function KeyInfo() As List(Of DbColumn)
            Dim cn = SelectCommand.Connection
            Dim wasClosed = cn.State = ConnectionState.Closed
            If wasClosed Then cn.Open()
            Try
                Dim base = SqlTranslator.FromTable(SqlTranslator.Tokenize(SelectCommand.CommandText))
                Return If(base Is Nothing, Nothing, cn.TableColumns("main", base))
            Finally
                If wasClosed Then cn.Close()
            End Try
        End Function

        Private Shared Sub AddColumns(table As DataTable, rd As OleDbDataReader)
            For k = 0 To rd.Names.Count - 1
                If Not table.Columns.Contains(rd.Names(k)) Then table.Columns.Add(rd.Names(k), rd.Types(k))
            Next
        End Sub
    End Class

    ' Makes the adapter's Update write rows back to the single table of its SELECT.
    Public Class OleDbCommandBuilder
        Implements IDisposable

        Public Sub New(adapter As OleDbDataAdapter)
            adapter.Builder = Me
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
