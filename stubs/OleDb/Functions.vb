' Stand-in for the Jet 4.0 OLE DB provider (Access database engine): Access value conversions, and the Access functions
' the SQL uses (Val, Format, CInt, and conversion to a column's type on write) as SQLite functions.
Imports System.Globalization
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend NotInheritable Class JetValue
        ' The kind of a declared type: I whole number, S single, F double, L Yes/No, D date, T text, blank other.
        Friend Shared Function Kind(decl As String) As Char
            Dim d = If(decl, "").ToUpperInvariant()
            If d.IndexOf("("c) >= 0 Then d = d.Substring(0, d.IndexOf("("c))
            Select Case d.Trim()
                Case "BYTE", "TINYINT", "SMALLINT", "SHORT", "INTEGER", "INT", "LONG", "BIGINT", "COUNTER", "AUTOINCREMENT" : Return "I"c
                Case "SINGLE" : Return "S"c
                Case "DOUBLE", "FLOAT", "REAL", "NUMERIC", "DECIMAL", "CURRENCY", "MONEY" : Return "F"c
                Case "BIT", "YESNO", "BOOLEAN", "LOGICAL" : Return "L"c
                Case "DATETIME", "DATE", "TIME" : Return "D"c
                Case "VARCHAR", "TEXT", "CHAR", "NVARCHAR", "NCHAR", "MEMO", "LONGTEXT", "NTEXT", "STRING" : Return "T"c
            End Select
            Return " "c
        End Function

        ' The CLR type the Access column type gives; Nothing for an expression or an unknown type.
        Friend Shared Function ClrType(decl As String) As Type
            Dim d = If(decl, "").Trim().ToUpperInvariant()
            Select Case Kind(decl)
                Case "I"c
                    If d = "BYTE" OrElse d = "TINYINT" Then Return GetType(Byte)
                    If d = "SMALLINT" OrElse d = "SHORT" Then Return GetType(Short)
                    Return If(d = "BIGINT", GetType(Long), GetType(Integer))
                Case "S"c : Return GetType(Single)
                Case "F"c : Return GetType(Double)
                Case "L"c : Return GetType(Boolean)
                Case "D"c : Return GetType(Date)
                Case "T"c : Return GetType(String)
            End Select
            Return Nothing
        End Function

        ' A stored value as the program sees it (t Nothing: an expression; whole numbers become Integer).
        Friend Shared Function FromDb(v As Object, t As Type) As Object
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
            Dim n As Double, d As Date
            If t Is Nothing Then
                If TypeOf v Is Long AndAlso CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue Then Return CInt(v)
                Return v
            ElseIf t Is GetType(Date) Then
                If TypeOf v Is Date Then Return v
                Return If(ParseDate(v.ToString(), d), CObj(d), v)
            ElseIf t Is GetType(Boolean) Then
                Return If(ToNumber(v, n), CObj(n <> 0), v)
            ElseIf t Is GetType(String) Then
                Return CStr(v)
            End If
            Try
                Return System.Convert.ChangeType(v, t, CultureInfo.InvariantCulture)
            Catch ex As Exception
                Return v
            End Try
        End Function

        ' A value written to a column of the declared type, converted as Access converts it: whole numbers
        ' rounded to even, Single precision kept, Yes/No as -1/0, dates as ISO text, numbers as text.
        Friend Shared Function ToColumn(v As Object, decl As String) As Object
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
            Dim n As Double, d As Date, k = Kind(decl)
            Select Case k
                Case "I"c, "S"c, "F"c, "L"c
                    If Not ToNumber(v, n) Then
                        If TypeOf v Is String AndAlso CStr(v).Trim() = "" Then Return If(k = "L"c, CObj(0L), DBNull.Value)
                        Return v
                    End If
                    If k = "I"c Then Return If(Math.Abs(n) < 9.0E+18, CObj(CLng(Math.Round(n))), n)
                    If k = "S"c Then Return CDbl(CSng(n))
                    If k = "L"c Then Return If(n <> 0, -1L, 0L)
                    Return n
                Case "D"c
                    If TypeOf v Is String Then
                        If CStr(v).Trim() = "" Then Return DBNull.Value
                        Return If(ParseDate(CStr(v), d), DateText(d), v)
                    End If
                    If IsNumber(v) Then Return DateText(Date.FromOADate(System.Convert.ToDouble(v)))
                Case "T"c
                    Return CStr(v)
            End Select
            Return v
        End Function

        Friend Shared Function IsNumber(v As Object) As Boolean
            Dim c = Type.GetTypeCode(v.GetType())
            Return c >= TypeCode.SByte AndAlso c <= TypeCode.Decimal
        End Function

        Friend Shared Function ToNumber(v As Object, ByRef n As Double) As Boolean
            If TypeOf v Is Boolean Then n = If(CBool(v), -1, 0) : Return True
            If IsNumber(v) Then n = System.Convert.ToDouble(v) : Return True
            Dim s = TryCast(v, String)
            If s Is Nothing Then Return False
            s = s.Trim()
            If s.Equals("True", StringComparison.OrdinalIgnoreCase) Then n = -1 : Return True
            If s.Equals("False", StringComparison.OrdinalIgnoreCase) Then n = 0 : Return True
            Return Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, n) OrElse
                   Double.TryParse(s, NumberStyles.Any, CultureInfo.CurrentCulture, n)
        End Function

        Friend Shared Function DateText(d As Date) As String
            Return d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        End Function

        Friend Shared Function ParseDate(s As String, ByRef d As Date) As Boolean
            Return Date.TryParseExact(s.Trim(), {"yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss"},
                                      CultureInfo.InvariantCulture, DateTimeStyles.None, d) OrElse
                   Date.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.None, d) OrElse
                   Date.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.None, d)
        End Function
    End Class

    Friend NotInheritable Class JetFunctions
        Private Shared done As Boolean

        Friend Shared Sub Register()
            If done Then Return
            done = True
            For Each t In {GetType(EwVal), GetType(EwFormat), GetType(EwCInt), GetType(EwCv)}
                SqliteFunction.RegisterFunction(t)
            Next
        End Sub
    End Class

    ' Val(x): the leading number of a text, spaces ignored; 0 when there is none.
    <SqliteFunctionAttribute(Name:="ewval", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class EwVal
        Inherits SqliteFunction
        Public Overrides Function Invoke(args As Object()) As Object
            Dim v = args(0)
            If TypeOf v Is DBNull Then Return v
            Return If(TypeOf v Is String, Conversion.Val(CStr(v)), System.Convert.ToDouble(v))
        End Function
    End Class

    ' Format(x, pattern) of a number (or of numeric text) as text.
    <SqliteFunctionAttribute(Name:="ewformat", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class EwFormat
        Inherits SqliteFunction
        Public Overrides Function Invoke(args As Object()) As Object
            Dim n As Double
            If TypeOf args(0) Is DBNull Then Return DBNull.Value
            Return Strings.Format(If(JetValue.ToNumber(args(0), n), CObj(n), args(0)), CStr(args(1)))
        End Function
    End Class

    ' CInt(x): rounded to even; Null when x is not a number.
    <SqliteFunctionAttribute(Name:="ewcint", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class EwCInt
        Inherits SqliteFunction
        Public Overrides Function Invoke(args As Object()) As Object
            Dim n As Double
            Return If(JetValue.ToNumber(args(0), n), CObj(CLng(Math.Round(n))), DBNull.Value)
        End Function
    End Class

    ' ewcv(x, declared type): x converted for storing into a column of that type.
    <SqliteFunctionAttribute(Name:="ewcv", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class EwCv
        Inherits SqliteFunction
        Public Overrides Function Invoke(args As Object()) As Object
            Return JetValue.ToColumn(args(0), CStr(args(1)))
        End Function
    End Class

End Namespace
