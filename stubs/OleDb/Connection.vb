' Stand-in for the Jet 4.0 OLE DB provider (Access database engine): a connection to a .ewj file, which is an SQLite file here.
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    ''' <summary>
    ''' Opens a .ewj path, matched case-insensitively against the disk, as an SQLite connection. It
    ''' also serves the schema queries, column lists, statement execution and attaching of other
    ''' files that the command and adapter classes build on.
    ''' </summary>
    Public Enum OleDbType
        [Integer] = 3
        [Single] = 4
        [Double] = 5
        [Date] = 7
        [Decimal] = 14
        [Char] = 129
        VarChar = 200
    End Enum

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
        Public Shared ReadOnly Columns As New Guid("c8b52214-5cf3-11ce-ade5-00aa0044773d")
    End Class

    ' A column of a table: name, declared (Access) type, part of the primary key, required.
    Friend Class DbColumn
        Public Name, Type As String, Pk, NotNull As Boolean
    End Class

    Public Class OleDbConnection
        Implements IDisposable

        Public Property ConnectionString As String = ""
        Friend Sq As SqliteConnection
        Private attached As Integer

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(Sq Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        ' The Data Source of the Jet connection string, found as Windows would find it.
        Public ReadOnly Property DataSource As String
            Get
                For Each part In ConnectionString.Split(";"c)
                    Dim kv = part.Split({"="c}, 2)
                    If kv.Length = 2 AndAlso kv(0).Trim().Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then Return kv(1).Trim()
                Next
                Return ""
            End Get
        End Property

        Public Sub Open()
            If Sq IsNot Nothing Then Throw New InvalidOperationException("The connection is already open.")
            Dim f = FindFile(DataSource)
            If Not File.Exists(f) Then Throw New FileNotFoundException("Could not find file '" & DataSource & "'.", DataSource)
            JetFunctions.Register()
            Sq = New SqliteConnection("Data Source=" & f)
            Sq.Open()
            Exec("PRAGMA busy_timeout=5000")
            Exec("PRAGMA journal_mode=DELETE")
        End Sub

        Public Sub Close()
            If Sq Is Nothing Then Return
            Sq.Close()
            Sq.Dispose()
            Sq = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

        Public Function CreateCommand() As OleDbCommand
            Return New OleDbCommand("", Me)
        End Function

        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(Me, Live.BeginTransaction())
        End Function

        ' Tables: TABLE_NAME of the user tables. Columns: COLUMN_NAME and ORDINAL_POSITION of one table (or of all).
        Public Function GetOleDbSchemaTable(schema As Guid, restrictions As Object()) As DataTable
            ' The result holds only the three TABLE_ columns plus TABLE_TYPE, or COLUMN_NAME and
            ' ORDINAL_POSITION, where the provider returns many more, such as DATA_TYPE; every
            ' table is reported as TABLE, with no views or system tables.
            Dim r As New DataTable("Schema")
            For Each c In {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME"}
                r.Columns.Add(c, GetType(String))
            Next
            ' Only the third restriction, the table name, is honoured; any others are ignored.
            Dim wanted = If(restrictions IsNot Nothing AndAlso restrictions.Length > 2, TryCast(restrictions(2), String), Nothing)
            Dim tables As New List(Of String)
            Using c = Live.CreateCommand()
                c.CommandText = "SELECT name FROM sqlite_master WHERE type='table' AND name NOT LIKE 'sqlite\_%' ESCAPE '\' ORDER BY name COLLATE NOCASE"
                Using rd = c.ExecuteReader()
                    While rd.Read()
                        tables.Add(rd.GetString(0))
                    End While
                End Using
            End Using
            If schema = OleDbSchemaGuid.Tables Then
                r.Columns.Add("TABLE_TYPE", GetType(String))
                For Each t In tables
                    If wanted Is Nothing OrElse String.Equals(t, wanted, StringComparison.OrdinalIgnoreCase) Then r.Rows.Add(Nothing, Nothing, t, "TABLE")
                Next
            ElseIf schema = OleDbSchemaGuid.Columns Then
                r.Columns.Add("COLUMN_NAME", GetType(String))
                r.Columns.Add("ORDINAL_POSITION", GetType(Long))
                For Each t In tables
                    If wanted IsNot Nothing AndAlso Not String.Equals(t, wanted, StringComparison.OrdinalIgnoreCase) Then Continue For
                    Dim cols = TableColumns("main", t)
                    For k = 0 To cols.Count - 1
                        r.Rows.Add(Nothing, Nothing, t, cols(k).Name, k + 1)
                    Next
                Next
            Else
                Throw New NotSupportedException("Schema " & schema.ToString())
            End If
            Return r
        End Function

        ' ---- for the other stand-in classes ----
        Friend ReadOnly Property Live As SqliteConnection
            Get
                If Sq Is Nothing Then Throw New InvalidOperationException("The connection is not open.")
                Return Sq
            End Get
        End Property

        Friend Sub Exec(sql As String, ParamArray args As Object())
            Using c = Live.CreateCommand()
                c.CommandText = sql
                For k = 0 To args.Length - 1
                    c.Parameters.Add(New SqliteParameter("@a" & k, args(k)))
                Next
                c.ExecuteNonQuery()
            End Using
        End Sub

        Friend Function TableColumns(schema As String, table As String) As List(Of DbColumn)
            Dim r As New List(Of DbColumn)
            Using c = Live.CreateCommand()
                c.CommandText = "PRAGMA """ & schema & """.table_info(""" & table.Replace("""", """""") & """)"
                Using rd = c.ExecuteReader()
                    While rd.Read()
                        r.Add(New DbColumn With {.Name = rd.GetString(1), .Type = If(rd.IsDBNull(2), "", rd.GetString(2)), .NotNull = Convert.ToInt64(rd.GetValue(3)) <> 0,
                                           .Pk = Convert.ToInt64(rd.GetValue(5)) > 0})
                    End While
                End Using
            End Using
            Return r
        End Function

        ' Another database file named in the SQL ([file].table, IN 'file') is attached until the command ends.
        Friend Function Attach(path As String) As String
            Dim f = FindFile(path)
            If Not File.Exists(f) Then Throw New FileNotFoundException("Could not find file '" & path & "'.", path)
            Exec("ATTACH DATABASE @a0 AS ewx" & (attached + 1), f)
            attached += 1
            Return "ewx" & attached
        End Function

        Friend Sub DetachAll()
            While attached > 0
                Exec("DETACH DATABASE ewx" & attached)
                attached -= 1
            End While
        End Sub

        ' A Windows path (backslashes, any letter case) mapped to the file that exists here.
        Friend Shared Function FindFile(path As String) As String
            Dim p = path.Replace("\"c, "/"c)
            If File.Exists(p) Then Return p
            Dim cur = If(p.StartsWith("/"), "/", ".")
            For Each part In p.Split({"/"c}, StringSplitOptions.RemoveEmptyEntries)
                Dim nxt = IO.Path.Combine(cur, part)
                If Not File.Exists(nxt) AndAlso Not Directory.Exists(nxt) AndAlso Directory.Exists(cur) Then
                    Dim hit = Directory.GetFileSystemEntries(cur).FirstOrDefault(
                        Function(e) String.Equals(IO.Path.GetFileName(e), part, StringComparison.OrdinalIgnoreCase))
                    If hit IsNot Nothing Then nxt = hit
                End If
                cur = nxt
            Next
            Return cur
        End Function
    End Class

    Public Class OleDbTransaction
        Implements IDisposable
        Private ReadOnly tr As SqliteTransaction
        Public ReadOnly Property Connection As OleDbConnection

        Friend Sub New(cn As OleDbConnection, t As SqliteTransaction)
            Connection = cn : tr = t
        End Sub

        Public Sub Commit()
            tr.Commit()
        End Sub

        Public Sub Rollback()
            tr.Rollback()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            tr.Dispose()
        End Sub
    End Class

End Namespace
