' Stand-in for the Jet 4.0 OLE DB provider (Access database engine): turns the Access SQL the program sends into SQLite SQL.
Imports System.Text

Namespace Global.System.Data.OleDb

    ' One token of Access SQL. K: W word, Q [bracketed] or quoted name, S string, N number, P parameter, O operator.
    Friend Class SqlTok
        Public K As Char, T As String
        Public Sub New(k As Char, t As String)
            Me.K = k : Me.T = t
        End Sub
        Public Function Eq(s As String) As Boolean
            Return (K = "W"c OrElse K = "O"c) AndAlso String.Equals(T, s, StringComparison.OrdinalIgnoreCase)
        End Function
        Public ReadOnly Property IsName As Boolean
            Get
                Return K = "W"c OrElse K = "Q"c
            End Get
        End Property
    End Class

    ' The result of a translation: SQLite text, the number of parameter markers, and the target of SELECT … INTO.
    Friend Class SqlPlan
        Public Sql As String, Params As Integer, IntoTable As String
    End Class

    Friend Class SqlTranslator
        Private ReadOnly cn As OleDbConnection
        Private nParam, nExpr As Integer
        Private outer As String = ""

        Public Sub New(conn As OleDbConnection)
            cn = conn
        End Sub

        Public Function Translate(sql As String) As SqlPlan
            Dim t = Tokenize(sql)
            While t.Count > 0 AndAlso t(t.Count - 1).T = ";" AndAlso t(t.Count - 1).K = "O"c
                t.RemoveAt(t.Count - 1)
            End While
            Dim plan As New SqlPlan
            If t.Count = 0 Then plan.Sql = "" : Return plan
            Dim first = t(0).T.ToUpperInvariant()
            If first = "UPDATE" Then
                outer = t(1).T
                Dim s = FindTop(t, "SET", 1), j = FindTop(t, "JOIN", 1)
                Dim e = If(j > 0 AndAlso j < s, j, s)
                For k = 2 To e - 1
                    If t(k).Eq("AS") Then outer = t(k + 1).T
                Next
            End If
            If first = "SELECT" Then outer = If(FromTable(t), "")
            t = Xlate(t)
            Select Case first
                Case "SELECT" : plan.IntoTable = FixSelect(t)
                Case "INSERT" : t = FixInsert(t)
                Case "UPDATE" : t = FixUpdate(t)
                Case "DELETE"
                    Dim f = FindTop(t, "FROM", 1)
                    If f > 1 Then t.RemoveRange(1, f - 1)
            End Select
            plan.Sql = Render(t)
            plan.Params = nParam
            Return plan
        End Function

        ' ---- tokens ----
        Friend Shared Function Tokenize(sql As String) As List(Of SqlTok)
            Dim r As New List(Of SqlTok), i = 0, n = sql.Length
            While i < n
                Dim c = sql(i)
                If Char.IsWhiteSpace(c) Then
                    i += 1
                ElseIf c = "'"c OrElse c = """"c Then
                    Dim sb As New StringBuilder
                    i += 1
                    While i < n
                        If sql(i) = c Then
                            If i + 1 < n AndAlso sql(i + 1) = c Then sb.Append(c) : i += 2 : Continue While
                            Exit While
                        End If
                        sb.Append(sql(i)) : i += 1
                    End While
                    i += 1
                    r.Add(New SqlTok("S"c, sb.ToString()))
                ElseIf c = "["c OrElse c = "#"c OrElse c = "`"c Then
                    Dim j = sql.IndexOf(If(c = "["c, "]"c, c), i + 1)
                    If j < 0 Then j = n
                    Dim body = sql.Substring(i + 1, j - i - 1)
                    If c = "#"c Then r.Add(New SqlTok("S"c, JetValue.DateText(Date.Parse(body, Globalization.CultureInfo.InvariantCulture)))) _
                    Else r.Add(New SqlTok("Q"c, body))
                    i = j + 1
                ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) Then
                    Dim j = i
                    While j < n AndAlso (Char.IsDigit(sql(j)) OrElse sql(j) = "."c)
                        j += 1
                    End While
                    If j + 1 < n AndAlso (sql(j) = "E"c OrElse sql(j) = "e"c) AndAlso (Char.IsDigit(sql(j + 1)) OrElse "+-".IndexOf(sql(j + 1)) >= 0) Then
                        j += 2
                        While j < n AndAlso Char.IsDigit(sql(j))
                            j += 1
                        End While
                    End If
                    r.Add(New SqlTok("N"c, sql.Substring(i, j - i))) : i = j
                ElseIf IsWordChar(c) OrElse c = "@"c Then
                    Dim j = i + 1
                    While j < n AndAlso IsWordChar(sql(j))
                        j += 1
                    End While
                    r.Add(New SqlTok(If(c = "@"c, "P"c, "W"c), sql.Substring(i, j - i))) : i = j
                ElseIf c = "?"c Then
                    r.Add(New SqlTok("P"c, "?")) : i += 1
                Else
                    Dim two = If(i + 1 < n, sql.Substring(i, 2), "")
                    If two = "<=" OrElse two = ">=" OrElse two = "<>" OrElse two = "!=" OrElse two = "||" Then
                        r.Add(New SqlTok("O"c, two)) : i += 2
                    Else
                        r.Add(New SqlTok("O"c, c.ToString())) : i += 1
                    End If
                End If
            End While
            Return r
        End Function

        Private Shared Function IsWordChar(c As Char) As Boolean
            Return Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse (AscW(c) > 127 AndAlso Not Char.IsWhiteSpace(c))
        End Function

        Friend Shared Function Render(toks As List(Of SqlTok)) As String
            Dim sb As New StringBuilder
            For k = 0 To toks.Count - 1
                Dim t = toks(k)
                If k > 0 AndAlso t.T <> "." AndAlso toks(k - 1).T <> "." Then sb.Append(" "c)
                Select Case t.K
                    Case "S"c : sb.Append("'").Append(t.T.Replace("'", "''")).Append("'")
                    Case "Q"c : sb.Append("""").Append(t.T.Replace("""", """""")).Append("""")
                    Case Else : sb.Append(t.T)
                End Select
            Next
            Return sb.ToString()
        End Function

        Private Shared Function Match(t As List(Of SqlTok), open As Integer) As Integer
            Dim d = 0
            For k = open To t.Count - 1
                If t(k).K = "O"c Then
                    If t(k).T = "(" Then d += 1
                    If t(k).T = ")" Then d -= 1 : If d = 0 Then Return k
                End If
            Next
            Return t.Count - 1
        End Function

        ' Index of a word or operator at parenthesis depth 0, from start; -1 when absent.
        Friend Shared Function FindTop(t As List(Of SqlTok), word As String, start As Integer) As Integer
            Dim d = 0
            For k = start To t.Count - 1
                If t(k).K = "O"c AndAlso t(k).T = "(" Then d += 1
                If t(k).K = "O"c AndAlso t(k).T = ")" Then d -= 1
                If d = 0 AndAlso t(k).Eq(word) Then Return k
            Next
            Return -1
        End Function

        Private Shared Function SplitTop(t As List(Of SqlTok), sep As String) As List(Of List(Of SqlTok))
            Dim r As New List(Of List(Of SqlTok)) From {New List(Of SqlTok)}
            Dim d = 0
            For Each x In t
                If x.K = "O"c AndAlso x.T = "(" Then d += 1
                If x.K = "O"c AndAlso x.T = ")" Then d -= 1
                If d = 0 AndAlso x.Eq(sep) Then r.Add(New List(Of SqlTok)) Else r(r.Count - 1).Add(x)
            Next
            Return r
        End Function

        Private Shared Function W(s As String) As SqlTok
            Return New SqlTok("W"c, s)
        End Function

        Private Shared Function O(s As String) As SqlTok
            Return New SqlTok("O"c, s)
        End Function

        ' ---- expressions: functions, literals, operators, parameters, external files ----
        Private Function Xlate(t As List(Of SqlTok)) As List(Of SqlTok)
            Dim r As New List(Of SqlTok)
            Dim i = 0
            While i < t.Count
                Dim x = t(i)
                If x.K = "W"c AndAlso i + 1 < t.Count AndAlso t(i + 1).T = "(" AndAlso t(i + 1).K = "O"c Then
                    Dim fn = x.T.ToUpperInvariant()
                    If "|SWITCH|VAL|FORMAT|CINT|DCOUNT|SUM|".Contains("|" & fn & "|") Then
                        Dim cl = Match(t, i + 1)
                        Dim args = SplitTop(t.GetRange(i + 2, cl - i - 2), ",")
                        If fn = "DCOUNT" Then
                            r.AddRange(DCount(args))
                        Else
                            args = args.Select(Function(a) Xlate(a)).ToList()
                            Select Case fn
                                Case "SWITCH"
                                    r.Add(O("(")) : r.Add(W("CASE"))
                                    For k = 0 To args.Count - 2 Step 2
                                        r.Add(W("WHEN")) : r.AddRange(args(k)) : r.Add(W("THEN")) : r.AddRange(args(k + 1))
                                    Next
                                    r.Add(W("END")) : r.Add(O(")"))
                                Case "SUM"
                                    r.Add(O("(")) : r.Add(W("sum")) : r.Add(O("(")) : r.AddRange(args(0))
                                    r.Add(O(")")) : r.Add(O("+")) : r.Add(New SqlTok("N"c, "0.0")) : r.Add(O(")"))
                                Case Else
                                    ' Access CInt raises an overflow error when the rounded value
                                    ' falls outside -32768 to 32767, and an error on text that is
                                    ' not a number. In this stub the call is renamed to ewcint,
                                    ' which returns a Long of any size and gives Null for such
                                    ' text.
                                    r.Add(W("ew" & fn.ToLowerInvariant())) : r.Add(O("("))
                                    For k = 0 To args.Count - 1
                                        If k > 0 Then r.Add(O(","))
                                        r.AddRange(args(k))
                                    Next
                                    r.Add(O(")"))
                            End Select
                        End If
                        i = cl + 1
                        Continue While
                    End If
                End If
                If x.K = "W"c AndAlso (x.Eq("TRUE") OrElse x.Eq("FALSE")) Then
                    r.Add(New SqlTok("N"c, If(x.Eq("TRUE"), "-1", "0")))
                ElseIf x.Eq("DISTINCTROW") Then
                ElseIf x.K = "W"c AndAlso x.Eq("MOD") Then
                    r.Add(O("%"))
                ElseIf x.K = "O"c AndAlso x.T = "&" Then
                    ' Access & treats a Null operand as an empty string, so 'a' & Null gives 'a'.
                    ' SQLite's || gives Null whenever either side is Null, so joining text with a
                    ' Null field yields Null in this stub.
                    r.Add(O("||"))
                ElseIf x.K = "O"c AndAlso x.T = "/" Then
                    r.Add(O("*")) : r.Add(New SqlTok("N"c, "1.0")) : r.Add(O("/"))
                ElseIf x.K = "P"c Then
                    r.Add(New SqlTok("P"c, "@ewp" & nParam)) : nParam += 1
                ElseIf x.K = "Q"c AndAlso i + 1 < t.Count AndAlso t(i + 1).T = "." AndAlso IsFile(x.T) Then
                    r.Add(W(cn.Attach(x.T)))
                Else
                    r.Add(x)
                End If
                i += 1
            End While
            Return r
        End Function

        Private Shared Function IsFile(name As String) As Boolean
            Return name.Contains("\") OrElse name.Contains("/") OrElse name.EndsWith(".ewj", StringComparison.OrdinalIgnoreCase) _
                OrElse name.EndsWith(".mdb", StringComparison.OrdinalIgnoreCase)
        End Function

        ' DCount(field, domain, criteria) becomes a correlated COUNT subquery. The criteria is an
        ' Access string expression: its literal parts are SQL text, its other parts are values of the
        ' outer row (bare names are qualified with the outer table).
        Private Function DCount(args As List(Of List(Of SqlTok))) As List(Of SqlTok)
            Dim r As New List(Of SqlTok) From {O("("), W("SELECT"), W("COUNT"), O("(")}
            r.AddRange(If(args(0).Count = 1 AndAlso args(0)(0).K = "S"c, Tokenize(args(0)(0).T), Xlate(args(0))))
            r.Add(O(")")) : r.Add(W("FROM"))
            r.AddRange(If(args(1)(0).K = "S"c, Tokenize(args(1)(0).T), args(1)))
            r.Add(W("AS")) : r.Add(W("ewdc"))
            If args.Count > 2 Then
                Dim crit As New List(Of SqlTok)
                For Each piece In SplitTop(args(2), "&")
                    If piece.Count = 1 AndAlso piece(0).K = "S"c Then
                        crit.AddRange(Tokenize(piece(0).T))
                    ElseIf piece.Count = 1 AndAlso piece(0).IsName Then
                        crit.Add(W(outer)) : crit.Add(O(".")) : crit.Add(piece(0))
                    Else
                        crit.AddRange(piece)
                    End If
                Next
                r.Add(W("WHERE")) : r.AddRange(Xlate(crit))
            End If
            r.Add(O(")"))
            Return r
        End Function

        ' ---- statements ----
        ' SELECT: removes INTO (returns its table) and names unnamed expressions ExprNNNN.
        Private Function FixSelect(t As List(Of SqlTok)) As String
            Dim f = FindTop(t, "FROM", 1), into = FindTop(t, "INTO", 1)
            Dim target As String = Nothing
            If into > 0 AndAlso (f < 0 OrElse into < f) Then
                target = t(into + 1).T
                t.RemoveRange(into, 2)
                f = FindTop(t, "FROM", 1)
            End If
            Dim s = If(t.Count > 1 AndAlso t(1).Eq("DISTINCT"), 2, 1)
            Dim e = If(f < 0, t.Count, f)
            Dim items = SplitTop(t.GetRange(s, e - s), ",")
            Dim out As New List(Of SqlTok)
            For k = 0 To items.Count - 1
                If k > 0 Then out.Add(O(","))
                out.AddRange(items(k))
                If FindTop(items(k), "AS", 0) < 0 AndAlso Not IsColumnRef(items(k)) Then
                    out.Add(W("AS")) : out.Add(W("Expr" & (1000 + nExpr))) : nExpr += 1
                End If
            Next
            t.RemoveRange(s, e - s)
            t.InsertRange(s, out)
            Return target
        End Function

        Private Shared Function IsColumnRef(item As List(Of SqlTok)) As Boolean
            For k = 0 To item.Count - 1
                Dim ok = If(k Mod 2 = 0, item(k).IsName OrElse item(k).T = "*", item(k).T = ".")
                If Not ok Then Return False
            Next
            Return item.Count Mod 2 = 1
        End Function

        ' INSERT INTO t [IN 'file'] [(cols)] SELECT …|VALUES (…): columns are named (a bare * is
        ' matched by name) and every value is converted to its column's type.
        Private Function FixInsert(t As List(Of SqlTok)) As List(Of SqlTok)
            Dim p = 2, schema = "main"
            Dim table = t(p).T
            p += 1
            If p < t.Count AndAlso t(p).T = "." Then schema = table : table = t(p + 1).T : p += 2
            If p + 1 < t.Count AndAlso t(p).Eq("IN") AndAlso t(p + 1).K = "S"c Then schema = cn.Attach(t(p + 1).T) : p += 2
            Dim tcols = cn.TableColumns(schema, table)
            If tcols.Count = 0 Then Throw New Exception("Cannot find the output table '" & table & "'.")
            Dim names As List(Of String) = Nothing
            If t(p).T = "(" AndAlso t(p).K = "O"c Then
                Dim cl = Match(t, p)
                names = SplitTop(t.GetRange(p + 1, cl - p - 1), ",").Select(Function(c) c(c.Count - 1).T).ToList()
                p = cl + 1
            End If
            Dim rest = t.GetRange(p, t.Count - p)
            Dim items As List(Of List(Of SqlTok)), s, e As Integer
            If rest(0).Eq("VALUES") Then
                s = 2 : e = Match(rest, 1)
            Else
                FixSelect(rest)
                s = 1 : e = FindTop(rest, "FROM", 1)
                If e < 0 Then e = rest.Count
            End If
            items = SplitTop(rest.GetRange(s, e - s), ",")
            Dim star = items(0)
            Dim src = If(items.Count = 1 AndAlso star(star.Count - 1).T = "*", FromTable(rest, If(star.Count > 1, star(0).T, Nothing)), Nothing)
            If items.Count = 1 AndAlso star(star.Count - 1).T = "*" AndAlso (src Is Nothing OrElse names IsNot Nothing) Then
                names = If(names, tcols.Select(Function(c) c.Name).ToList())
                items.Clear()
            End If
            If names Is Nothing Then
                If src IsNot Nothing Then
                    Dim have = cn.TableColumns("main", src).Select(Function(c) c.Name).ToList()
                    names = tcols.Select(Function(c) c.Name).Where(Function(nm) have.Contains(nm, StringComparer.OrdinalIgnoreCase)).ToList()
                    items = names.Select(Function(nm)
                                             Dim l = star.GetRange(0, star.Count - 1)
                                             l.Add(New SqlTok("Q"c, nm))
                                             Return l
                                         End Function).ToList()
                Else
                    names = tcols.Take(items.Count).Select(Function(c) c.Name).ToList()
                End If
            End If
            Dim vals As New List(Of SqlTok)
            For k = 0 To items.Count - 1
                Dim it = items(k), a = FindTop(it, "AS", 0)
                If a > 0 Then it = it.GetRange(0, a)
                If k > 0 Then vals.Add(O(","))
                vals.AddRange(Typed(it, If(k < names.Count, ColumnType(tcols, names(k)), "")))
            Next
            If items.Count > 0 Then rest.RemoveRange(s, e - s) : rest.InsertRange(s, vals)
            Dim r As New List(Of SqlTok) From {W("INSERT"), W("INTO"), W(schema), O("."), New SqlTok("Q"c, table), O("(")}
            For k = 0 To If(items.Count = 0, names.Count, Math.Min(names.Count, items.Count)) - 1
                If k > 0 Then r.Add(O(","))
                r.Add(New SqlTok("Q"c, names(k)))
            Next
            r.Add(O(")"))
            r.AddRange(rest)
            Return r
        End Function

        ' UPDATE t [AS a] [INNER JOIN u [AS b] ON c] SET [a.]col = v, … [WHERE w]
        '   → UPDATE t [AS a] SET col = ewcv(v), … [FROM u [AS b]] WHERE (c) AND (w)
        Private Function FixUpdate(t As List(Of SqlTok)) As List(Of SqlTok)
            Dim s = FindTop(t, "SET", 1), wh = FindTop(t, "WHERE", s)
            Dim j = FindTop(t, "JOIN", 1)
            Dim head = t.GetRange(0, If(j > 0 AndAlso j < s, j, s))
            While head(head.Count - 1).Eq("INNER") OrElse head(head.Count - 1).Eq("LEFT")
                head.RemoveAt(head.Count - 1)
            End While
            Dim tcols = cn.TableColumns("main", t(1).T)
            Dim r As New List(Of SqlTok)(head)
            r.Add(W("SET"))
            Dim sets = SplitTop(t.GetRange(s + 1, If(wh < 0, t.Count, wh) - s - 1), ",")
            For k = 0 To sets.Count - 1
                Dim eqi = FindTop(sets(k), "=", 0)
                Dim col = sets(k)(eqi - 1)
                If k > 0 Then r.Add(O(","))
                r.Add(col) : r.Add(O("="))
                r.AddRange(Typed(sets(k).GetRange(eqi + 1, sets(k).Count - eqi - 1), ColumnType(tcols, col.T)))
            Next
            Dim cond As New List(Of SqlTok)
            If j > 0 AndAlso j < s Then
                Dim onI = FindTop(t, "ON", j)
                r.Add(W("FROM")) : r.AddRange(t.GetRange(j + 1, onI - j - 1))
                cond.Add(O("(")) : cond.AddRange(t.GetRange(onI + 1, s - onI - 1)) : cond.Add(O(")"))
            End If
            If wh > 0 Then
                If cond.Count > 0 Then cond.Add(W("AND"))
                cond.Add(O("(")) : cond.AddRange(t.GetRange(wh + 1, t.Count - wh - 1)) : cond.Add(O(")"))
            End If
            If cond.Count > 0 Then r.Add(W("WHERE")) : r.AddRange(cond)
            Return r
        End Function

        Private Shared Function Typed(expr As List(Of SqlTok), type As String) As List(Of SqlTok)
            If type = "" Then Return expr
            Dim r As New List(Of SqlTok) From {W("ewcv"), O("(")}
            r.AddRange(expr)
            r.Add(O(",")) : r.Add(New SqlTok("S"c, type)) : r.Add(O(")"))
            Return r
        End Function

        Private Shared Function ColumnType(cols As List(Of DbColumn), name As String) As String
            Dim c = cols.FirstOrDefault(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
            Return If(c Is Nothing, "", c.Type)
        End Function

        ' The table behind the first FROM: with alias given, the table named or aliased so; else the first one.
        Friend Shared Function FromTable(t As List(Of SqlTok), Optional [alias] As String = Nothing) As String
            Dim f = FindTop(t, "FROM", 0)
            If f < 0 Then Return Nothing
            For k = f + 1 To t.Count - 1
                If t(k).IsName AndAlso (t(k - 1).Eq("FROM") OrElse t(k - 1).Eq("JOIN") OrElse t(k - 1).T = "," OrElse t(k - 1).T = "(") Then
                    Dim a = If(k + 2 < t.Count AndAlso t(k + 1).Eq("AS"), t(k + 2).T, Nothing)
                    If a Is Nothing AndAlso k + 1 < t.Count AndAlso t(k + 1).K = "W"c AndAlso
                        Not "|WHERE|INNER|LEFT|RIGHT|JOIN|ON|GROUP|ORDER|HAVING|".Contains("|" & t(k + 1).T.ToUpperInvariant() & "|") Then a = t(k + 1).T
                    If [alias] Is Nothing OrElse String.Equals([alias], t(k).T, StringComparison.OrdinalIgnoreCase) _
                        OrElse String.Equals([alias], a, StringComparison.OrdinalIgnoreCase) Then Return t(k).T
                End If
            Next
            Return Nothing
        End Function
    End Class

End Namespace
