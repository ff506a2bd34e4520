' Stand-in for the Jet 4.0 OLE DB provider (Access database engine): a data reader that holds its whole result in memory,
' so that several readers and writes can be open on one database at a time.
Imports System.Globalization
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbDataReader
        Implements IDisposable

        Friend ReadOnly Names As New List(Of String)
        Friend ReadOnly Types As New List(Of Type)
        Friend ReadOnly Rows As New List(Of Object())
        Private pos As Integer = -1
        Private closed As Boolean

        ' Columns get the CLR type of their declared Access type; expression columns the type of their values.
        Friend Sub New(rd As SqliteDataReader, withRows As Boolean)
            For k = 0 To rd.FieldCount - 1
                Dim name = rd.GetName(k), n = name, i = 1
                ' A repeated column name gets a number added (a second "Total" becomes "Total1"),
                ' unlike the real OleDbDataReader, which reports each name as the provider gives
                ' it, so lookup by name can find a column the real reader would not.
                While Names.Contains(n, StringComparer.OrdinalIgnoreCase)
                    n = name & i : i += 1
                End While
                Names.Add(n)
                Types.Add(JetValue.ClrType(rd.GetDataTypeName(k)))
            Next
            While withRows AndAlso rd.Read()
                Dim row(Names.Count - 1) As Object
                For k = 0 To row.Length - 1
                    Dim v As Object
                    Try
                        v = rd.GetValue(k)
                    Catch ex As Exception
                        v = rd.GetString(k)
                    End Try
                    row(k) = JetValue.FromDb(v, Types(k))
                Next
                Rows.Add(row)
            End While
            For k = 0 To Types.Count - 1
                If Types(k) IsNot Nothing Then Continue For
                For Each row In Rows
                    If TypeOf row(k) Is DBNull Then Continue For
                    Dim t = row(k).GetType()
                    If Types(k) Is Nothing Then
                        Types(k) = t
                    ElseIf Types(k) IsNot t Then
                        Types(k) = If(JetValue.IsNumber(row(k)) AndAlso Types(k) IsNot GetType(String), GetType(Double), GetType(Object))
                    End If
                Next
                If Types(k) Is Nothing Then Types(k) = GetType(String)
            Next
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return Rows.Count > 0
            End Get
        End Property

        Public Function Read() As Boolean
            If closed Then Throw New InvalidOperationException("The reader is closed.")
            pos = Math.Min(pos + 1, Rows.Count)
            Return pos < Rows.Count
        End Function

        Default Public ReadOnly Property Item(ordinal As Integer) As Object
            Get
                If closed OrElse pos < 0 OrElse pos >= Rows.Count Then Throw New InvalidOperationException("No data exists for the row/column.")
                Return Rows(pos)(ordinal)
            End Get
        End Property

        ' By name, ignoring case (and letter width, as Windows compares names).
        Default Public ReadOnly Property Item(name As String) As Object
            Get
                Dim k = Names.FindIndex(Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
                If k < 0 Then k = Names.FindIndex(Function(n) CultureInfo.InvariantCulture.CompareInfo.Compare(n, name,
                    CompareOptions.IgnoreCase Or CompareOptions.IgnoreWidth Or CompareOptions.IgnoreKanaType) = 0)
                If k < 0 Then Throw New IndexOutOfRangeException(name)
                Return Item(k)
            End Get
        End Property

        Public Sub Close()
            closed = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

End Namespace
