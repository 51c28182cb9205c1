' Part of the stand-in for Microsoft SQL Server: the catalog (sysdatabases, sysprocesses, sysfiles)
' and the admin statements the database utilities screen sends, done on the SQLite files.
Imports System.IO
Imports System.Text.RegularExpressions

Partial Friend Class TdsSession
    Private Const NamePattern As String = "(?:\[([^\]]+)\]|([\w$#@]+))"

    Private Shared Function DbName(m As Match) As String
        Return m.Groups(1).Value & m.Groups(2).Value
    End Function

    Private Function Statement(tsql As String, pattern As String) As Match
        Return Regex.Match(tsql.Trim(), "^" & pattern.Replace("NAME", NamePattern), RegexOptions.IgnoreCase)
    End Function

    ' Does TSQL when it is an admin statement; False when it is none.
    Private Function Admin(tsql As String) As Boolean
        Dim m = Statement(tsql, "backup\s+database\s+NAME\s+to\s+disk\s*=\s*N?'((?:[^']|'')*)'")
        If m.Success Then
            Dim target = m.Groups(3).Value.Replace("''", "'")
            If Path.DirectorySeparatorChar = "/"c Then target = target.Replace("\"c, "/"c)
            Using con = Existing(DbName(m))
                ' Unlike SQL Server, whose BACKUP adds to an existing backup file unless told
                ' otherwise, this stub deletes the file and writes a fresh SQLite copy of the
                ' database.
                If File.Exists(target) Then File.Delete(target)
                TdsServer.Exec(con, "VACUUM INTO @p0", target)
            End Using
            Return True
        End If
        ' Clearing the log: SQLite's log is the WAL file, emptied by a checkpoint.
        m = Statement(tsql, "(?:backup\s+log\s+NAME|alter\s+database\s+NAME\s+set\s+recovery\b)")
        If m.Success Then
            ' SET RECOVERY changes no recovery model here. Like BACKUP LOG, it only empties the
            ' named database's WAL file.
            Using con = Existing(m.Groups(1).Value & m.Groups(2).Value & m.Groups(3).Value & m.Groups(4).Value)
                TdsServer.Exec(con, "PRAGMA wal_checkpoint(TRUNCATE)")
            End Using
            Return True
        End If
        m = Statement(tsql, "dbcc\s+shrinkdatabase\s*\(\s*NAME")
        If m.Success Then
            Using con = Existing(DbName(m))
                TdsServer.Exec(con, "VACUUM")
            End Using
            Return True
        End If
        m = Statement(tsql, "dbcc\s+shrinkfile\s*\(\s*NAME")
        If m.Success Then
            ' The target size argument is ignored, and the file is chosen only by whether its name
            ' ends in _log. Any other name or file id vacuums the current database.
            TdsServer.Exec(_con, If(DbName(m).EndsWith("_log", StringComparison.OrdinalIgnoreCase), "PRAGMA main.wal_checkpoint(TRUNCATE)", "VACUUM main"))
            Return True
        End If
        If Statement(tsql, "dbcc\s+sqlperf\s*\(\s*logspace\s*\)").Success Then
            Temp("logspace(""Database Name"" varchar(128), ""Log Size (MB)"" float, ""Log Space Used (%)"" float, Status int)")
            For Each name In _srv.DatabaseNames()
                Dim wal = _srv.DbFile(name) & "-wal"
                TdsServer.Exec(_con, "insert into temp.logspace values(@p0, @p1, @p2, 0)", name, FileSize(wal) / 1048576.0, LogUsed(wal))
            Next
            Run("select * from temp.logspace", Nothing)
            Return True
        End If
        m = Statement(tsql, "create\s+database\s+NAME\s*;?\s*$")
        If m.Success Then
            If File.Exists(_srv.DbFile(DbName(m))) Then Throw New TdsError(1801, "Database '" & DbName(m) & "' already exists. Choose a different database name.")
            _srv.OpenDb(DbName(m)).Dispose()
            Return True
        End If
        m = Statement(tsql, "drop\s+database\s+NAME\s*;?\s*$")
        If m.Success Then
            Dim name = DbName(m), f = _srv.DbFile(name)
            If Not File.Exists(f) Then Throw New TdsError(3701, "Cannot drop the database '" & name & "', because it does not exist or you do not have permission.")
            ' Only this session's own database counts as in use. SQL Server also refuses while any
            ' other connection uses the database, but here the files are deleted anyway.
            If name.Equals(Db, StringComparison.OrdinalIgnoreCase) Then Throw New TdsError(3702, "Cannot drop database """ & name & """ because it is currently in use.")
            If _attached.Remove(name) Then TdsServer.Exec(_con, "DETACH DATABASE """ & name.Replace("""", """""") & """")
            For Each suffix In {"", "-wal", "-shm"}
                If File.Exists(f & suffix) Then File.Delete(f & suffix)
            Next
            Return True
        End If
        Return False
    End Function

    Private Function Existing(name As String) As Mono.Data.Sqlite.SqliteConnection
        If Not File.Exists(_srv.DbFile(name)) Then Throw New TdsError(911, "Database '" & name & "' does not exist. Make sure that the name is entered correctly.")
        Return TdsServer.Connect(_srv.DbFile(name))
    End Function

    ' Fills the TEMP catalog tables the batch names, from the data folder and the live sessions.
    ' X..sysfiles becomes sysfiles, filled for database X.
    Private Function PrepareCatalog(tsql As String) As String
        If Regex.IsMatch(tsql, "\bsysdatabases\b", RegexOptions.IgnoreCase) Then
            Temp("sysdatabases(name varchar(128), dbid smallint, filename varchar(260), crdate datetime)")
            Dim names = _srv.DatabaseNames()
            For i = 0 To names.Count - 1
                Dim f = _srv.DbFile(names(i))
                TdsServer.Exec(_con, "insert into temp.sysdatabases values(@p0, @p1, @p2, @p3)", names(i), i + 1, f, File.GetCreationTime(f).ToString("yyyy-MM-dd HH:mm:ss"))
            Next
        End If
        If Regex.IsMatch(tsql, "\bsysprocesses\b", RegexOptions.IgnoreCase) Then
            Temp("sysprocesses(spid smallint, dbid smallint, hostname varchar(128), program_name varchar(128))")
            Dim names = _srv.DatabaseNames()
            SyncLock _srv.Sessions
                For Each s In _srv.Sessions
                    TdsServer.Exec(_con, "insert into temp.sysprocesses values(@p0, @p1, @p2, @p3)", s.Spid, names.IndexOf(s.Db.ToLowerInvariant()) + 1, s.Host, s.App)
                Next
            End SyncLock
        End If
        Dim m = Regex.Match(tsql, "(?:" & NamePattern & "\s*\.\s*(?:\[?dbo\]?)?\s*\.\s*)?\[?\bsysfiles\b\]?", RegexOptions.IgnoreCase)
        If m.Success Then
            Dim name = If(m.Groups(1).Success OrElse m.Groups(2).Success, DbName(m), Db)
            Dim f = _srv.DbFile(name)
            Temp("sysfiles(fileid smallint, groupid smallint, size int, name varchar(128), filename varchar(260))")
            TdsServer.Exec(_con, "insert into temp.sysfiles values(1, 1, @p0, @p1, @p2), (2, 0, @p3, @p4, @p5)",
                           (FileSize(f) + 8191) \ 8192, name, f, (FileSize(f & "-wal") + 8191) \ 8192, name & "_log", f & "-wal")
            tsql = tsql.Substring(0, m.Index) & "sysfiles" & tsql.Substring(m.Index + m.Length)
        End If
        Return tsql
    End Function

    Private Sub Temp(definition As String)
        TdsServer.Exec(_con, "DROP TABLE IF EXISTS temp." & definition.Substring(0, definition.IndexOf("("c)) & "; CREATE TEMP TABLE " & definition)
    End Sub

    Private Shared Function FileSize(f As String) As Long
        Return If(File.Exists(f), New FileInfo(f).Length, 0L)
    End Function

    ' The share of the WAL file holding frames not yet copied into the database, from the WAL
    ' index (mxFrame at 16, page size at 14, nBackfill at 96 of the -shm file).
    Private Shared Function LogUsed(wal As String) As Double
        Dim shm = wal.Substring(0, wal.Length - 3) & "shm"
        If FileSize(wal) = 0 OrElse FileSize(shm) < 136 Then Return 0
        Dim h(135) As Byte
        Using fs As New FileStream(shm, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            fs.Read(h, 0, h.Length)
        End Using
        Dim frames = Math.Max(0L, CLng(BitConverter.ToUInt32(h, 16)) - BitConverter.ToUInt32(h, 96))
        Return Math.Min(100.0, frames * (BitConverter.ToUInt16(h, 14) + 24) * 100.0 / FileSize(wal))
    End Function
End Class
