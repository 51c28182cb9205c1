' Stand-in for Microsoft SQL Server, its T-SQL dialect: the rewrite of the T-SQL batches the
' program sends into SQLite's dialect (Rewrite), the server functions SQLite lacks (Register) and
' the reading of the program's date strings (DateLiteral). Only the constructs found in src/.

Public Module TSqlDialect
    Private ReadOnly Inv As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture

    ' Kind: w word, q [bracketed] name, s string (Text without quotes), n number, p punctuation,
    ' r raw SQLite text. Pre is the white space before the token.
    Private Class Tok
        Public Kind As Char, Text As String, Pre As String
        Sub New(k As Char, t As String, Optional p As String = " ")
            Kind = k : Text = t : Pre = p
        End Sub
    End Class

    ''' <summary>A T-SQL batch as the program sends it -> SQLite SQL (statements joined by ;).</summary>
    Function Rewrite(tsql As String, currentDb As String) As String
        Dim outp As New List(Of String), cur As New List(Of Tok)
        Dim all = Lex(tsql)
        all.Add(New Tok("p"c, ";"))
        For Each t In all
            If t.Kind = "p"c AndAlso t.Text = ";" Then
                If cur.Count > 0 Then outp.AddRange(Statement(cur, If(currentDb, "")))
                cur = New List(Of Tok)
            Else
                cur.Add(t)
            End If
        Next
        Return String.Join(";" & vbLf, outp)
    End Function

    Private Function Statement(ts As List(Of Tok), db As String) As IEnumerable(Of String)
        Names(ts, db)
        Dim w0 = W(ts, 0), w1 = W(ts, 1)
        If ts.Exists(Function(t) t.Text.Equals("INFORMATION_SCHEMA", StringComparison.OrdinalIgnoreCase)) Then
            ' FrmDataBaseUtilities.CheckIdentity: the identity column of a table, read from SQLite's
            ' schema (identity columns are created as INTEGER PRIMARY KEY AUTOINCREMENT below).
            Dim tn = ts.Last(Function(t) t.Kind = "s"c).Text.Replace("'", "''")
            Return {"select m.name TABLE_NAME,p.name COLUMN_NAME,'" & db.Replace("'", "''") & "' TABLE_CATALOG,'dbo' TABLE_SCHEMA" &
                    " from sqlite_master m,pragma_table_info(m.name) p where m.type='table' and m.name='" & tn &
                    "' collate nocase and p.pk=1 and m.sql like '%autoincrement%'"}
        End If
        If w0 = "truncate" AndAlso w1 = "table" Then
            ts(0).Text = "delete" : ts(1).Text = "from"
        ElseIf w0 = "alter" AndAlso w1 = "table" Then
            Return AlterTable(ts)
        ElseIf w0 = "create" AndAlso w1 = "table" Then
            CreateTable(ts)
        ElseIf w0 = "create" AndAlso ts.Exists(Function(t) t.Kind = "w"c AndAlso t.Text.ToLower() = "index") Then
            CreateIndex(ts)
        ElseIf w0 = "select" Then
            SelectInto(ts)
        ElseIf w0 = "insert" Then
            ' insert into T values (...) without a column list: SQL Server skips the identity column,
            ' which in the program's tables is the first one (Rno), so SQLite gets a NULL for it.
            Dim v = ts.FindIndex(Function(t) t.Kind = "w"c AndAlso t.Text.ToLower() = "values")
            If v > 0 AndAlso ts(v - 1).Text <> ")" AndAlso v + 1 < ts.Count AndAlso ts(v + 1).Text = "(" Then
                ts.InsertRange(v + 2, {New Tok("w"c, "NULL", ""), New Tok("p"c, ",", "")})
            End If
        End If
        Exprs(ts)
        Return {Emit(ts)}
    End Function

    ' ---------------------------------------------------------------- tokens
    Private Function Lex(sql As String) As List(Of Tok)
        Dim r As New List(Of Tok), i = 0, n = sql.Length
        While i < n
            Dim st = i
            While i < n AndAlso Char.IsWhiteSpace(sql(i))
                i += 1
            End While
            If i >= n Then Exit While
            Dim pre = sql.Substring(st, i - st), c = sql(i), j = i + 1
            Dim k As Char = "p"c, t As String = Nothing
            Dim prevName = r.Count > 0 AndAlso (r(r.Count - 1).Kind = "w"c OrElse r(r.Count - 1).Kind = "q"c OrElse r(r.Count - 1).Text = ")")
            If c = "'"c OrElse c = "["c OrElse c = """"c Then
                ' 'string', [name] or "name"; the closing character doubled stands for itself
                Dim close = If(c = "["c, "]"c, c), sb As New System.Text.StringBuilder
                While j < n
                    If sql(j) = close Then
                        If j + 1 < n AndAlso sql(j + 1) = close Then
                            sb.Append(close) : j += 2 : Continue While
                        End If
                        Exit While
                    End If
                    sb.Append(sql(j)) : j += 1
                End While
                j += 1 : t = sb.ToString() : k = If(c = "'"c, "s"c, "q"c)
                ' N'...' (unicode literal) is a plain literal here
                If k = "s"c AndAlso pre = "" AndAlso r.Count > 0 AndAlso r(r.Count - 1).Kind = "w"c AndAlso r(r.Count - 1).Text.ToUpper() = "N" Then
                    pre = r(r.Count - 1).Pre : r.RemoveAt(r.Count - 1)
                End If
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso j < n AndAlso Char.IsDigit(sql(j)) AndAlso Not prevName) Then
                While j < n AndAlso (Char.IsDigit(sql(j)) OrElse sql(j) = "."c)
                    j += 1
                End While
                k = "n"c
            ElseIf Char.IsLetter(c) OrElse "_@#".IndexOf(c) >= 0 Then
                While j < n AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse "_@#$".IndexOf(sql(j)) >= 0)
                    j += 1
                End While
                k = "w"c
            ElseIf j < n AndAlso {"<>", "<=", ">=", "!=", "||"}.Contains(sql.Substring(i, 2)) Then
                j += 1
            End If
            r.Add(New Tok(k, If(t, sql.Substring(i, j - i)), pre))
            i = j
        End While
        Return r
    End Function

    Private Function Emit(ts As List(Of Tok)) As String
        Dim sb As New System.Text.StringBuilder
        For Each t In ts
            Dim s = t.Text, pre = t.Pre
            If t.Kind = "s"c Then s = "'" & s.Replace("'", "''") & "'"
            If t.Kind = "q"c AndAlso Not Rx(s, "^[A-Za-z_][A-Za-z0-9_]*$") Then s = """" & s.Replace("""", """""") & """"
            If pre = "" AndAlso sb.Length > 0 AndAlso s <> "" AndAlso WordCh(sb(sb.Length - 1)) AndAlso WordCh(s(0)) Then pre = " "
            sb.Append(pre).Append(s)
        Next
        Return sb.ToString().Trim()
    End Function

    Private Function Match(s As String, pattern As String) As System.Text.RegularExpressions.Match
        Return System.Text.RegularExpressions.Regex.Match(s, pattern)
    End Function

    Private Function Rx(s As String, pattern As String) As Boolean
        Return Match(s, pattern).Success
    End Function

    Private Function WordCh(c As Char) As Boolean
        Return Char.IsLetterOrDigit(c) OrElse "_@#'""".IndexOf(c) >= 0
    End Function

    ' lower-case text of a word token, "" for anything else or out of range
    Private Function W(ts As List(Of Tok), i As Integer) As String
        Return If(i >= 0 AndAlso i < ts.Count AndAlso ts(i).Kind = "w"c, ts(i).Text.ToLower(), "")
    End Function

    Private Function P(ts As List(Of Tok), i As Integer, s As String) As Boolean
        Return i >= 0 AndAlso i < ts.Count AndAlso ts(i).Kind = "p"c AndAlso ts(i).Text = s
    End Function

    ' index of the ")" closing the "(" at i (the last token if unbalanced)
    Private Function Close(ts As List(Of Tok), i As Integer) As Integer
        Dim d = 0
        For j = i To ts.Count - 1
            If P(ts, j, "(") Then d += 1
            If P(ts, j, ")") Then d -= 1
            If d = 0 Then Return j
        Next
        Return ts.Count - 1
    End Function

    ' index of the "(" opening the ")" at i
    Private Function Open(ts As List(Of Tok), i As Integer) As Integer
        Dim d = 0
        For j = i To 0 Step -1
            If P(ts, j, ")") Then d += 1
            If P(ts, j, "(") Then d -= 1
            If d = 0 Then Return j
        Next
        Return 0
    End Function

    ' index of the "end" closing the "case" at i, or of the "case" opening the "end" at i (dir -1)
    Private Function CaseEnd(ts As List(Of Tok), i As Integer, dir As Integer) As Integer
        Dim d = 0, j = i
        While j >= 0 AndAlso j < ts.Count
            If W(ts, j) = "case" Then d += dir
            If W(ts, j) = "end" Then d -= dir
            If d = 0 Then Return j
            j += dir
        End While
        Return Math.Max(0, Math.Min(ts.Count - 1, j - dir))
    End Function

    ' the tokens a..b split at commas outside parentheses
    Private Function SplitTop(ts As List(Of Tok), a As Integer, b As Integer) As List(Of List(Of Tok))
        Dim r As New List(Of List(Of Tok)) From {New List(Of Tok)}, d = 0
        For i = a To b
            If P(ts, i, "(") Then d += 1
            If P(ts, i, ")") Then d -= 1
            If d = 0 AndAlso P(ts, i, ",") Then
                r.Add(New List(Of Tok))
            Else
                r(r.Count - 1).Add(ts(i))
            End If
        Next
        Return r
    End Function

    ' ---------------------------------------------------------------- names and hints
    ' X.dbo.T and X..T -> X.T (T alone when X is the current database), dbo.T -> T, a linked
    ' server's S.X.dbo.T -> "S.X".T (its database X kept here as the database named S.X),
    ' the table hints with (nolock) and with (updlock[, holdlock]) dropped (SQLite lets one transaction
    ' write at a time), collate <server collation> -> collate nocase.
    Private Sub Names(ts As List(Of Tok), db As String)
        Dim ci = StringComparison.OrdinalIgnoreCase
        Dim i = 0
        While i < ts.Count
            If W(ts, i) = "with" AndAlso P(ts, i + 1, "(") AndAlso {"nolock", "updlock", "holdlock"}.Contains(W(ts, i + 2)) Then
                Dim e = i + 2
                While e < ts.Count - 1 AndAlso Not P(ts, e, ")") : e += 1 : End While
                ts.RemoveRange(i, e - i + 1) : Continue While
            End If
            If W(ts, i) = "collate" AndAlso i + 1 < ts.Count Then ts(i + 1).Text = "nocase"
            If ts(i).Kind = "w"c OrElse ts(i).Kind = "q"c Then
                Dim parts As New List(Of Tok) From {ts(i)}, j = i
                While P(ts, j + 1, ".")
                    If j + 2 < ts.Count AndAlso (ts(j + 2).Kind = "w"c OrElse ts(j + 2).Kind = "q"c) Then
                        parts.Add(ts(j + 2)) : j += 2
                    ElseIf P(ts, j + 2, ".") Then
                        parts.Add(Nothing) : j += 1
                    Else
                        Exit While
                    End If
                End While
                Dim n = parts.Count, keep As List(Of Tok) = Nothing
                If n >= 3 AndAlso (parts(n - 2) Is Nothing OrElse parts(n - 2).Text.Equals("dbo", ci)) Then
                    keep = parts.Take(n - 2).Where(Function(t) t IsNot Nothing).Concat({parts(n - 1)}).ToList()
                    If keep.Count = 3 Then keep = New List(Of Tok) From {New Tok("q"c, keep(0).Text & "." & keep(1).Text), keep(2)}
                    If n = 3 AndAlso parts(0).Text.Equals(db, ci) Then keep.RemoveAt(0)
                ElseIf n = 2 AndAlso parts(0).Text.Equals("dbo", ci) Then
                    keep = New List(Of Tok) From {parts(1)}
                End If
                If keep IsNot Nothing Then
                    Dim rep As New List(Of Tok)
                    For Each t In keep
                        If rep.Count > 0 Then rep.Add(New Tok("p"c, ".", ""))
                        rep.Add(New Tok(t.Kind, t.Text, If(rep.Count = 0, ts(i).Pre, "")))
                    Next
                    ts.RemoveRange(i, j - i + 1) : ts.InsertRange(i, rep)
                    j = i + rep.Count - 1
                End If
                i = j
            End If
            i += 1
        End While
    End Sub

    ' ---------------------------------------------------------------- schema statements
    ' a column definition: int identity(1,1) -> INTEGER PRIMARY KEY AUTOINCREMENT; other declared
    ' types stay as written (the protocol side types result columns from them); text columns
    ' compare case-insensitively as on the server.
    Private Function ColDef(p As List(Of Tok), ByRef ident As Boolean) As String
        ident = p.Exists(Function(t) t.Kind = "w"c AndAlso t.Text.ToLower() = "identity")
        If ident Then Return Emit(p.GetRange(0, 1)) & " INTEGER PRIMARY KEY AUTOINCREMENT"
        Dim s = Emit(p)
        If Rx(W(p, 1), "^n?(var)?char$") Then s &= " COLLATE NOCASE"
        Return s
    End Function

    Private Sub CreateTable(ts As List(Of Tok))
        Dim o = ts.FindIndex(Function(t) t.Kind = "p"c AndAlso t.Text = "(")
        If o < 0 Then Return
        Dim c = Close(ts, o), ident As Boolean
        Dim defs = SplitTop(ts, o + 1, c - 1).Select(Function(d) ColDef(d, ident)).ToList()
        ts.RemoveRange(o + 1, c - o - 1)
        ts.Insert(o + 1, New Tok("r"c, String.Join(", ", defs), ""))
    End Sub

    ' alter table T add a int[, b ...] | alter column c type | drop column c
    Private Function AlterTable(ts As List(Of Tok)) As IEnumerable(Of String)
        Dim k = 2
        While k < ts.Count AndAlso Not {"add", "alter", "drop"}.Contains(W(ts, k))
            k += 1
        End While
        If k >= ts.Count - 1 Then Return {Emit(ts)}
        Dim tbl = Emit(ts.GetRange(2, k - 2))
        If W(ts, k) = "alter" Then
            ' SQLite columns take any value: the new type needs no change; the statement still
            ' fails, as on the server, when the table or the column does not exist.
            Dim c = If(W(ts, k + 1) = "column", k + 2, k + 1)
            Return {"select " & Emit(ts.GetRange(c, 1)) & " from " & tbl & " limit 0"}
        End If
        If W(ts, k) = "drop" Then Return {Emit(ts)}
        Dim r As New List(Of String)
        For Each part In SplitTop(ts, k + 1, ts.Count - 1)
            Dim ident As Boolean, d = ColDef(part, ident)
            If ident Then
                ' SQLite cannot add a key column: a plain one, numbered like the existing rows
                d = Emit(part.GetRange(0, 1))
                r.Add("alter table " & tbl & " add column " & d & " INTEGER")
                r.Add("update " & tbl & " set " & d & "=rowid")
            Else
                r.Add("alter table " & tbl & " add column " & d)
            End If
        Next
        Return r
    End Function

    ' create [unique] [clustered|nonclustered] index I on [X.]T (cols): SQLite names the database
    ' on the index, not on the table
    Private Sub CreateIndex(ts As List(Of Tok))
        ts.RemoveAll(Function(t) t.Kind = "w"c AndAlso (t.Text.ToLower() = "clustered" OrElse t.Text.ToLower() = "nonclustered"))
        Dim x = ts.FindIndex(Function(t) t.Kind = "w"c AndAlso t.Text.ToLower() = "index")
        Dim o = ts.FindIndex(Function(t) t.Kind = "w"c AndAlso t.Text.ToLower() = "on")
        If o > x AndAlso P(ts, o + 2, ".") Then
            Dim sch = ts(o + 1), dot = ts(o + 2)
            ts.RemoveRange(o + 1, 2)
            ts(o + 1).Pre = " "
            ts.InsertRange(x + 1, {New Tok(sch.Kind, sch.Text, " "), dot})
            ts(x + 3).Pre = ""
        End If
    End Sub

    ' select ... into T from ... -> create table T as select ... from ...
    Private Sub SelectInto(ts As List(Of Tok))
        Dim d = 0
        For i = 0 To ts.Count - 1
            If P(ts, i, "(") Then d += 1
            If P(ts, i, ")") Then d -= 1
            If d = 0 AndAlso W(ts, i) = "from" Then Return
            If d = 0 AndAlso W(ts, i) = "into" AndAlso i + 1 < ts.Count Then
                Dim e = If(P(ts, i + 2, "."), i + 3, i + 1)
                Dim name = ts.GetRange(i + 1, e - i)
                ts.RemoveRange(i, e - i + 1)
                name(0).Pre = " "
                ts.InsertRange(0, {New Tok("w"c, "create", ""), New Tok("w"c, "table")})
                ts.InsertRange(2, name)
                ts.Insert(2 + name.Count, New Tok("w"c, "as"))
                ts(3 + name.Count).Pre = " "
                Return
            End If
        Next
    End Sub

    ' ---------------------------------------------------------------- expressions
    Private ReadOnly NotFuncs As String() = {"select", "then", "else", "when", "and", "or", "not", "in", "on", "where",
                                             "as", "by", "from", "exists", "values", "like", "between", "is", "case"}

    Private Function IsCall(ts As List(Of Tok), i As Integer) As Boolean
        Return ts(i).Kind = "w"c AndAlso P(ts, i + 1, "(") AndAlso Not NotFuncs.Contains(W(ts, i))
    End Function

    ' last index of the operand starting at i
    Private Function OperandEnd(ts As List(Of Tok), i As Integer) As Integer
        If P(ts, i, "(") Then Return Close(ts, i)
        If W(ts, i) = "case" Then Return CaseEnd(ts, i, 1)
        If IsCall(ts, i) Then Return Close(ts, i + 1)
        Return i
    End Function

    ' first index of the operand ending at i
    Private Function OperandStart(ts As List(Of Tok), i As Integer) As Integer
        If P(ts, i, ")") Then
            Dim o = Open(ts, i)
            Return If(o > 0 AndAlso IsCall(ts, o - 1), o - 1, o)
        End If
        If W(ts, i) = "end" Then Return CaseEnd(ts, i, -1)
        Return i
    End Function

    ' True when the operand a..b gives a string: this decides where + joins strings
    Private Function Stringy(ts As List(Of Tok), a As Integer, b As Integer) As Boolean
        If a > b OrElse a < 0 OrElse b >= ts.Count Then Return False
        If a = b Then Return ts(a).Kind = "s"c
        If P(ts, a, "(") Then Return ExprStringy(ts, a + 1, b - 1)
        If W(ts, a) = "case" Then
            ' the then/else branches
            Dim d = 0, i = a + 1
            While i < b
                If P(ts, i, "(") OrElse W(ts, i) = "case" Then d += 1
                If P(ts, i, ")") OrElse W(ts, i) = "end" Then d -= 1
                If d = 0 AndAlso (W(ts, i) = "then" OrElse W(ts, i) = "else") Then
                    Dim e = i + 1
                    While e < b AndAlso Not (W(ts, e) = "when" OrElse W(ts, e) = "else")
                        e = OperandEnd(ts, e) + 1
                    End While
                    If ExprStringy(ts, i + 1, e - 1) Then Return True
                    i = e - 1
                End If
                i += 1
            End While
            Return False
        End If
        If Not IsCall(ts, a) Then Return False
        Dim args = SplitTop(ts, a + 2, b - 1)
        Select Case W(ts, a)
            Case "isnull", "coalesce"
                Return args.Any(Function(x) ExprStringy(x, 0, x.Count - 1))
            Case "cast"
                Dim x = args(0), k = x.FindLastIndex(Function(t) t.Kind = "w"c AndAlso t.Text.ToLower() = "as")
                Return Rx(W(x, k + 1), "^n?(var)?char")
            Case "convert"
                Return Rx(W(args(0), 0), "^n?(var)?char")
            Case "ltrim", "rtrim", "right", "left", "upper", "lower", "substring", "replace"
                Return True
        End Select
        Return False
    End Function

    ' True when any operand of the expression a..b gives a string (for a subquery: its first column)
    Private Function ExprStringy(ts As List(Of Tok), a As Integer, b As Integer) As Boolean
        If W(ts, a) = "select" Then
            a += 1
            If W(ts, a) = "top" Then a += 2
            Dim e = a
            While e <= b AndAlso Not (P(ts, e, ",") OrElse W(ts, e) = "from")
                e = OperandEnd(ts, e) + 1
            End While
            b = e - 1
        End If
        Dim i = a
        While i <= b
            Dim e = OperandEnd(ts, i)
            If Stringy(ts, i, e) Then Return True
            i = e + 1
        End While
        Return False
    End Function

    Private Sub Exprs(ts As List(Of Tok))
        ' + joining strings -> ||
        For i = 1 To ts.Count - 2
            Dim le = If(W(ts, i - 2) = "collate", i - 3, i - 1)
            If P(ts, i, "+") AndAlso le >= 0 AndAlso (Stringy(ts, OperandStart(ts, le), le) OrElse Stringy(ts, i + 1, OperandEnd(ts, i + 1))) Then ts(i).Text = "||"
        Next
        ' functions
        For i = ts.Count - 2 To 0 Step -1
            If Not IsCall(ts, i) Then Continue For
            Select Case W(ts, i)
                Case "isnull"
                    ts(i).Text = "ifnull"
                    ' a text result keeps the server's case-insensitive comparison
                    Dim c = Close(ts, i + 1)
                    If ts(c - 1).Kind = "s"c AndAlso P(ts, c - 2, ",") Then ts.InsertRange(c + 1, {New Tok("w"c, "collate"), New Tok("w"c, "nocase")})
                Case "convert"
                    ' convert(type, x[, style]) -> tsconvert('type', x[, style])
                    ts(i).Text = "tsconvert"
                    Dim e = i + 2
                    While e < ts.Count AndAlso Not P(ts, e, ",")
                        e = OperandEnd(ts, e) + 1
                    End While
                    Dim typ = Emit(ts.GetRange(i + 2, e - i - 2))
                    ts.RemoveRange(i + 2, e - i - 2)
                    ts.Insert(i + 2, New Tok("s"c, typ, ""))
                Case "right"
                    ts(i).Text = "tsright"
            End Select
        Next
        ' [select [distinct]] top n -> limit n at the end of that select
        For i = ts.Count - 2 To 1 Step -1
            If W(ts, i) <> "top" OrElse ts(i + 1).Kind <> "n"c Then Continue For
            Dim s = If(W(ts, i - 1) = "distinct", i - 2, i - 1)
            If W(ts, s) <> "select" Then Continue For
            Dim n = ts(i + 1).Text, d = 0, e = i + 2, compound = False
            ts.RemoveRange(i, 2)
            For e = i To ts.Count - 1
                If P(ts, e, "(") Then d += 1
                If P(ts, e, ")") Then d -= 1
                If d < 0 Then Exit For
                If d = 0 AndAlso {"union", "except", "intersect"}.Contains(W(ts, e)) Then compound = True : Exit For
            Next
            ts.InsertRange(e, {New Tok("w"c, "limit"), New Tok("n"c, n)})
            If compound Then
                ' a select inside a union keeps its own limit inside a subquery
                ts.Insert(e + 2, New Tok("p"c, ")"))
                ts.InsertRange(s, {New Tok("w"c, "select", ts(s).Pre), New Tok("p"c, "*"), New Tok("w"c, "from"), New Tok("p"c, "(")})
                ts(s + 4).Pre = ""
            End If
        Next
        ' the program's date strings -> ISO, so they store and compare as dates
        For Each t In ts
            If t.Kind = "s"c Then t.Text = If(DateLiteral(t.Text), t.Text)
        Next
    End Sub

    ' ---------------------------------------------------------------- dates
    Private ReadOnly Months As String() = {"jan", "feb", "mar", "apr", "may", "jun", "jul", "aug", "sep", "oct", "nov", "dec"}

    ''' <summary>
    ''' ISO 'yyyy-MM-dd HH:mm:ss' when s is a date or time string as the program writes them
    ''' ('05/Apr/2024', '05/April/2024', '05/Apr/2024 10:15:00 AM', '2024-04-05 10:15:00', and a
    ''' time alone such as '9:5:3', which the server stores on 1900-01-01), else Nothing.
    ''' </summary>
    Function DateLiteral(s As String) As String
        If s Is Nothing Then Return Nothing
        s = s.Trim()
        Dim y = 1900, mo = 1, d = 1, h = 0, mi = 0, se = 0, ampm = ""
        Dim m = Match(s, "^(\d{1,2})[/ -]([A-Za-z]{3,9})[/ -](\d{4}|\d{2})(?:\s+(\d{1,2}):(\d{1,2})(?::(\d{1,2}))?(?:\.\d+)?\s*([AaPp][Mm])?)?$")
        If m.Success Then
            Dim name = m.Groups(2).Value.ToLower()
            mo = Array.IndexOf(Months, name.Substring(0, 3)) + 1
            If mo = 0 OrElse Not (Inv.DateTimeFormat.GetMonthName(mo).ToLower().StartsWith(name) OrElse name = "sept") Then Return Nothing
            d = CInt(m.Groups(1).Value) : y = CInt(m.Groups(3).Value)
            If y < 100 Then y += If(y < 50, 2000, 1900)
            ampm = m.Groups(7).Value.ToUpper()
        Else
            m = Match(s, "^(\d{4})-(\d{1,2})-(\d{1,2})(?:[ T](\d{1,2}):(\d{1,2})(?::(\d{1,2}))?(?:\.\d+)?)?$")
            If m.Success Then
                y = CInt(m.Groups(1).Value) : mo = CInt(m.Groups(2).Value) : d = CInt(m.Groups(3).Value)
            Else
                m = Match(s, "^()()()(\d{1,2}):(\d{1,2}):(\d{1,2})$")
                If Not m.Success Then Return Nothing
            End If
        End If
        If m.Groups(4).Success Then h = CInt(m.Groups(4).Value) : mi = CInt(m.Groups(5).Value)
        If m.Groups(6).Success Then se = CInt(m.Groups(6).Value)
        If ampm = "PM" AndAlso h < 12 Then h += 12
        If ampm = "AM" AndAlso h = 12 Then h = 0
        Try
            Return New DateTime(y, mo, d, h, mi, se).ToString("yyyy-MM-dd HH:mm:ss", Inv)
        Catch ex As ArgumentOutOfRangeException
            Return Nothing
        End Try
    End Function

    ' ---------------------------------------------------------------- server functions
    Private registered As Boolean
    Private ReadOnly Bound As New System.Runtime.CompilerServices.ConditionalWeakTable(Of Mono.Data.Sqlite.SqliteConnection, Object)

    ''' <summary>Adds getdate, tsconvert, tsright and floor to a connection.</summary>
    Sub Register(con As Mono.Data.Sqlite.SqliteConnection)
        SyncLock Bound
            If Not registered Then
                For Each t In {GetType(FnGetDate), GetType(FnConvert), GetType(FnRight), GetType(FnFloor)}
                    Mono.Data.Sqlite.SqliteFunction.RegisterFunction(t)
                Next
                registered = True
            End If
            ' registered functions reach connections opened afterwards; one already open gets
            ' them bound here, kept alive as long as the connection
            If con.State = System.Data.ConnectionState.Open Then
                Dim base = GetType(Mono.Data.Sqlite.SqliteConnection).GetField("_sql", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance).GetValue(con)
                Dim fns = GetType(Mono.Data.Sqlite.SqliteFunction).GetMethod("BindFunctions", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).Invoke(Nothing, {base})
                Bound.Remove(con)
                Bound.Add(con, fns)
            End If
        End SyncLock
    End Sub

    Private Function IsNull(v As Object) As Boolean
        Return v Is Nothing OrElse TypeOf v Is DBNull
    End Function

    ' getdate(): the machine's own local date and time
    <Mono.Data.Sqlite.SqliteFunction(Name:="getdate", Arguments:=0, FuncType:=Mono.Data.Sqlite.FunctionType.Scalar)>
    Friend Class FnGetDate
        Inherits Mono.Data.Sqlite.SqliteFunction
        Public Overrides Function Invoke(a() As Object) As Object
            Return DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", Inv)
        End Function
    End Class

    ' tsconvert('varchar(n)', x[, style]): style 103 dd/mm/yyyy, style 100 'Apr  5 2024 10:15AM'
    <Mono.Data.Sqlite.SqliteFunction(Name:="tsconvert", Arguments:=-1, FuncType:=Mono.Data.Sqlite.FunctionType.Scalar)>
    Friend Class FnConvert
        Inherits Mono.Data.Sqlite.SqliteFunction
        Public Overrides Function Invoke(a() As Object) As Object
            If a.Length < 2 OrElse IsNull(a(1)) Then Return DBNull.Value
            Dim typ = CStr(a(0)).ToLower(), s = Convert.ToString(a(1), Inv)
            If Not typ.Contains("char") Then Return a(1)
            Dim style = If(a.Length > 2 AndAlso Not IsNull(a(2)), Convert.ToInt32(a(2)), 0)
            Dim iso = DateLiteral(s)
            If iso IsNot Nothing AndAlso (style = 103 OrElse style = 100) Then
                Dim dt = DateTime.ParseExact(iso, "yyyy-MM-dd HH:mm:ss", Inv)
                s = If(style = 103, dt.ToString("dd/MM/yyyy", Inv),
                       String.Format(Inv, "{0} {1,2} {2} {3,2}:{4:00}{5}", dt.ToString("MMM", Inv), dt.Day, dt.Year,
                                     If(dt.Hour Mod 12 = 0, 12, dt.Hour Mod 12), dt.Minute, If(dt.Hour < 12, "AM", "PM")))
            End If
            Dim n = Match(typ, "\((\d+)\)"), len = If(n.Success, CInt(n.Groups(1).Value), 30)
            Return If(s.Length > len, s.Substring(0, len), s)
        End Function
    End Class

    <Mono.Data.Sqlite.SqliteFunction(Name:="tsright", Arguments:=2, FuncType:=Mono.Data.Sqlite.FunctionType.Scalar)>
    Friend Class FnRight
        Inherits Mono.Data.Sqlite.SqliteFunction
        Public Overrides Function Invoke(a() As Object) As Object
            If IsNull(a(0)) OrElse IsNull(a(1)) Then Return DBNull.Value
            Dim s = Convert.ToString(a(0), Inv), n = Math.Max(0, Convert.ToInt32(a(1)))
            Return If(n >= s.Length, s, s.Substring(s.Length - n))
        End Function
    End Class

    <Mono.Data.Sqlite.SqliteFunction(Name:="floor", Arguments:=1, FuncType:=Mono.Data.Sqlite.FunctionType.Scalar)>
    Friend Class FnFloor
        Inherits Mono.Data.Sqlite.SqliteFunction
        Public Overrides Function Invoke(a() As Object) As Object
            If IsNull(a(0)) Then Return DBNull.Value
            Return Math.Floor(Convert.ToDouble(a(0), Inv))
        End Function
    End Class
End Module
