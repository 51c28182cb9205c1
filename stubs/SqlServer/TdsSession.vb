' Part of the stand-in for Microsoft SQL Server: one client connection speaking TDS 7.4
' (pre-login, login, SQL batches, sp_executesql calls, transaction requests, attention).
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Partial Friend Class TdsSession
    Private ReadOnly _srv As TdsServer
    Private ReadOnly _client As TcpClient
    Private ReadOnly _net As NetworkStream
    Private ReadOnly _out As New MemoryStream
    Private ReadOnly _attached As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Private _con As SqliteConnection
    Private _loginDb As String = "master"
    Private _packetSize As Integer = 4096
    Private _tran As Long, _tranCount As Long
    Private _wrote As Boolean ' the open transaction has changed rows
    Private _rpc As Boolean
    Friend ReadOnly Spid As Integer
    Friend Db As String = "master", Host As String = "", App As String = ""

    Friend Sub New(srv As TdsServer, client As TcpClient, spid As Integer)
        _srv = srv
        _client = client
        _net = client.GetStream()
        Me.Spid = spid
    End Sub

    Friend Sub Close()
        _client.Close()
    End Sub

    Friend Sub Run()
        Try
            Do
                Dim type, status As Integer
                Dim m = ReadMessage(type, status)
                If m Is Nothing Then Exit Do
                If (status And &H18) <> 0 Then ResetSession((status And 8) <> 0)
                Select Case type
                    Case 18 : PreLogin()
                    Case 16 : Login(m)
                    Case 1 : Execute(Encoding.Unicode.GetString(m, Headers(m), m.Length - Headers(m)), Nothing, Nothing)
                    Case 3 : Rpc(m)
                    Case 14 : TransactionRequest(m)
                    ' In SQL Server, attention cancels a running request. Here requests run one at
                    ' a time on this thread, so the flagged DONE only acknowledges it and nothing
                    ' is stopped.
                    Case 6 : Done(&HFD, &H20, 0, 0)
                End Select
                Flush()
            Loop
        Catch ex As Exception
        Finally
            If _con IsNot Nothing Then _con.Dispose()
            _client.Close()
            SyncLock _srv.Sessions
                _srv.Sessions.Remove(Me)
            End SyncLock
        End Try
    End Sub

    ' One client message: the bodies of its packets up to the one marked end of message.
    Private Function ReadMessage(ByRef type As Integer, ByRef status As Integer) As Byte()
        Dim body As New MemoryStream
        Dim h(7) As Byte, first = True
        Do
            If Not ReadFully(h) Then Return Nothing
            If first Then type = h(0) : status = h(1) : first = False
            Dim b(h(2) * 256 + h(3) - 9) As Byte
            If Not ReadFully(b) Then Return Nothing
            body.Write(b, 0, b.Length)
            If (h(1) And 1) <> 0 Then Return body.ToArray()
        Loop
    End Function

    Private Function ReadFully(b As Byte()) As Boolean
        Dim got = 0
        While got < b.Length
            Dim n = _net.Read(b, got, b.Length - got)
            If n <= 0 Then Return False
            got += n
        End While
        Return True
    End Function

    ' Sends what the request wrote, cut into packets of the agreed size.
    Private Sub Flush()
        Dim data = _out.ToArray()
        _out.SetLength(0)
        Dim pos = 0, id = 1
        Do
            Dim n = Math.Min(_packetSize - 8, data.Length - pos)
            Dim last = pos + n >= data.Length
            Dim h As Byte() = {4, CByte(If(last, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And 255), CByte(Spid >> 8), CByte(Spid And 255), CByte(id And 255), 0}
            _net.Write(h, 0, 8)
            _net.Write(data, pos, n)
            pos += n : id += 1
        Loop Until pos >= data.Length
    End Sub

    ' Where a request's text starts: after ALL_HEADERS (their total length comes first).
    Private Shared Function Headers(m As Byte()) As Integer
        Return BitConverter.ToInt32(m, 0)
    End Function

    ' Options VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS (off).
    Private Sub PreLogin()
        WBytes(New Byte() {0, 0, 26, 0, 6, 1, 0, 32, 0, 1, 2, 0, 33, 0, 1, 3, 0, 34, 0, 0, 4, 0, 34, 0, 1, &HFF,
                           12, 0, 7, &HD0, 0, 0, 2, 0, 0})
    End Sub

    Private Sub Login(m As Byte())
        Dim size = BitConverter.ToInt32(m, 8)
        Host = LoginText(m, 36)
        App = LoginText(m, 48)
        Dim name = LoginText(m, 68)
        Try
            ' SQL Server rejects a login to a missing database with error 4060, but this stub
            ' creates the file, running its script if one is set. The user name and password are
            ' never checked.
            UseDb(If(name = "", "master", name))
        Catch ex As Exception
            WriteError(New TdsError(4060, "Cannot open database """ & name & """ requested by the login. " & ex.Message))
            Done(&HFD, 2, 0, 0)
            Return
        End Try
        _loginDb = Db
        Env(7, New Byte() {9, 4, &HD0, 0, &H34}, 5, New Byte() {}, 0)
        Dim prog = Encoding.Unicode.GetBytes("SqlServer")
        WB(&HAD) : W16(10 + prog.Length) : WB(1) : WBytes(New Byte() {&H74, 0, 0, 4})
        WB(prog.Length \ 2) : WBytes(prog) : WBytes(New Byte() {12, 0, 7, &HD0})
        If size >= 512 Then
            EnvText(4, size.ToString(), _packetSize.ToString())
            _packetSize = size
        End If
        Done(&HFD, 0, 0, 0)
    End Sub

    Private Shared Function LoginText(m As Byte(), at As Integer) As String
        Return Encoding.Unicode.GetString(m, BitConverter.ToUInt16(m, at), BitConverter.ToUInt16(m, at + 2) * 2)
    End Function

    ' Makes NAME the session's database (a new file on first use).
    Private Sub UseDb(name As String)
        Dim con = _srv.OpenDb(name)
        If _con IsNot Nothing Then _con.Dispose()
        _con = con
        _attached.Clear()
        _tran = 0
        Dim old = Db
        Db = name
        EnvText(1, name, old)
    End Sub

    ' A connection taken again from the client's pool: the login's database, and no open transaction
    ' unless the client asks to keep it.
    Private Sub ResetSession(endTran As Boolean)
        If endTran AndAlso _tran <> 0 Then
            Try
                TdsServer.Exec(_con, "ROLLBACK")
            Catch ex As Exception
            End Try
            _tran = 0
        End If
        ' SQL Server's reset also drops temp tables and restores SET options. Here only the
        ' database and the transaction are reset, and temp tables stay unless the database
        ' changes.
        If _con IsNot Nothing AndAlso Not Db.Equals(_loginDb, StringComparison.OrdinalIgnoreCase) Then UseDb(_loginDb)
    End Sub

    ' RPC: sp_executesql (by name or ProcID 10) with @stmt, @params and the values.
    Private Sub Rpc(m As Byte())
        Dim tsql As String = Nothing, values As New List(Of KeyValuePair(Of String, Object)), failure As Exception = Nothing
        _rpc = True
        Try
            Dim p = Headers(m)
            Dim n As Integer = BitConverter.ToUInt16(m, p)
            Dim proc = "sp_executesql"
            If n = &HFFFF Then
                If BitConverter.ToUInt16(m, p + 2) <> 10 Then proc = "#" & BitConverter.ToUInt16(m, p + 2)
                p += 4
            Else
                proc = Encoding.Unicode.GetString(m, p + 2, n * 2)
                p += 2 + n * 2
            End If
            ' Other procedure names or ProcIDs, which SQL Server would run, end here with error
            ' 2812.
            If Not proc.EndsWith("sp_executesql", StringComparison.OrdinalIgnoreCase) Then Throw New TdsError(2812, "Could not find stored procedure '" & proc & "'.")
            p += 2
            While p < m.Length AndAlso m(p) <> &H80 AndAlso m(p) <> &HFF
                Dim pname = Encoding.Unicode.GetString(m, p + 1, m(p) * 2)
                p += 2 + m(p) * 2
                values.Add(New KeyValuePair(Of String, Object)(pname, ReadValue(m, p)))
            End While
            tsql = CStr(values(0).Value)
            values.RemoveRange(0, Math.Min(2, values.Count))
        Catch ex As Exception
            failure = ex
        End Try
        Execute(tsql, values, failure)
        _rpc = False
    End Sub

    ' Transaction manager request: begin (5), commit (7), rollback (8).
    Private Sub TransactionRequest(m As Byte())
        Dim kind = BitConverter.ToUInt16(m, Headers(m)), status = 0
        Try
            Select Case kind
                Case 5
                    ' SQLite attaches no database inside a transaction, so the others come in now.
                    For Each name In _srv.DatabaseNames()
                        If _attached.Count < 9 Then Attach(name)
                    Next
                    ' The isolation level and name sent with the begin request are not read, and
                    ' each transaction is a plain SQLite BEGIN.
                    TdsServer.Exec(_con, "BEGIN")
                    _wrote = False
                    _tranCount += 1
                    _tran = (CLng(Spid) << 32) Or _tranCount
                    Env(8, BitConverter.GetBytes(_tran), 8, New Byte() {}, 0)
                Case 7, 8
                    If kind = 7 Then
                        TdsServer.Exec(_con, "COMMIT")
                    Else
                        Try
                            TdsServer.Exec(_con, "ROLLBACK")
                        Catch ex As SqliteException
                            ' SQLite may have rolled back already on the statement's error.
                        End Try
                    End If
                    Env(If(kind = 7, 9, 10), New Byte() {}, 0, BitConverter.GetBytes(_tran), 8)
                    _tran = 0
                Case Else
                    ' Save points and the other requests that SQL Server accepts fail here with
                    ' error 50000.
                    Throw New TdsError(50000, "Transaction request " & kind & " is not supported.")
            End Select
        Catch ex As Exception
            WriteError(ex)
            status = 2
        End Try
        Done(&HFD, status, 0, 0)
    End Sub

    ' Runs one batch: `use X` first, then the admin statements, else the rewritten SQL on SQLite.
    Private Sub Execute(tsql As String, values As List(Of KeyValuePair(Of String, Object)), failure As Exception)
        Dim status = 0, count As Long = -1
        Try
            If failure IsNot Nothing Then Throw failure
            Dim u = Regex.Match(tsql, "^\s*use\s+" & NamePattern & "\s*;?", RegexOptions.IgnoreCase)
            If u.Success Then
                UseDb(DbName(u))
                tsql = tsql.Substring(u.Length)
            End If
            If tsql.Trim() <> "" AndAlso Not Admin(tsql) Then
                tsql = PrepareCatalog(tsql)
                Dim bare = Regex.Replace(tsql, "'(?:[^']|'')*'", "''")
                For Each m As Match In Regex.Matches(bare, "(?:(?:\[([^\]]+)\]|\b([A-Za-z_][\w$#@]*))\s*\.\s*(?=[\[\w][^.]*\.\s*\[?dbo\]?\s*\.))?(?:\[([^\]]+)\]|\b([A-Za-z_][\w$#@]*))\s*\.\s*(?:\[?dbo\]?\s*)?\.\s*[\[\w]", RegexOptions.IgnoreCase)
                    Attach(If(m.Groups(1).Success OrElse m.Groups(2).Success, DbName(m) & ".", "") & m.Groups(3).Value & m.Groups(4).Value)
                Next
                ' with (nolock) reads rows not yet committed: on the connection of a transaction that changed rows.
                Dim owner As TdsSession = Nothing
                If Regex.IsMatch(tsql, "with\s*\(\s*nolock\s*\)", RegexOptions.IgnoreCase) Then
                    SyncLock _srv.Sessions
                        owner = _srv.Sessions.FirstOrDefault(Function(s) s IsNot Me AndAlso s._tran <> 0 AndAlso s._wrote)
                    End SyncLock
                End If
                count = If(owner Is Nothing, Run(TSqlDialect.Rewrite(tsql, Db), values), Run(TSqlDialect.Rewrite(tsql, owner.Db), values, owner._con))
                If count > 0 AndAlso _tran <> 0 Then _wrote = True
            End If
        Catch ex As Exception
            WriteError(ex)
            status = 2
            count = -1
        End Try
        ' The whole batch gets one DONE with its total of changed rows, whereas SQL Server sends
        ' one for each statement.
        If count >= 0 Then status = status Or &H10
        If _rpc Then
            If count >= 0 Then Done(&HFF, &H11, &HC3, count)
            WB(&H79) : W32(0)
            Done(&HFE, status And 2, 0, 0)
        Else
            Done(&HFD, status, If(count >= 0, &HC3, 0), Math.Max(count, 0))
        End If
    End Sub

    ' Attaches another database under its own name for X.dbo.T / X..T.
    Private Sub Attach(name As String)
        If name.Equals(Db, StringComparison.OrdinalIgnoreCase) OrElse _attached.Contains(name) OrElse
           name.Equals("temp", StringComparison.OrdinalIgnoreCase) OrElse name.Equals("main", StringComparison.OrdinalIgnoreCase) Then Return
        If Not File.Exists(_srv.DbFile(name)) Then _srv.OpenDb(name).Dispose()
        TdsServer.Exec(_con, "ATTACH DATABASE @p0 AS """ & name.Replace("""", """""") & """", _srv.DbFile(name))
        _attached.Add(name)
    End Sub

    ' Runs SQLite SQL, sending its result sets; gives the rows changed when it inserts, updates or
    ' deletes, else -1.
    Private Function Run(sql As String, values As List(Of KeyValuePair(Of String, Object)), Optional con As SqliteConnection = Nothing) As Long
        Dim before = TotalChanges()
        Using cmd = If(con, _con).CreateCommand()
            cmd.CommandText = sql
            If values IsNot Nothing Then
                For Each v In values
                    cmd.Parameters.Add(New SqliteParameter(v.Key, SqliteValue(v.Value)))
                Next
            End If
            Using r = cmd.ExecuteReader()
                Do
                    If r.FieldCount > 0 Then WriteResult(r)
                Loop While r.NextResult()
            End Using
        End Using
        If Not Regex.IsMatch(sql, "(^|;)\s*(insert|update|delete|replace)\b", RegexOptions.IgnoreCase Or RegexOptions.Multiline) Then Return -1
        Return TotalChanges() - before
    End Function

    Private Function TotalChanges() As Long
        Using cmd = _con.CreateCommand()
            cmd.CommandText = "select total_changes()"
            Return CLng(cmd.ExecuteScalar())
        End Using
    End Function

    ' A parameter's value as SQLite stores it: dates as ISO text, decimals as reals, bits as 0/1.
    Private Shared Function SqliteValue(v As Object) As Object
        ' Dates lose their fractions of a second and decimals become doubles, so values that SQL
        ' Server would keep exactly can come back rounded.
        If TypeOf v Is Date Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss")
        If TypeOf v Is Decimal Then Return CDbl(v)
        If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
        If TypeOf v Is String Then Return If(TSqlDialect.DateLiteral(CStr(v)), v)
        Return v
    End Function

    ' One parameter value in its TYPE_INFO form.
    Private Shared Function ReadValue(m As Byte(), ByRef p As Integer) As Object
        Dim t = m(p)
        Dim n As Integer
        p += 1
        Select Case t
            Case &H26, &H68, &H6D, &H6E, &H6F ' intn, bitn, floatn, moneyn, datetimen
                n = m(p + 1)
                p += 2 + n
                If n = 0 Then Return DBNull.Value
                Dim o = p - n
                Select Case t
                    Case &H26 : Return If(n = 1, CLng(m(o)), If(n = 2, CLng(BitConverter.ToInt16(m, o)), If(n = 4, CLng(BitConverter.ToInt32(m, o)), BitConverter.ToInt64(m, o))))
                    Case &H68 : Return m(o) <> 0
                    Case &H6D : Return If(n = 4, CDbl(BitConverter.ToSingle(m, o)), BitConverter.ToDouble(m, o))
                    Case &H6E : Return If(n = 4, BitConverter.ToInt32(m, o), (CLng(BitConverter.ToInt32(m, o)) << 32) Or BitConverter.ToUInt32(m, o + 4)) / 10000D
                    Case Else
                        If n = 4 Then Return New Date(1900, 1, 1).AddDays(BitConverter.ToUInt16(m, o)).AddMinutes(BitConverter.ToUInt16(m, o + 2))
                        Return New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(m, o)).AddTicks(CLng(BitConverter.ToUInt32(m, o + 4)) * 100000L \ 3)
                End Select
            Case &H6A, &H6C ' decimal, numeric
                Dim scale = m(p + 2)
                n = m(p + 3)
                p += 4 + n
                If n = 0 Then Return DBNull.Value
                Dim b(15) As Byte
                Array.Copy(m, p - n + 1, b, 0, n - 1)
                Return New Decimal(BitConverter.ToInt32(b, 0), BitConverter.ToInt32(b, 4), BitConverter.ToInt32(b, 8), m(p - n) = 0, scale)
            Case &H28, &H2A ' date, datetime2
                If t = &H2A Then p += 1
                Dim scale = If(t = &H2A, m(p - 1), 0)
                n = m(p)
                p += 1 + n
                If n = 0 Then Return DBNull.Value
                Dim o = p - n, time As Long = 0
                For i = n - 4 To 0 Step -1
                    time = time * 256 + m(o + i)
                Next
                Dim days = m(p - 3) Or (m(p - 2) << 8) Or (m(p - 1) << 16)
                Return New Date(1, 1, 1).AddDays(days).AddTicks(time * CLng(10 ^ (7 - scale)))
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD ' nvarchar, nchar, varchar, char, varbinary, binary
                Dim max = BitConverter.ToUInt16(m, p)
                p += If(t = &HA5 OrElse t = &HAD, 2, 7)
                Dim data As New MemoryStream
                If max = &HFFFF Then
                    If BitConverter.ToInt64(m, p) = -1 Then p += 8 : Return DBNull.Value
                    p += 8
                    Do
                        n = BitConverter.ToInt32(m, p)
                        data.Write(m, p + 4, n)
                        p += 4 + n
                    Loop While n > 0
                Else
                    n = BitConverter.ToUInt16(m, p)
                    p += 2
                    If n = &HFFFF Then Return DBNull.Value
                    data.Write(m, p, n)
                    p += n
                End If
                If t = &HA5 OrElse t = &HAD Then Return data.ToArray()
                ' Single-byte text is read as Latin-1 whatever the collation, whereas SQL Server
                ' uses the collation's code page.
                Return If(t = &HE7 OrElse t = &HEF, Encoding.Unicode, Encoding.GetEncoding(28591)).GetString(data.ToArray())
            Case &H63, &H23, &H22 ' ntext (long statements come so), text, image
                p += If(t = &H22, 4, 9)
                n = BitConverter.ToInt32(m, p)
                p += 4 + Math.Max(n, 0)
                If n = -1 Then Return DBNull.Value
                If t = &H22 Then Return m.Skip(p - n).Take(n).ToArray()
                Return If(t = &H63, Encoding.Unicode, Encoding.GetEncoding(28591)).GetString(m, p - n, n)
        End Select
        ' Parameters of type uniqueidentifier, time, datetimeoffset, xml or table-valued, which
        ' SQL Server accepts, end here with error 8016.
        Throw New TdsError(8016, "Parameter type 0x" & t.ToString("X2") & " is not supported.")
    End Function
End Class
