' Part of the stand-in for Microsoft SQL Server: the TDS tokens a session sends (result sets typed
' as the server types them, DONE, ENVCHANGE, ERROR).
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Partial Friend Class TdsSession
    ''' <summary>
    ''' The column type sent for each result column is chosen here from SQLite's declared type or,
    ''' where none is declared, from the values themselves. SQL Server instead sends each column's
    ''' type as the query defines it.
    ''' </summary>
    Private Enum Kind
        Int4
        Int8
        Numeric
        Float
        Bit
        DateTime
        Text
        Binary
    End Enum

    ''' <summary>
    ''' Every text column is sent with this one fixed collation, whatever the database uses. SQL
    ''' Server sends the column's own collation.
    ''' </summary>
    Private Shared ReadOnly Collation As Byte() = {9, 4, &HD0, 0, &H34}
    Private Shared ReadOnly Day0 As New Date(1900, 1, 1)
    Private Shared ReadOnly IsoForms As String() = {"yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd HH:mm", "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss.FFFFFFF"}

    ' COLMETADATA, the rows, and DONE with the row count.
    Private Sub WriteResult(r As SqliteDataReader)
        Dim n = r.FieldCount
        Dim rows As New List(Of Object())
        While r.Read()
            Dim row(n - 1) As Object
            For i = 0 To n - 1
                row(i) = Cell(r, i)
            Next
            rows.Add(row)
        End While
        Dim kinds(n - 1) As Kind, prec(n - 1), scale(n - 1) As Integer, big(n - 1) As Boolean
        WB(&H81) : W16(n)
        For i = 0 To n - 1
            Dim c = i
            Dim values = rows.Select(Function(x) x(c)).Where(Function(v) v IsNot DBNull.Value).ToList()
            kinds(i) = ColumnKind(r.GetDataTypeName(i), values, prec(i), scale(i))
            big(i) = values.Any(Function(v) If(kinds(c) = Kind.Binary, CType(v, Byte()).Length > 8000, Text(v).Length > 4000))
            W32(0) : W16(1)
            Select Case kinds(i)
                Case Kind.Int4, Kind.Int8 : WB(&H26) : WB(If(kinds(i) = Kind.Int4, 4, 8))
                Case Kind.Numeric : WB(&H6C) : WB(17) : WB(prec(i)) : WB(scale(i))
                Case Kind.Float : WB(&H6D) : WB(8)
                Case Kind.Bit : WB(&H68) : WB(1)
                Case Kind.DateTime : WB(&H6F) : WB(8)
                Case Kind.Text : WB(&HE7) : W16(If(big(i), &HFFFF, 8000)) : WBytes(Collation)
                Case Kind.Binary : WB(&HA5) : W16(If(big(i), &HFFFF, 8000))
            End Select
            Dim name = r.GetName(i)
            If name.Length > 128 Then name = name.Substring(0, 128)
            WB(name.Length) : WBytes(Encoding.Unicode.GetBytes(name))
        Next
        For Each row In rows
            WB(&HD1)
            For i = 0 To n - 1
                WriteValue(kinds(i), scale(i), big(i), row(i))
            Next
        Next
        Done(If(_rpc, &HFF, &HFD), &H11, &HC1, rows.Count)
    End Sub

    ' A value as SQLite gives it; one its declared type cannot read comes back as text.
    Private Shared Function Cell(r As SqliteDataReader, i As Integer) As Object
        Try
            Return r.GetValue(i)
        Catch ex As Exception
            Return r.GetString(i)
        End Try
    End Function

    ' The server's type for a column: from SQLite's declared type, else from the values.
    Private Shared Function ColumnKind(decl As String, values As List(Of Object), ByRef prec As Integer, ByRef scale As Integer) As Kind
        decl = decl.ToLowerInvariant()
        Dim k As Kind
        If decl = "" Then
            If values.Count = 0 Then Return Kind.Text
            If values.All(Function(v) TypeOf v Is Long OrElse TypeOf v Is Integer) Then
                k = Kind.Int4
            ElseIf values.All(Function(v) TypeOf v Is Long OrElse TypeOf v Is Integer OrElse TypeOf v Is Double) Then
                Return Kind.Float
            ElseIf values.All(Function(v) TypeOf v Is String AndAlso Regex.IsMatch(CStr(v), "^\d{4}-\d\d-\d\d( \d\d:\d\d(:\d\d(\.\d+)?)?)?$")) Then
                Return Kind.DateTime
            ElseIf values.All(Function(v) TypeOf v Is Byte()) Then
                Return Kind.Binary
            Else
                Return Kind.Text
            End If
        ElseIf decl.Contains("bigint") Then
            Return Kind.Int8
        ElseIf decl.Contains("int") Then
            k = Kind.Int4
        ElseIf Regex.IsMatch(decl, "numeric|decimal|money") Then
            Dim m = Regex.Match(decl, "\(\s*(\d+)\s*(?:,\s*(\d+))?")
            prec = If(decl.Contains("money"), 19, If(m.Success, Math.Min(CInt(m.Groups(1).Value), 38), 18))
            scale = If(decl.Contains("money"), 4, If(m.Groups(2).Success, CInt(m.Groups(2).Value), If(m.Success, 0, 4)))
            prec = Math.Max(prec, scale + 1)
            Return Kind.Numeric
        ElseIf Regex.IsMatch(decl, "float|real|double") Then
            Return Kind.Float
        ElseIf decl.Contains("bit") OrElse decl.Contains("bool") Then
            Return Kind.Bit
        ElseIf decl.Contains("date") OrElse decl.Contains("time") Then
            Return Kind.DateTime
        ElseIf Regex.IsMatch(decl, "blob|image|binary") Then
            Return Kind.Binary
        Else
            Return Kind.Text
        End If
        ' An integer column holding any value beyond the Int32 range is sent as bigint. SQL Server
        ' keeps the declared int type instead.
        If values.Any(Function(v) Math.Abs(Num(v)) > Integer.MaxValue) Then Return Kind.Int8
        Return k
    End Function

    Private Sub WriteValue(k As Kind, scale As Integer, big As Boolean, v As Object)
        If v Is DBNull.Value OrElse v Is Nothing Then
            If k = Kind.Text OrElse k = Kind.Binary Then
                If big Then W64(-1) Else W16(&HFFFF)
            Else
                WB(0)
            End If
            Return
        End If
        Select Case k
            Case Kind.Int4 : WB(4) : W32(CInt(Math.Round(Num(v))))
            Case Kind.Int8 : WB(8) : W64(CLng(Math.Round(Num(v))))
            Case Kind.Float : WB(8) : WBytes(BitConverter.GetBytes(Num(v)))
            Case Kind.Bit : WB(1) : WB(If(TypeOf v Is Boolean, If(CBool(v), 1, 0), If(Num(v) <> 0, 1, 0)))
            Case Kind.Numeric
                Dim d As Decimal = 0, f As Decimal = 1
                Try
                    ' A value that Convert.ToDecimal rejects is sent as 0. SQL Server would fail
                    ' the conversion with an error.
                    d = Convert.ToDecimal(v, CultureInfo.InvariantCulture)
                Catch ex As Exception
                End Try
                For i = 1 To scale
                    f *= 10D
                Next
                Dim bits = Decimal.GetBits(Decimal.Truncate(Math.Abs(Decimal.Round(d, scale, MidpointRounding.AwayFromZero)) * f))
                WB(17) : WB(If(d < 0, 0, 1)) : W32(bits(0)) : W32(bits(1)) : W32(bits(2)) : W32(0)
            Case Kind.DateTime
                Dim d = ToDate(v)
                Dim ticks = CLng(Math.Round(d.TimeOfDay.Ticks * 3 / 100000.0))
                Dim days = (d.Date - Day0).Days
                If ticks >= 25920000 Then days += 1 : ticks = 0
                WB(8) : W32(days) : W32(CInt(ticks))
            Case Else
                Dim b = If(k = Kind.Binary, CType(v, Byte()), Encoding.Unicode.GetBytes(Text(v)))
                If big Then
                    W64(b.Length)
                    If b.Length > 0 Then W32(b.Length) : WBytes(b)
                    W32(0)
                Else
                    W16(b.Length) : WBytes(b)
                End If
        End Select
    End Sub

    Private Shared Function Num(v As Object) As Double
        Try
            Return Convert.ToDouble(v, CultureInfo.InvariantCulture)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Private Shared Function Text(v As Object) As String
        If TypeOf v Is Date Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss")
        Return Convert.ToString(v, CultureInfo.InvariantCulture)
    End Function

    ' Stored dates are ISO text; a number counts days from 1900 and other text is 1 Jan 1900, as the
    ' server converts them.
    Private Shared Function ToDate(v As Object) As Date
        If TypeOf v Is Date Then Return CDate(v)
        If TypeOf v Is String Then
            Dim s = CStr(v).Trim(), d As Date
            If Not Date.TryParseExact(s, IsoForms, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then
                s = TSqlDialect.DateLiteral(s)
                If s Is Nothing OrElse Not Date.TryParseExact(s, IsoForms, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then d = Day0
            End If
            Return d
        End If
        Return Day0.AddDays(Num(v))
    End Function

    Private Sub WriteError(ex As Exception)
        ' Any error that neither is a TdsError nor matches one of the five SQLite phrases gets
        ' number 50000. SQL Server gives each error its own number.
        Dim msg = ex.Message, number = 50000
        If TypeOf ex Is TdsError Then
            number = CType(ex, TdsError).Number
        Else
            If msg.StartsWith("SQLite error") Then msg = msg.Substring(12).Trim()
            For Each m In {"no such table:208", "no such column:207", "already exists:2714", "duplicate column:2705", "UNIQUE constraint:2627"}
                Dim i = m.LastIndexOf(":"c)
                If msg.Contains(m.Substring(0, i)) Then number = CInt(m.Substring(i + 1)) : Exit For
            Next
        End If
        Dim text = Encoding.Unicode.GetBytes(msg)
        WB(&HAA) : W16(14 + text.Length) : W32(number) : WB(1) : WB(16)
        W16(msg.Length) : WBytes(text) : WB(0) : WB(0) : W32(1)
    End Sub

    Private Sub Done(token As Integer, status As Integer, command As Integer, count As Long)
        WB(token) : W16(status) : W16(command) : W64(count)
    End Sub

    Private Sub EnvText(type As Integer, newValue As String, oldValue As String)
        Env(type, Encoding.Unicode.GetBytes(newValue), newValue.Length, Encoding.Unicode.GetBytes(oldValue), oldValue.Length)
    End Sub

    ' ENVCHANGE: the lengths are in characters for text values, in bytes for binary ones.
    Private Sub Env(type As Integer, newValue As Byte(), newLength As Integer, oldValue As Byte(), oldLength As Integer)
        WB(&HE3) : W16(3 + newValue.Length + oldValue.Length) : WB(type)
        WB(newLength) : WBytes(newValue) : WB(oldLength) : WBytes(oldValue)
    End Sub

    Private Sub WB(b As Integer)
        _out.WriteByte(CByte(b And 255))
    End Sub

    Private Sub W16(v As Integer)
        WB(v) : WB(v >> 8)
    End Sub

    Private Sub W32(v As Integer)
        WBytes(BitConverter.GetBytes(v))
    End Sub

    Private Sub W64(v As Long)
        WBytes(BitConverter.GetBytes(v))
    End Sub

    Private Sub WBytes(b As Byte())
        _out.Write(b, 0, b.Length)
    End Sub
End Class
