' Part of the SQL Server stand-in: one session's MariaDB connection. Runs batches, RPC calls
' (sp_executesql and stored procedures) and transaction requests, and writes their results as TDS tokens.
Imports System.Globalization

Partial Friend Class Executor
    Private _db As MySqlConnection
    Private _initialDb As String
    Private _currentDb As String
    Private _tranCount As Integer
    Private _tranId As Long
    Private Shared _nextTranId As Long
    Private _rowCount As Long
    Private _noCount As Boolean
    Private _fmtOnly As Boolean
    Private _browse As Boolean
    Private _w As TdsWriter
    Private _doneToken As Integer = TdsWriter.TokDone
    Private _finalToken As Integer = TdsWriter.TokDone

    Private Class ReturnSignal
        Inherits Exception
    End Class

    Private Class RpcParam
        Friend Name As String
        Friend Output As Boolean
        Friend Desc As TypeDesc
        Friend Value As Object
        Friend Ordinal As Integer
    End Class

    ''' <summary>Logs in to MariaDB with the client's user, password and database; the error text, or Nothing.</summary>
    Friend Function Open(host As String, port As Integer, user As String, password As String, database As String) As String
        Dim csb As New MySqlConnectionStringBuilder With {
            .Server = host, .Port = CUInt(port), .UserID = user, .Password = password,
            .AllowUserVariables = True, .ConvertZeroDateTime = True, .SslMode = MySqlSslMode.None,
            .Pooling = False, .CharacterSet = "utf8mb4", .DefaultCommandTimeout = 0}
        If database <> "" Then csb.Database = database
        _myHost = host : _myPort = port : _user = user : _password = password
        Try
            _db = New MySqlConnection(csb.ConnectionString)
            _db.Open()
            Run("SET SESSION sql_mode = 'MSSQL,NO_BACKSLASH_ESCAPES'")
            Run("SET SESSION TRANSACTION ISOLATION LEVEL READ COMMITTED")
        Catch ex As MySqlException
            Return ex.Message
        End Try
        _initialDb = If(database = "", "master", database)
        _currentDb = _initialDb
        Try
            TSql.FilesFolder = DataFolderForClient()
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
        End Try
        Return Nothing
    End Function

    Friend Sub Close()
        If _db IsNot Nothing Then _db.Dispose()
    End Sub

    Private Sub Run(sql As String)
        Using cmd As New MySqlCommand(sql, _db)
            cmd.CommandTimeout = 0
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Function Scalar(sql As String) As Object
        Using cmd As New MySqlCommand(sql, _db)
            cmd.CommandTimeout = 0
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Function RowValues(sql As String) As Object()
        Using cmd As New MySqlCommand(sql, _db)
            Using r = cmd.ExecuteReader()
                Dim v(r.FieldCount - 1) As Object
                If r.Read() Then r.GetValues(v)
                Return v
            End Using
        End Using
    End Function

    Private Sub ReportError(ex As Exception)
        Dim number = 50000
        If TypeOf ex Is MySqlException Then number = CType(ex, MySqlException).Number
        ' Errors carry MariaDB's own error numbers (or 50000), always with state 1 and severity
        ' 16, so a client that tests for SQL Server's error numbers will not find them.
        _w.Message(True, number, 1, 16, ex.Message)
        _w.Done(_finalToken, TdsWriter.DoneError, 0, 0)
    End Sub

    ' ---- session state ----

    Friend Sub ResetSession(keepTransaction As Boolean, w As TdsWriter)
        Try
            If Not keepTransaction AndAlso _tranCount > 0 Then
                Run("ROLLBACK")
                _tranCount = 0
            End If
            If _currentDb <> _initialDb Then
                Run("USE `" & _initialDb.Replace("`", "``") & "`")
                _currentDb = _initialDb
            End If
        Catch ex As MySqlException
        End Try
        _noCount = False
        _fmtOnly = False
        _browse = False
        w.EnvChangeBytes(18, New Byte() {}, New Byte() {})
    End Sub

    Private Sub BeginTran(isolation As Integer)
        If _tranCount = 0 Then
            Dim level = {"", "READ UNCOMMITTED", "READ COMMITTED", "REPEATABLE READ", "SERIALIZABLE", "REPEATABLE READ"}
            ' Without SESSION, MariaDB applies this level to the next transaction only, whereas a
            ' level chosen through SQL Server's BeginTransaction stays on the connection
            ' afterwards.
            If isolation > 0 AndAlso isolation < level.Length Then Run("SET TRANSACTION ISOLATION LEVEL " & level(isolation))
            Run("START TRANSACTION")
            _tranId = Threading.Interlocked.Increment(_nextTranId)
            _w.EnvChangeBytes(8, BitConverter.GetBytes(_tranId), New Byte() {})
        End If
        _tranCount += 1
    End Sub

    Private Sub CommitTran()
        If _tranCount = 0 Then Throw New InvalidOperationException("The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        _tranCount -= 1
        If _tranCount = 0 Then
            Run("COMMIT")
            _w.EnvChangeBytes(9, New Byte() {}, BitConverter.GetBytes(_tranId))
        End If
    End Sub

    Private Sub RollbackTran(savepoint As String)
        ' Any name is taken as a savepoint, so ROLLBACK TRANSACTION with the name given at BEGIN
        ' fails here unless a savepoint has that name; SQL Server reads that form as rolling back
        ' the whole transaction.
        If savepoint <> "" Then
            Run("ROLLBACK TO SAVEPOINT `" & savepoint.Replace("`", "``") & "`")
            Return
        End If
        If _tranCount = 0 Then Throw New InvalidOperationException("The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        Run("ROLLBACK")
        _tranCount = 0
        _w.EnvChangeBytes(10, New Byte() {}, BitConverter.GetBytes(_tranId))
    End Sub

    ' ---- requests ----

    Friend Sub RunBatch(text As String, w As TdsWriter)
        _w = w : _doneToken = TdsWriter.TokDone : _finalToken = TdsWriter.TokDone
        Try
            RunNodes(TSql.Parse(TSql.Tokenize(text)))
        Catch ex As ReturnSignal
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Shared Function BVarChar(d As Byte(), ByRef p As Integer) As String
        Dim n As Integer = d(p)
        Dim s = Encoding.Unicode.GetString(d, p + 1, n * 2)
        p += 1 + n * 2
        Return s
    End Function

    ''' <summary>Transaction manager request, as SqlConnection.BeginTransaction and SqlTransaction send it.</summary>
    Friend Sub RunTransactionRequest(d As Byte(), p As Integer, w As TdsWriter)
        _w = w : _doneToken = TdsWriter.TokDone : _finalToken = TdsWriter.TokDone
        Try
            Dim request = BitConverter.ToUInt16(d, p) : p += 2
            Select Case request
                Case 5 ' begin
                    Dim iso As Integer = d(p) : p += 1
                    BVarChar(d, p)
                    BeginTran(iso)
                Case 7, 8 ' commit, rollback; either may begin the next transaction
                    Dim name = BVarChar(d, p)
                    Dim flags As Integer = If(p < d.Length, d(p), 0) : p += 1
                    If request = 7 Then
                        If _tranCount > 0 Then _tranCount = 1
                        CommitTran()
                    Else
                        RollbackTran(name)
                    End If
                    If (flags And 1) <> 0 Then
                        Dim iso As Integer = d(p) : p += 1
                        BeginTran(iso)
                    End If
                Case 9 ' save
                    Run("SAVEPOINT `" & BVarChar(d, p).Replace("`", "``") & "`")
                Case Else
                    Throw New NotSupportedException("transaction request " & request & " is not supported")
            End Select
            _w.Done(TdsWriter.TokDone, 0, 0, 0)
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    ''' <summary>RPC: sp_executesql (ProcID 10 or by name) or a stored procedure by name (CALL).</summary>
    Friend Sub RunRpc(d As Byte(), p As Integer, w As TdsWriter)
        _w = w : _doneToken = TdsWriter.TokDoneInProc : _finalToken = TdsWriter.TokDoneProc
        Try
            Do
                Dim nameLen = BitConverter.ToUInt16(d, p) : p += 2
                Dim procName As String
                If nameLen = &HFFFF Then
                    Dim id = BitConverter.ToUInt16(d, p) : p += 2
                    If id <> 10 Then Throw New NotSupportedException("system procedure " & id & " is not supported")
                    procName = "sp_executesql"
                Else
                    procName = Encoding.Unicode.GetString(d, p, nameLen * 2) : p += nameLen * 2
                End If
                p += 2 ' option flags
                Dim params As New List(Of RpcParam)()
                While p < d.Length AndAlso d(p) <> &HFF AndAlso d(p) <> &H80
                    Dim rp As New RpcParam With {.Ordinal = params.Count}
                    rp.Name = BVarChar(d, p)
                    rp.Output = (d(p) And 1) <> 0 : p += 1
                    rp.Desc = TypeDesc.Read(d, p)
                    rp.Value = rp.Desc.ReadValue(d, p)
                    params.Add(rp)
                End While
                Dim bare = procName.Split("."c).Last().Trim("["c, "]"c)
                If bare.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
                    ExecuteSql(params)
                ElseIf IsDatabaseProcedure(bare) Then
                    DatabaseProcedure(bare, params.Select(Function(x) Tuple.Create(x.Name, x.Value)).ToList())
                Else
                    CallProcedure(bare, params)
                End If
                ' The status returned is always 0; a procedure's RETURN value is not passed on.
                _w.ReturnStatus(0)
                _w.Done(TdsWriter.TokDoneProc, 0, 0, 0)
                If p >= d.Length Then Exit Do
                p += 1
            Loop
        Catch ex As ReturnSignal
        Catch ex As Exception
            ReportError(ex)
        End Try
    End Sub

    Private Shared Function LiteralTok(v As Object) As Tok
        If v Is Nothing OrElse IsDBNull(v) Then Return New Tok(TK.Word, "NULL")
        ' A string parameter reads as a date the way a literal does (month/day/year), as SQL Server converts it.
        If TypeOf v Is String Then Return New Tok(TK.Str, TSql.NormalizeDate(ColType.Literal(v)), True)
        If TypeOf v Is Date OrElse TypeOf v Is Guid OrElse TypeOf v Is Byte() OrElse TypeOf v Is TimeSpan Then
            Return New Tok(TK.Str, ColType.Literal(v), True)
        End If
        Return New Tok(TK.Num, ColType.Literal(v))
    End Function

    Private Sub SendOutputs(outputs As List(Of RpcParam), vars As List(Of String))
        If outputs.Count = 0 Then Return
        Dim values = RowValues("SELECT " & String.Join(", ", vars))
        For i = 0 To outputs.Count - 1
            _w.ReturnValue(outputs(i).Ordinal, outputs(i).Name, ColType.FromDeclared(outputs(i).Desc), values(i))
        Next
    End Sub

    Private Sub ExecuteSql(params As List(Of RpcParam))
        Dim inputs As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Dim outputs As New List(Of RpcParam)()
        Dim vars As New List(Of String)()
        For i = 2 To params.Count - 1
            If params(i).Output Then
                outputs.Add(params(i))
                vars.Add(params(i).Name)
            Else
                inputs(params(i).Name) = params(i).Value
            End If
        Next
        If outputs.Count > 0 Then Run("SET " & String.Join(", ", outputs.Select(Function(o) o.Name & " = " & ColType.Literal(o.Value))))
        Dim toks = TSql.Tokenize(ColType.ToText(params(0).Value))
        For i = 0 To toks.Count - 1
            If toks(i).Kind = TK.Word AndAlso inputs.ContainsKey(toks(i).Text) Then toks(i) = LiteralTok(inputs(toks(i).Text))
        Next
        RunNodes(TSql.Parse(toks))
        SendOutputs(outputs, vars)
    End Sub

    ''' <summary>Parameters of a MariaDB procedure in their order: name and mode.</summary>
    Private Function ProcParams(name As String) As List(Of String())
        Dim r As New List(Of String())()
        Using cmd As New MySqlCommand("SELECT PARAMETER_NAME, PARAMETER_MODE, DATA_TYPE FROM information_schema.PARAMETERS WHERE SPECIFIC_SCHEMA = DATABASE() AND SPECIFIC_NAME = " &
                                      ColType.Literal(name) & " AND ROUTINE_TYPE = 'PROCEDURE' AND ORDINAL_POSITION > 0 ORDER BY ORDINAL_POSITION", _db)
            Using rd = cmd.ExecuteReader()
                While rd.Read()
                    r.Add(New String() {rd.GetString(0), rd.GetString(1), rd.GetString(2)})
                End While
            End Using
        End Using
        Return r
    End Function

    ''' <summary>Orders arguments given by name (or position) as the procedure declares its parameters.</summary>
    Private Function Arrange(Of T)(proc As String, supplied As List(Of T), getName As Func(Of T, String)) As List(Of Tuple(Of T, String, String))
        Dim declared = ProcParams(proc)
        Dim r As New List(Of Tuple(Of T, String, String))()
        If declared.Count = 0 Then
            For Each a In supplied
                r.Add(Tuple.Create(a, "IN", ""))
            Next
            Return r
        End If
        Dim same As Func(Of T, String, Boolean) = Function(a, n) getName(a).TrimStart("@"c).Equals(n.TrimStart("@"c), StringComparison.OrdinalIgnoreCase)
        Dim byName = supplied.Any(Function(a) declared.Any(Function(d) same(a, d(0))))
        For i = 0 To declared.Count - 1
            Dim pname = declared(i)(0)
            Dim match = If(byName, supplied.FirstOrDefault(Function(a) same(a, pname)), Nothing)
            If match Is Nothing AndAlso i < supplied.Count AndAlso (Not byName OrElse getName(supplied(i)) = "") Then match = supplied(i)
            r.Add(Tuple.Create(match, declared(i)(1), declared(i)(2)))
        Next
        Return r
    End Function

    Private Shared Function QuoteName(name As String) As String
        Return "`" & name.Replace("`", "``") & "`"
    End Function

    Private Sub CallProcedure(proc As String, params As List(Of RpcParam))
        Dim args As New List(Of String)()
        Dim sets As New List(Of String)()
        Dim outputs As New List(Of RpcParam)()
        Dim vars As New List(Of String)()
        For Each a In Arrange(proc, params, Function(x) x.Name)
            Dim rp = a.Item1
            ' SQL Server uses the parameter's default for a declared parameter with no argument,
            ' or fails; here such a parameter gets NULL, as it also does in Exec.
            If rp Is Nothing Then
                args.Add("NULL")
            ElseIf rp.Output OrElse a.Item2 <> "IN" Then
                Dim v = "@__out" & args.Count
                sets.Add(v & " = " & ColType.Literal(rp.Value))
                args.Add(v)
                If rp.Output Then outputs.Add(rp) : vars.Add(v)
            ElseIf TypeOf rp.Value Is String AndAlso (a.Item3 = "date" OrElse a.Item3 = "datetime" OrElse a.Item3 = "timestamp") Then
                ' text for a date parameter is read as SQL Server reads it (month/day/year)
                args.Add(TSql.NormalizeDate(ColType.Literal(rp.Value)))
            Else
                args.Add(ColType.Literal(rp.Value))
            End If
        Next
        If sets.Count > 0 Then Run("SET " & String.Join(", ", sets))
        ExecSql(New Rewritten With {.Sql = "CALL " & QuoteName(proc) & "(" & String.Join(", ", args) & ")", .First = "CALL"})
        SendOutputs(outputs, vars)
    End Sub

    ' ---- statements ----

    Private Sub RunNodes(nodes As List(Of Node))
        For Each n In nodes
            RunNode(n)
        Next
    End Sub

    Private Sub RunNode(n As Node)
        If TypeOf n Is IfNode Then
            Dim c = CType(n, IfNode)
            If Condition(c.Cond) Then
                RunNode(c.ThenPart)
            ElseIf c.ElsePart IsNot Nothing Then
                RunNode(c.ElsePart)
            End If
        ElseIf TypeOf n Is BlockNode Then
            RunNodes(CType(n, BlockNode).Items)
        Else
            RunStatement(CType(n, StmtNode).Toks)
        End If
    End Sub

    Private Function Condition(cond As List(Of Tok)) As Boolean
        Dim t = TSql.Tokenize("SELECT CASE WHEN (")
        t.AddRange(cond)
        t.AddRange(TSql.Tokenize(") THEN 1 ELSE 0 END"))
        Return Convert.ToInt64(Scalar(TSql.Rewrite(t, _rowCount, _tranCount, False).Sql)) = 1
    End Function

    Private Function Rewrite(toks As List(Of Tok)) As String
        Return TSql.Rewrite(toks, _rowCount, _tranCount).Sql
    End Function

    Private Sub RunStatement(toks As List(Of Tok))
        Dim sig = TSql.Significant(toks)
        If sig.Count = 0 Then Return
        Dim w2 = If(sig.Count > 1, sig(1).U, "")
        Select Case sig(0).U
            Case "BEGIN"
                BeginTran(0) : Return
            Case "COMMIT"
                CommitTran() : Return
            Case "ROLLBACK"
                Dim name = ""
                If (w2 = "TRAN" OrElse w2 = "TRANSACTION") AndAlso sig.Count > 2 Then name = sig(2).Text.Trim("["c, "]"c)
                RollbackTran(name) : Return
            Case "SAVE"
                Run("SAVEPOINT " & QuoteName(sig(sig.Count - 1).Text.Trim("["c, "]"c))) : Return
            Case "DECLARE"
                DeclareVars(toks) : Return
            Case "SET"
                If sig.Count > 1 AndAlso Not sig(1).Text.StartsWith("@") Then SetOption(sig) : Return
            Case "USE"
                Dim name = sig(1).Text.Trim("["c, "]"c)
                Run("USE " & QuoteName(name))
                _w.EnvChange(1, name, _currentDb)
                _currentDb = name
                Return
            Case "EXEC", "EXECUTE"
                Exec(toks) : Return
            ' PRINT sends nothing, although SQL Server returns its text to the client as an
            ' informational message.
            Case "PRINT", "GO"
                Return
            Case "BACKUP", "RESTORE", "DBCC"
                DatabaseStatement(TSql.Join(toks)) : Return
            Case "TRUNCATE"
                ' SQL Server takes a TRUNCATE back with its transaction; MariaDB's commits at once
                If _tranCount > 0 Then toks = TSql.Tokenize("DELETE FROM " & TSql.Join(toks.Skip(toks.IndexOf(sig(1)) + 1)))
            Case "DROP"
                If w2 = "DATABASE" Then
                    ExecSql(TSql.Rewrite(toks, _rowCount, _tranCount))
                    DropFiles(sig.Last().Text)
                    Return
                End If
            Case "RETURN"
                Throw New ReturnSignal()
        End Select
        ExecSql(TSql.Rewrite(toks, _rowCount, _tranCount))
    End Sub

    Private Sub SetOption(sig As List(Of Tok))
        Dim onOff = sig.Count > 2 AndAlso sig(2).IsW("ON")
        ' Any other SET option (ANSI_NULLS, XACT_ABORT, DATEFORMAT and so on) is accepted and
        ' ignored.
        Select Case sig(1).U
            Case "NOCOUNT" : _noCount = onOff
            Case "FMTONLY" : _fmtOnly = onOff
            Case "NO_BROWSETABLE" : _browse = onOff
            Case "TRANSACTION"
                Dim level = String.Join(" ", sig.Skip(4).Select(Function(t) t.U)).Replace("SNAPSHOT", "REPEATABLE READ")
                Run("SET SESSION TRANSACTION ISOLATION LEVEL " & level)
        End Select
    End Sub

    ''' <summary>DECLARE @a type [= value], …: MariaDB's user variables stand for T-SQL's local ones.</summary>
    Private Sub DeclareVars(toks As List(Of Tok))
        Dim items As New List(Of List(Of Tok))()
        Dim cur As New List(Of Tok)()
        Dim depth = 0
        For Each t In toks.Skip(toks.FindIndex(Function(x) x.IsW("DECLARE")) + 1)
            If t.IsOp("(") Then depth += 1
            If t.IsOp(")") Then depth -= 1
            If depth = 0 AndAlso t.IsOp(",") Then
                items.Add(cur) : cur = New List(Of Tok)()
            Else
                cur.Add(t)
            End If
        Next
        items.Add(cur)
        Dim sets As New List(Of String)()
        For Each item In items
            Dim s = TSql.Significant(item)
            If s.Count = 0 OrElse Not s(0).Text.StartsWith("@") Then Continue For
            Dim eq = item.FindIndex(Function(x) x.IsOp("="))
            If eq >= 0 Then
                Dim expr = TSql.Tokenize("SELECT ")
                expr.AddRange(item.Skip(eq + 1))
                ' The value is not converted to the declared type, so DECLARE @i int = 2.7 holds
                ' 2.7 here where SQL Server holds 2. Being a session user variable, it also keeps
                ' its value after the batch ends.
                sets.Add(s(0).Text & " = " & Rewrite(expr).Substring(7))
            Else
                If s.Count > 1 AndAlso s(1).IsW("TABLE") Then Throw New NotSupportedException("table variables are not supported")
                sets.Add(s(0).Text & " = NULL")
            End If
        Next
        If sets.Count > 0 Then Run("SET " & String.Join(", ", sets))
    End Sub

    ''' <summary>EXEC proc args (a CALL), EXEC('…') or EXEC(@sql) (the string run as a batch).</summary>
    Private Sub Exec(toks As List(Of Tok))
        Dim i = toks.FindIndex(Function(x) x.IsW("EXEC") OrElse x.IsW("EXECUTE")) + 1
        Dim rest = toks.Skip(i).ToList()
        Dim sig = TSql.Significant(rest)
        If sig.Count = 0 Then Return
        Dim retVar As String = Nothing
        If sig.Count > 2 AndAlso sig(0).Text.StartsWith("@") AndAlso sig(1).IsOp("=") Then
            retVar = sig(0).Text
            rest = rest.Skip(rest.IndexOf(sig(1)) + 1).ToList()
            sig = TSql.Significant(rest)
        End If
        If sig(0).IsOp("(") Then
            Dim expr = TSql.Tokenize("SELECT ")
            expr.AddRange(rest)
            RunDynamic(Scalar(Rewrite(expr)))
            Return
        End If
        ' procedure name: name parts joined by dots
        Dim k = 0
        Dim parts As New List(Of String)()
        Do
            While k < rest.Count AndAlso rest(k).Kind = TK.Space
                k += 1
            End While
            If k >= rest.Count OrElse Not (rest(k).Kind = TK.Word OrElse rest(k).Kind = TK.Name) Then Exit Do
            parts.Add(rest(k).Text.Trim("["c, "]"c))
            k += 1
            If k < rest.Count AndAlso rest(k).IsOp(".") Then k += 1 Else Exit Do
        Loop
        Dim proc = parts.Last()
        ' arguments: [@name =] value [OUTPUT]
        Dim args As New List(Of Tuple(Of String, List(Of Tok)))()
        Dim cur As New List(Of Tok)()
        Dim depth = 0
        For Each t In rest.Skip(k).Concat({New Tok(TK.Op, ",")})
            If t.IsOp("(") Then depth += 1
            If t.IsOp(")") Then depth -= 1
            If depth = 0 AndAlso t.IsOp(",") Then
                Dim s = TSql.Significant(cur)
                If s.Count > 0 Then
                    Dim name = ""
                    If s.Count > 2 AndAlso s(0).Text.StartsWith("@") AndAlso s(1).IsOp("=") Then name = s(0).Text : s = s.Skip(2).ToList()
                    If s.Count > 1 AndAlso (s.Last().IsW("OUTPUT") OrElse s.Last().IsW("OUT")) Then s = s.Take(s.Count - 1).ToList()
                    args.Add(Tuple.Create(name, s))
                End If
                cur = New List(Of Tok)()
            Else
                cur.Add(t)
            End If
        Next
        If proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            Dim expr = TSql.Tokenize("SELECT ")
            ' Only the statement text is run. Unlike SQL Server, the parameter definitions and
            ' values after it are not applied.
            expr.AddRange(args(0).Item2)
            RunDynamic(Scalar(Rewrite(expr)))
            Return
        End If
        If IsDatabaseProcedure(proc) Then
            DatabaseProcedure(proc, args.Select(Function(a)
                                                    Dim expr = TSql.Tokenize("SELECT ")
                                                    expr.AddRange(a.Item2)
                                                    Return Tuple.Create(a.Item1, Scalar(Rewrite(expr)))
                                                End Function).ToList())
            Return
        End If
        Dim values As New List(Of String)()
        For Each a In Arrange(proc, args, Function(x) x.Item1)
            If a Is Nothing OrElse a.Item1 Is Nothing Then
                values.Add("NULL")
            Else
                Dim expr = TSql.Tokenize("SELECT ")
                expr.AddRange(a.Item1.Item2)
                values.Add(Rewrite(expr).Substring(7))
            End If
        Next
        ExecSql(New Rewritten With {.Sql = "CALL " & QuoteName(proc) & "(" & String.Join(", ", values) & ")", .First = "CALL"})
        ' The return variable is always set to 0, whatever the procedure does.
        If retVar IsNot Nothing Then Run("SET " & retVar & " = 0")
    End Sub

    Private Sub RunDynamic(sql As Object)
        If sql Is Nothing OrElse IsDBNull(sql) Then Return
        RunNodes(TSql.Parse(TSql.Tokenize(ColType.ToText(sql))))
    End Sub

    Private Shared Function IsDml(first As String) As Boolean
        Select Case first
            Case "INSERT", "UPDATE", "DELETE", "MERGE", "SELECTINTO", "CALL", "REPLACE"
                Return True
        End Select
        Return False
    End Function

    ''' <summary>Runs one rewritten statement and writes its result sets and row count.</summary>
    Private Sub ExecSql(rw As Rewritten)
        ' Under FMTONLY a SELECT still runs in full on MariaDB and only its rows are held back,
        ' whereas SQL Server returns the metadata without running the query.
        If _fmtOnly AndAlso rw.First <> "SELECT" Then Return
        Using cmd As New MySqlCommand(rw.Sql, _db)
            cmd.CommandTimeout = 0
            Dim hadRows = False
            Dim affected As Integer
            Using r = cmd.ExecuteReader()
                Do
                    If r.FieldCount > 0 Then
                        SendResult(r, rw.Discard)
                        hadRows = True
                    End If
                Loop While r.NextResult()
                r.Close()
                affected = r.RecordsAffected
            End Using
            If Not hadRows AndAlso IsDml(rw.First) Then
                _rowCount = Math.Max(affected, 0)
                ' Each DML statement, UPDATE and DELETE included, is reported with
                ' TdsWriter.CmdInsert, whereas SQL Server's DONE token names the statement's own
                ' kind.
                If Not _noCount Then _w.Done(_doneToken, TdsWriter.DoneCount, TdsWriter.CmdInsert, _rowCount)
            End If
        End Using
    End Sub

    Private Sub SendBrowseInfo(schema As DataTable, cols As ColType())
        Dim tables As New List(Of String)()
        Dim tableOf(cols.Length - 1) As Integer, status(cols.Length - 1) As Integer, baseNames(cols.Length - 1) As String
        For i = 0 To cols.Length - 1
            Dim row = schema.Rows(i)
            Dim table = If(IsDBNull(row("BaseTableName")), "", CStr(row("BaseTableName")))
            baseNames(i) = If(IsDBNull(row("BaseColumnName")), "", CStr(row("BaseColumnName")))
            If table = "" OrElse baseNames(i) = "" Then
                status(i) = &H4
                Continue For
            End If
            If Not tables.Contains(table) Then tables.Add(table)
            tableOf(i) = tables.IndexOf(table) + 1
            If Not IsDBNull(row("IsKey")) AndAlso CBool(row("IsKey")) Then status(i) = &H8
            If baseNames(i) <> cols(i).Name Then status(i) = status(i) Or &H20
        Next
        _w.BrowseInfo(tables, tableOf, status, baseNames)
    End Sub

    Private Sub SendResult(r As MySqlDataReader, discard As Boolean)
        Dim n As Long = 0
        If discard Then
            While r.Read()
                n += 1
            End While
            _rowCount = n
            Return
        End If
        Dim schema = r.GetSchemaTable()
        Dim cols(r.FieldCount - 1) As ColType
        For i = 0 To cols.Length - 1
            cols(i) = ColType.FromMySql(r.GetFieldType(i), schema.Rows(i))
        Next
        _w.ColMetadata(cols)
        If _browse Then SendBrowseInfo(schema, cols)
        If Not _fmtOnly Then
            Dim values(cols.Length - 1) As Object
            While r.Read()
                r.GetValues(values)
                _w.Row(cols, values)
                n += 1
            End While
        End If
        _rowCount = n
        _w.Done(_doneToken, If(_noCount, 0, TdsWriter.DoneCount), TdsWriter.CmdSelect, n)
    End Sub
End Class
