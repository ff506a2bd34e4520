' Stand-in for the Jet 4.0 OLE DB provider (Access database engine): commands and their positional parameters.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbCommand
        Implements IDisposable

        Public Property CommandText As String = ""
        Public Property Connection As OleDbConnection
        ''' <summary>
        ''' The command never reads Transaction, so statements run whether or not it is set, whereas
        ''' the real provider throws InvalidOperationException when a connection has a pending
        ''' transaction and the command has none.
        ''' </summary>
        Public Property Transaction As OleDbTransaction
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(sql As String)
            CommandText = sql
        End Sub

        Public Sub New(sql As String, conn As OleDbConnection)
            CommandText = sql : Connection = conn
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Return CInt(Run(0))
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return DirectCast(Run(1), OleDbDataReader)
        End Function

        Public Function ExecuteReader(behavior As CommandBehavior) As OleDbDataReader
            Return ExecuteReader()
        End Function

        ' The first column of the first row; Nothing when there is no row.
        Public Function ExecuteScalar() As Object
            Dim rd = ExecuteReader()
            Return If(rd.Read(), rd(0), Nothing)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ' mode 0: rows affected; 1: a reader holding the whole result; 2: a reader of the columns only.
        Friend Function Run(mode As Integer) As Object
            If Connection Is Nothing Then Throw New InvalidOperationException("The command has no connection.")
            Dim cn = Connection
            Try
                Dim plan = New SqlTranslator(cn).Translate(CommandText)
                If plan.IntoTable IsNot Nothing Then
                    ' SELECT … INTO: a new table with the columns, order and declared types of the result.
                    Dim cols As New List(Of String)
                    Using c = Sqlite(plan), rd = c.ExecuteReader(CommandBehavior.SchemaOnly)
                        For k = 0 To rd.FieldCount - 1
                            Dim type = rd.GetDataTypeName(k)
                            If JetValue.Kind(type) = "T"c Then type &= " COLLATE NOCASE"
                            cols.Add("""" & rd.GetName(k).Replace("""", """""") & """ " & type)
                        Next
                    End Using
                    Dim target = """" & plan.IntoTable.Replace("""", """""") & """"
                    cn.Exec("CREATE TABLE " & target & " (" & String.Join(", ", cols) & ")")
                    plan.Sql = "INSERT INTO " & target & " " & plan.Sql
                    mode = 0
                End If
                Using c = Sqlite(plan)
                    If mode = 0 Then Return c.ExecuteNonQuery()
                    Using rd = c.ExecuteReader(If(mode = 2, CommandBehavior.SchemaOnly, CommandBehavior.Default))
                        Return New OleDbDataReader(rd, mode = 1)
                    End Using
                End Using
            Catch ex As SqliteException
                ' SQLite errors surface as a plain Exception carrying the SQL, not as the
                ' OleDbException the provider throws.
                Throw New Exception(ex.Message & " [" & CommandText & "]", ex)
            Finally
                If cn.Sq IsNot Nothing Then cn.DetachAll()
            End Try
        End Function

        Private Function Sqlite(plan As SqlPlan) As SqliteCommand
            Dim c = Connection.Live.CreateCommand()
            c.CommandText = plan.Sql
            For k = 0 To plan.Params - 1
                c.Parameters.Add(New SqliteParameter("@ewp" & k, If(k < Parameters.Count, Parameters(k).DbValue(), DBNull.Value)))
            Next
            Return c
        End Function
    End Class

    Public Class OleDbParameter
        Public Property ParameterName As String
        Public Property OleDbType As OleDbType
        Public Property Value As Object

        ' The value as SQLite stores it: converted to the declared parameter type, Yes/No as -1/0, dates as ISO text.
        Friend Function DbValue() As Object
            Dim v = Value
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
            Try
                Select Case OleDbType
                    Case OleDbType.Integer : v = CInt(v)
                    Case OleDbType.Single : v = CSng(v)
                    Case OleDbType.Double, OleDbType.Decimal : v = CDbl(v)
                    Case OleDbType.Date : v = CDate(v)
                    Case OleDbType.Char, OleDbType.VarChar : v = CStr(v)
                End Select
            Catch ex As InvalidCastException
            End Try
            If TypeOf v Is Boolean Then Return If(CBool(v), -1L, 0L)
            If TypeOf v Is Date Then Return JetValue.DateText(CDate(v))
            If TypeOf v Is [Enum] Then Return Convert.ToInt64(v)
            If TypeOf v Is Char Then Return v.ToString()
            If TypeOf v Is Single OrElse TypeOf v Is Decimal Then Return Convert.ToDouble(v)
            Return v
        End Function
    End Class

    Public Class OleDbParameterCollection
        Private ReadOnly list As New List(Of OleDbParameter)

        Public Function Add(name As String, type As OleDbType) As OleDbParameter
            Dim p As New OleDbParameter With {.ParameterName = name, .OleDbType = type}
            list.Add(p)
            Return p
        End Function

        Public Function AddWithValue(name As String, value As Object) As OleDbParameter
            Dim p As New OleDbParameter With {.ParameterName = name, .Value = value}
            list.Add(p)
            Return p
        End Function

        Public Sub Clear()
            list.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As OleDbParameter
            Get
                Return list(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As OleDbParameter
            Get
                Dim p = list.FirstOrDefault(Function(x) String.Equals(x.ParameterName, name, StringComparison.OrdinalIgnoreCase))
                If p Is Nothing Then Throw New IndexOutOfRangeException("No parameter named " & name & ".")
                Return p
            End Get
        End Property
    End Class

End Namespace
