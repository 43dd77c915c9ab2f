' Part of the SQL Server stand-in: a database's files, as SQL Server keeps them, for MariaDB's
' databases. A database's data file is <data folder>/<name>_Data.MDF and its log <name>_log.LDF;
' paths are shown to clients in the rooted backslash form a Windows server gives
' (\srv\data\Shop_Data.MDF), and any client path is read with "\" as "/" and names matched
' regardless of case. A backup or a detached data file holds the database as SQL statements
' (mariadb-dump); RESTORE and sp_attach_db load them back.
'   BACKUP DATABASE name TO DISK = 'file'       RESTORE DATABASE name FROM DISK = 'file' [WITH REPLACE]
'   sp_detach_db @dbname                          sp_attach_db @dbname, @filename1 [, @filename2 ...]
'   sp_helpdb [@dbname]                           DBCC SHRINKDATABASE (name) / DBCC SHRINKFILE (…)
'   sysfiles (fileid 1 data file, 2 log file of the current database)
Imports System.Text.RegularExpressions

Partial Friend Class Executor
    ''' <summary>Folder of the databases' files; --data or app setting DataPath, else "mssql" beside MariaDB's data folder.</summary>
    Friend Shared DataFolder As String
    Private Shared ReadOnly FolderLock As New Object()

    Private _myHost As String
    Private _myPort As Integer
    Private _user As String
    Private _password As String

    Private Function DataFolderPath() As String
        SyncLock FolderLock
            If String.IsNullOrEmpty(DataFolder) Then
                Dim dataDir = CStr(Scalar("SELECT @@datadir")).TrimEnd("/"c)
                DataFolder = Path.Combine(Path.GetDirectoryName(dataDir), "mssql")
            End If
            Directory.CreateDirectory(DataFolder)
            Return DataFolder
        End SyncLock
    End Function

    ''' <summary>The folder as a client sees it: \tmp\run\mssql\</summary>
    Friend Function DataFolderForClient() As String
        Return DataFolderPath().Replace("/"c, "\"c).TrimEnd("\"c) & "\"
    End Function

    ''' <summary>A client's path on this machine: "\" read as "/", a drive letter dropped, and each
    ''' existing folder or file found whatever the case of its name.</summary>
    Friend Shared Function HostPath(clientPath As String) As String
        Dim p = clientPath.Trim().Replace("\"c, "/"c)
        If p.StartsWith("//") Then Throw New IOException("Cannot open backup device '" & clientPath & "': network paths are not reachable from this server.")
        If Regex.IsMatch(p, "^[A-Za-z]:/") Then p = p.Substring(2)
        Dim parts = p.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
        Dim cur = If(p.StartsWith("/"), "/", "")
        For Each part In parts
            Dim exact = Path.Combine(If(cur = "", ".", cur), part)
            If Not File.Exists(exact) AndAlso Not Directory.Exists(exact) AndAlso Directory.Exists(If(cur = "", ".", cur)) Then
                Dim match = Directory.EnumerateFileSystemEntries(If(cur = "", ".", cur)).FirstOrDefault(
                    Function(e) String.Equals(Path.GetFileName(e), part, StringComparison.OrdinalIgnoreCase))
                If match IsNot Nothing Then part = Path.GetFileName(match)
            End If
            cur = If(cur = "", part, Path.Combine(cur, part))
        Next
        Return cur
    End Function

    Private Function DataFile(db As String) As String
        Return Path.Combine(DataFolderPath(), db & "_Data.MDF")
    End Function

    Private Function LogFile(db As String) As String
        Return Path.Combine(DataFolderPath(), db & "_log.LDF")
    End Function

    ''' <summary>A dropped database's files go with it.</summary>
    Private Sub DropFiles(name As String)
        Dim db = NameText(name)
        For Each f In {DataFile(db), LogFile(db)}
            Dim host = HostPath(f)
            If IO.File.Exists(host) Then IO.File.Delete(host)
        Next
    End Sub

    Private Function DatabaseExists(db As String) As Boolean
        Return Convert.ToInt64(Scalar("SELECT COUNT(*) FROM information_schema.SCHEMATA WHERE SCHEMA_NAME = " & ColType.Literal(db))) > 0
    End Function

    ''' <summary>Runs mariadb-dump (to output) or mariadb (from input) with this session's login.</summary>
    Private Sub RunTool(tool As String, args As String, input As String, output As String)
        Dim psi As New ProcessStartInfo(tool, String.Format("--host={0} --port={1} --user={2} --default-character-set=utf8mb4 {3}", Arg(_myHost), _myPort, Arg(_user), args)) With {
            .UseShellExecute = False, .RedirectStandardError = True,
            .RedirectStandardInput = input IsNot Nothing, .RedirectStandardOutput = output IsNot Nothing}
        psi.EnvironmentVariables("MYSQL_PWD") = _password
        Using p = Process.Start(psi)
            Dim errText = p.StandardError.ReadToEndAsync()
            If output IsNot Nothing Then
                Using f = File.Create(output)
                    p.StandardOutput.BaseStream.CopyTo(f)
                End Using
            End If
            If input IsNot Nothing Then
                Try
                    Using f = File.OpenRead(input)
                        f.CopyTo(p.StandardInput.BaseStream)
                    End Using
                    p.StandardInput.Close()
                Catch ex As IOException
                    ' the tool stopped reading: its exit code and message tell why
                End Try
            End If
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New IOException(tool & " failed: " & errText.Result.Trim())
        End Using
    End Sub

    Private Shared Function Arg(s As String) As String
        Return """" & s.Replace("\", "\\").Replace("""", "\""") & """"
    End Function

    Private Sub WriteDatabase(db As String, file As String)
        If Not DatabaseExists(db) Then Throw New InvalidOperationException("Database '" & db & "' does not exist.")
        Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(file)))
        RunTool("mariadb-dump", "--routines --triggers --single-transaction --skip-lock-tables " & Arg(db), Nothing, file)
    End Sub

    Private Sub ReadDatabase(db As String, file As String)
        If Not IO.File.Exists(file) Then Throw New FileNotFoundException("Cannot open file '" & file & "'.")
        Run("CREATE DATABASE " & QuoteName(db))
        Try
            ' as db/*.sql load them: wide rows pass InnoDB's size check with the strict check off
            RunTool("mariadb", "--init-command=""SET SESSION innodb_strict_mode = OFF"" --database=" & Arg(db), file, Nothing)
        Catch
            Run("DROP DATABASE " & QuoteName(db))
            Throw
        End Try
    End Sub

    Private Shared Function NameText(t As String) As String
        t = t.Trim()
        If t.StartsWith("[") AndAlso t.EndsWith("]") Then Return t.Substring(1, t.Length - 2).Replace("]]", "]")
        If t.StartsWith("N'", StringComparison.OrdinalIgnoreCase) Then t = t.Substring(1)
        If t.StartsWith("'") AndAlso t.EndsWith("'") Then Return t.Substring(1, t.Length - 2).Replace("''", "'")
        Return t.Trim(""""c)
    End Function

    Private Const NamePattern As String = "(\[(?:[^\]]|\]\])*\]|N?'(?:[^']|'')*'|[^\s,()]+)"
    Private Const FilePattern As String = "DISK\s*=\s*(N?'(?:[^']|'')*')"

    ''' <summary>BACKUP, RESTORE and DBCC statements of a batch.</summary>
    Private Sub DatabaseStatement(text As String)
        Dim m = Regex.Match(text, "^\s*BACKUP\s+DATABASE\s+" & NamePattern & "\s+TO\s+" & FilePattern, RegexOptions.IgnoreCase)
        If m.Success Then
            ' SQL Server's BACKUP adds to an existing backup file unless WITH INIT is given, but
            ' here the file is always replaced, and any WITH options after the file name are not
            ' read.
            WriteDatabase(NameText(m.Groups(1).Value), HostPath(NameText(m.Groups(2).Value)))
            Return
        End If
        m = Regex.Match(text, "^\s*RESTORE\s+DATABASE\s+" & NamePattern & "\s+FROM\s+" & FilePattern & "(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If m.Success Then
            Dim db = NameText(m.Groups(1).Value)
            If DatabaseExists(db) Then
                ' Only REPLACE is looked for in the text after the file; SQL Server acts on other
                ' RESTORE options such as MOVE or NORECOVERY, but here they are ignored.
                If Not Regex.IsMatch(m.Groups(3).Value, "\bREPLACE\b", RegexOptions.IgnoreCase) Then
                    Throw New InvalidOperationException("Database '" & db & "' already exists: RESTORE it WITH REPLACE.")
                End If
                Run("DROP DATABASE " & QuoteName(db))
            End If
            ReadDatabase(db, HostPath(NameText(m.Groups(2).Value)))
            Return
        End If
        m = Regex.Match(text, "^\s*DBCC\s+(SHRINKDATABASE|SHRINKFILE)\s*(?:\(\s*" & NamePattern & ")?", RegexOptions.IgnoreCase)
        If m.Success Then
            ' SQL Server uses the SHRINKFILE argument, a file name or id, to pick the file; here
            ' it is not used, and the whole current database is shrunk.
            Dim db = If(m.Groups(1).Value.ToUpperInvariant() = "SHRINKDATABASE" AndAlso m.Groups(2).Success, NameText(m.Groups(2).Value), CStr(Scalar("SELECT DATABASE()")))
            If db = "0" Then db = CStr(Scalar("SELECT DATABASE()"))
            Shrink(db)
            Return
        End If
        ' SQL Server runs other forms such as BACKUP LOG or DBCC CHECKDB, but here they are
        ' refused.
        Throw New NotSupportedException("statement not supported: " & text.Trim())
    End Sub

    ''' <summary>Gives back the free space of the database's tables (OPTIMIZE rebuilds a table that
    ''' has some) and reports the data file's pages.</summary>
    Private Sub Shrink(db As String)
        If _tranCount > 0 Then Throw New InvalidOperationException("DBCC SHRINKDATABASE cannot run inside a user transaction.")
        If Not DatabaseExists(db) Then Throw New InvalidOperationException("Database '" & db & "' does not exist.")
        Dim tables As New List(Of String)()
        Using cmd As New MySqlCommand("SELECT TABLE_NAME FROM information_schema.TABLES WHERE TABLE_SCHEMA = " & ColType.Literal(db) & " AND TABLE_TYPE = 'BASE TABLE' AND DATA_FREE > 0", _db)
            Using r = cmd.ExecuteReader()
                While r.Read()
                    tables.Add(r.GetString(0))
                End While
            End Using
        End Using
        For Each t In tables
            Using cmd As New MySqlCommand("OPTIMIZE TABLE " & QuoteName(db) & "." & QuoteName(t), _db)
                cmd.CommandTimeout = 0
                Using r = cmd.ExecuteReader()
                    Do
                        While r.Read()
                        End While
                    Loop While r.NextResult()
                End Using
            End Using
        Next
        Dim pages = "CAST(IFNULL(SUM(DATA_LENGTH + INDEX_LENGTH), 0) / 8192 AS SIGNED)"
        ' SQL Server returns one row for each file shrunk; here there is a single row for file 1,
        ' every size column holds the same page count, and DbId is the database's place in name
        ' order rather than a stored id.
        ExecSql(New Rewritten With {.First = "SELECT", .Sql =
            "SELECT CAST((SELECT COUNT(*) FROM information_schema.SCHEMATA s WHERE s.SCHEMA_NAME <= " & ColType.Literal(db) & ") AS SIGNED) AS DbId, 1 AS FileId, " &
            pages & " AS CurrentSize, " & pages & " AS MinimumSize, " & pages & " AS UsedPages, " & pages & " AS EstimatedPages " &
            "FROM information_schema.TABLES WHERE TABLE_SCHEMA = " & ColType.Literal(db)})
    End Sub

    Friend Shared Function IsDatabaseProcedure(name As String) As Boolean
        Select Case name.ToLowerInvariant()
            Case "sp_attach_db", "sp_detach_db", "sp_helpdb"
                Return True
        End Select
        Return False
    End Function

    ''' <summary>sp_attach_db, sp_detach_db and sp_helpdb; args by position or @name.</summary>
    Private Sub DatabaseProcedure(name As String, args As List(Of Tuple(Of String, Object)))
        Dim arg = Function(pname As String, pos As Integer) As Object
                      Dim byName = args.FirstOrDefault(Function(a) a.Item1.TrimStart("@"c).Equals(pname, StringComparison.OrdinalIgnoreCase))
                      If byName IsNot Nothing Then Return byName.Item2
                      If pos < args.Count AndAlso args(pos).Item1 = "" Then Return args(pos).Item2
                      Return Nothing
                  End Function
        Dim dbArg = arg("dbname", 0)
        Dim db = If(dbArg Is Nothing OrElse IsDBNull(dbArg), "", ColType.ToText(dbArg))
        Select Case name.ToLowerInvariant()
            Case "sp_detach_db"
                If Not DatabaseExists(db) Then Throw New InvalidOperationException("The database '" & db & "' does not exist.")
                Dim data = HostPath(DataFile(db))
                WriteDatabase(db, data)
                ' The log file is only a one-line text note; it holds no log and is never read
                ' back on attach.
                IO.File.WriteAllText(HostPath(LogFile(db)), "-- log of " & db & " (detached " & Date.Now.ToString("s") & ")" & vbLf)
                Run("DROP DATABASE " & QuoteName(db))
            Case "sp_attach_db"
                If DatabaseExists(db) Then Throw New InvalidOperationException("Database '" & db & "' already exists.")
                Dim file1 = arg("filename1", 1)
                If file1 Is Nothing Then Throw New ArgumentException("sp_attach_db needs @filename1.")
                ' SQL Server attaches every file named, but here files after the first are only
                ' checked to exist, and the database is loaded from @filename1 alone.
                For i = 2 To 16
                    Dim f = arg("filename" & i, i)
                    If f IsNot Nothing AndAlso Not IO.File.Exists(HostPath(ColType.ToText(f))) Then Throw New FileNotFoundException("Cannot open file '" & ColType.ToText(f) & "'.")
                Next
                ReadDatabase(db, HostPath(ColType.ToText(file1)))
            Case "sp_helpdb"
                Dim where = If(db = "", "", " WHERE s.SCHEMA_NAME = " & ColType.Literal(db))
                If db <> "" AndAlso Not DatabaseExists(db) Then Throw New InvalidOperationException("The database '" & db & "' does not exist.")
                ' owner, status and compatibility_level are fixed values here, dbid is the name's
                ' place in sorted order, and created is the oldest table's creation time (or now),
                ' unlike the values SQL Server stores.
                ExecSql(New Rewritten With {.First = "SELECT", .Sql =
                    "SELECT s.SCHEMA_NAME AS name, CONCAT(LPAD(CAST(IFNULL(SUM(t.DATA_LENGTH + t.INDEX_LENGTH), 0) / 1048576 AS DECIMAL(18,2)), 14, ' '), ' MB') AS db_size, " &
                    "'sa' AS owner, CAST((SELECT COUNT(*) FROM information_schema.SCHEMATA s2 WHERE s2.SCHEMA_NAME <= s.SCHEMA_NAME) AS SIGNED) AS dbid, " &
                    "DATE_FORMAT(IFNULL(MIN(t.CREATE_TIME), NOW()), '%b %e %Y') AS created, 'Status=ONLINE' AS status, 100 AS compatibility_level " &
                    "FROM information_schema.SCHEMATA s LEFT JOIN information_schema.TABLES t ON t.TABLE_SCHEMA = s.SCHEMA_NAME" & where &
                    " GROUP BY s.SCHEMA_NAME ORDER BY s.SCHEMA_NAME"})
                If db <> "" Then
                    Dim folder = ColType.Literal(DataFolderForClient())
                    ExecSql(New Rewritten With {.First = "SELECT", .Sql =
                        "SELECT CONCAT(" & ColType.Literal(db) & ", '_Data') AS name, 1 AS fileid, CONCAT(" & folder & ", " & ColType.Literal(db & "_Data.MDF") & ") AS filename, 'PRIMARY' AS filegroup, " &
                        "CONCAT(CAST(IFNULL(SUM(DATA_LENGTH + INDEX_LENGTH), 0) DIV 1024 AS SIGNED), ' KB') AS size, 'Unlimited' AS maxsize, '10%' AS growth, 'data only' AS `usage` " &
                        "FROM information_schema.TABLES WHERE TABLE_SCHEMA = " & ColType.Literal(db) &
                        " UNION ALL SELECT CONCAT(" & ColType.Literal(db) & ", '_log'), 2, CONCAT(" & folder & ", " & ColType.Literal(db & "_log.LDF") & "), NULL, '0 KB', 'Unlimited', '10%', 'log only'"})
                End If
        End Select
    End Sub
End Class
