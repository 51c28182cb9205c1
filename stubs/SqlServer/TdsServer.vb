' Stands in for Microsoft SQL Server, which these machines cannot have. It listens on 127.0.0.1,
' speaks TDS 7.4 as far as System.Data.SqlClient needs (TdsSession.vb) and keeps each database in a
' SQLite file (dataFolder/name.db) through Mono.Data.Sqlite. The T-SQL goes through
' TSqlDialect.Rewrite before SQLite runs it; every result comes from SQLite.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Mono.Data.Sqlite

Public Class TdsServer
    Private ReadOnly _listener As TcpListener
    Private ReadOnly _scripts As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private _lastSpid As Integer = 50
    Friend ReadOnly Folder As String
    Friend ReadOnly Sessions As New List(Of TdsSession)

    ' Each script is "DBNAME=path": the T-SQL file run on database DBNAME when its file is created.
    Public Sub New(port As Integer, dataFolder As String, ParamArray scripts As String())
        Folder = Path.GetFullPath(dataFolder)
        Directory.CreateDirectory(Folder)
        For Each s In scripts
            Dim i = s.IndexOf("="c)
            If i > 0 Then _scripts(s.Substring(0, i).Trim()) = Path.GetFullPath(s.Substring(i + 1).Trim())
        Next
        _listener = New TcpListener(IPAddress.Loopback, port)
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(_listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Public Sub Start()
        _listener.Start()
        Dim t As New Thread(AddressOf AcceptLoop) With {.IsBackground = True}
        t.Start()
    End Sub

    Public Sub [Stop]()
        _listener.Stop()
        SyncLock Sessions
            For Each s In Sessions.ToArray()
                s.Close()
            Next
        End SyncLock
    End Sub

    Private Sub AcceptLoop()
        Do
            Dim client As TcpClient
            Try
                client = _listener.AcceptTcpClient()
                client.NoDelay = True
            Catch ex As Exception
                Return
            End Try
            Dim s As New TdsSession(Me, client, Interlocked.Increment(_lastSpid))
            SyncLock Sessions
                Sessions.Add(s)
            End SyncLock
            Dim t As New Thread(AddressOf s.Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub

    Friend Function DbFile(name As String) As String
        Return Path.Combine(Folder, name.ToLowerInvariant() & ".db")
    End Function

    ' The data folder's databases, master first; a database's dbid is its place in this list.
    Friend Function DatabaseNames() As List(Of String)
        Return Directory.GetFiles(Folder, "*.db").Select(Function(f) Path.GetFileNameWithoutExtension(f)).
            OrderBy(Function(n) If(n = "master", "", n), StringComparer.Ordinal).ToList()
    End Function

    ' Opens database NAME; a database that has no file yet is created and its script run.
    Friend Function OpenDb(name As String) As SqliteConnection
        SyncLock _scripts
            Dim isNew = Not File.Exists(DbFile(name))
            Dim con = Connect(DbFile(name))
            If isNew AndAlso _scripts.ContainsKey(name) Then
                ' Whole-line -- comments are dropped; pieces are split on lines holding only GO.
                Dim script = Regex.Replace(File.ReadAllText(_scripts(name)), "^[ \t]*--.*$", "", RegexOptions.Multiline)
                For Each piece In Regex.Split(script, "^[ \t]*GO[ \t]*\r?$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                    If piece.Trim() = "" Then Continue For
                    Try
                        Exec(con, TSqlDialect.Rewrite(piece, name))
                    Catch ex As Exception
                        Console.Error.WriteLine(name & " script: " & ex.Message)
                    End Try
                Next
            End If
            Return con
        End SyncLock
    End Function

    ' WAL and a busy timeout let several connections of the program share one database.
    Friend Shared Function Connect(file As String) As SqliteConnection
        Dim con As New SqliteConnection("Data Source=" & file & ";Default Timeout=5;Journal Mode=WAL")
        con.Open()
        Exec(con, "PRAGMA busy_timeout=5000")
        TSqlDialect.Register(con)
        Return con
    End Function

    ' Runs SQL with its values bound to @p0, @p1, ...
    Friend Shared Sub Exec(con As SqliteConnection, sql As String, ParamArray values As Object())
        Using cmd = con.CreateCommand()
            cmd.CommandText = sql
            For i = 0 To values.Length - 1
                cmd.Parameters.Add(New SqliteParameter("@p" & i, values(i)))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub
End Class

' An error with SQL Server's number, raised by the stand-in itself.
Friend Class TdsError
    Inherits Exception
    Friend ReadOnly Number As Integer
    Friend Sub New(number As Integer, message As String)
        MyBase.New(message)
        Me.Number = number
    End Sub
End Class
