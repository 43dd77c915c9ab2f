' Part of the SQL Server stand-in: splits a T-SQL batch into statements (with IF/ELSE and BEGIN/END
' blocks) and rewrites each statement into MariaDB's dialect (sql_mode MSSQL takes the brackets).
Imports System.Globalization
Imports System.Text.RegularExpressions

Friend Enum TK
    Space
    Word
    Name
    Str
    Num
    Op
End Enum

Friend Class Tok
    Friend ReadOnly Kind As TK
    Friend ReadOnly Text As String
    Friend ReadOnly FromParam As Boolean ' a parameter's value: its type, not its quotes, decides what + means

    Friend Sub New(k As TK, t As String, Optional fromParam As Boolean = False)
        Kind = k : Text = t : Me.FromParam = fromParam
    End Sub

    Friend ReadOnly Property U As String
        Get
            Return If(Kind = TK.Word, Text.ToUpperInvariant(), "")
        End Get
    End Property

    Friend Function IsW(w As String) As Boolean
        Return Kind = TK.Word AndAlso String.Equals(Text, w, StringComparison.OrdinalIgnoreCase)
    End Function

    Friend Function IsOp(o As String) As Boolean
        Return Kind = TK.Op AndAlso Text = o
    End Function

    Public Overrides Function ToString() As String
        Return Text
    End Function
End Class

Friend MustInherit Class Node
End Class

Friend Class StmtNode
    Inherits Node
    Friend Toks As List(Of Tok)
End Class

Friend Class IfNode
    Inherits Node
    Friend Cond As List(Of Tok)
    Friend ThenPart As Node
    Friend ElsePart As Node
End Class

Friend Class BlockNode
    Inherits Node
    Friend Items As New List(Of Node)()
End Class

''' <summary>A statement in MariaDB's dialect; Discard when T-SQL would return no rows (SELECT @x = ...).</summary>
Friend Class Rewritten
    Friend Sql As String
    Friend First As String
    Friend Discard As Boolean
End Class

Friend Module TSql
    Private Const PhOpen As Char = ChrW(1), PhClose As Char = ChrW(2), ParamOpen As Char = ChrW(3), ParamClose As Char = ChrW(4)

    Private ReadOnly StartWords As New HashSet(Of String) From {
        "SELECT", "INSERT", "UPDATE", "DELETE", "IF", "ELSE", "BEGIN", "END", "EXEC", "EXECUTE", "DECLARE",
        "SET", "PRINT", "CREATE", "DROP", "ALTER", "TRUNCATE", "COMMIT", "ROLLBACK", "RETURN", "WHILE", "USE",
        "MERGE", "RAISERROR", "GO"}

    ' ---- tokens ----

    Friend Function Tokenize(s As String, Optional normalizeDates As Boolean = True) As List(Of Tok)
        Dim r As New List(Of Tok)()
        Dim i = 0, n = s.Length
        While i < n
            Dim c = s(i), start = i
            Dim nx = If(i + 1 < n, s(i + 1), ChrW(0))
            If Char.IsWhiteSpace(c) Then
                While i < n AndAlso Char.IsWhiteSpace(s(i))
                    i += 1
                End While
                r.Add(New Tok(TK.Space, " "))
            ElseIf c = "-"c AndAlso nx = "-"c Then
                While i < n AndAlso s(i) <> ChrW(10)
                    i += 1
                End While
                r.Add(New Tok(TK.Space, " "))
            ElseIf c = "/"c AndAlso nx = "*"c Then
                Dim e = s.IndexOf("*/", i + 2, StringComparison.Ordinal)
                i = If(e < 0, n, e + 2)
                r.Add(New Tok(TK.Space, " "))
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso nx = "'"c) Then
                i += If(c = "'"c, 1, 2)
                While i < n
                    If s(i) = "'"c Then
                        If i + 1 < n AndAlso s(i + 1) = "'"c Then
                            i += 2
                            Continue While
                        End If
                        i += 1
                        Exit While
                    End If
                    i += 1
                End While
                Dim lit = s.Substring(start, i - start)
                r.Add(New Tok(TK.Str, If(normalizeDates, NormalizeDate(lit), lit)))
            ElseIf c = "["c OrElse c = """"c Then
                Dim close = If(c = "["c, "]"c, """"c)
                i += 1
                While i < n
                    If s(i) = close Then
                        If i + 1 < n AndAlso s(i + 1) = close Then
                            i += 2
                            Continue While
                        End If
                        i += 1
                        Exit While
                    End If
                    i += 1
                End While
                r.Add(New Tok(TK.Name, s.Substring(start, i - start)))
            ElseIf c = PhOpen Then
                i = s.IndexOf(PhClose, i) + 1
                r.Add(New Tok(TK.Str, s.Substring(start, i - start)))
            ElseIf c = ParamOpen Then
                i = s.IndexOf(ParamClose, i) + 1
                r.Add(New Tok(TK.Num, s.Substring(start, i - start)))
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso Char.IsDigit(nx)) Then
                If c = "0"c AndAlso (nx = "x"c OrElse nx = "X"c) Then
                    i += 2
                    While i < n AndAlso Uri.IsHexDigit(s(i))
                        i += 1
                    End While
                Else
                    While i < n AndAlso (Char.IsDigit(s(i)) OrElse s(i) = "."c)
                        i += 1
                    End While
                    If i + 1 < n AndAlso (s(i) = "e"c OrElse s(i) = "E"c) AndAlso (Char.IsDigit(s(i + 1)) OrElse ((s(i + 1) = "-"c OrElse s(i + 1) = "+"c) AndAlso i + 2 < n AndAlso Char.IsDigit(s(i + 2)))) Then
                        i += 2
                        While i < n AndAlso Char.IsDigit(s(i))
                            i += 1
                        End While
                    End If
                End If
                r.Add(New Tok(TK.Num, s.Substring(start, i - start)))
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "@"c OrElse c = "#"c Then
                While i < n AndAlso (Char.IsLetterOrDigit(s(i)) OrElse s(i) = "_"c OrElse s(i) = "@"c OrElse s(i) = "#"c OrElse s(i) = "$"c)
                    i += 1
                End While
                r.Add(New Tok(TK.Word, s.Substring(start, i - start)))
            Else
                Dim two = If(i + 1 < n, s.Substring(i, 2), "")
                If two = "<=" OrElse two = ">=" OrElse two = "<>" OrElse two = "!=" OrElse two = "!<" OrElse two = "!>" OrElse two = ":=" OrElse two = "||" Then
                    i += 2
                Else
                    i += 1
                End If
                r.Add(New Tok(TK.Op, s.Substring(start, i - start)))
            End If
        End While
        Return r
    End Function

    Private ReadOnly UsDate As New Regex("^(N?)'\s*(\d{1,2})/(\d{1,2})/(\d{4}|\d{2})(?:\s+(\d{1,2}):(\d{2})(?::(\d{2})(\.\d+)?)?\s*([AaPp][Mm])?)?\s*'$", RegexOptions.IgnoreCase)
    Private ReadOnly NamedMonthDate As New Regex("^(N?)'\s*(\d{1,2})[- ]([A-Za-z]{3})[A-Za-z]*[- ,]+(\d{4}|\d{2})\s*'$")

    Private Function FullYear(y As String) As Integer
        Dim v = CInt(y)
        If y.Length = 2 Then v += If(v < 50, 2000, 1900)
        Return v
    End Function

    ''' <summary>Date literals the code writes as month/day/year (the server's us_english default) or
    ''' day-Mon-year, in the ISO form MariaDB reads.</summary>
    Friend Function NormalizeDate(lit As String) As String
        Dim m = UsDate.Match(lit)
        Dim month As Integer, day As Integer, year As Integer
        If m.Success Then
            month = CInt(m.Groups(2).Value) : day = CInt(m.Groups(3).Value) : year = FullYear(m.Groups(4).Value)
        Else
            m = NamedMonthDate.Match(lit)
            If Not m.Success Then Return lit
            day = CInt(m.Groups(2).Value) : year = FullYear(m.Groups(4).Value)
            month = Array.IndexOf(CultureInfo.InvariantCulture.DateTimeFormat.AbbreviatedMonthNames, CultureInfo.InvariantCulture.TextInfo.ToTitleCase(m.Groups(3).Value.ToLowerInvariant())) + 1
        End If
        If month < 1 OrElse month > 12 OrElse day < 1 OrElse day > Date.DaysInMonth(year, month) Then Return lit
        Dim text = String.Format(CultureInfo.InvariantCulture, "{0:0000}-{1:00}-{2:00}", year, month, day)
        If m.Groups.Count > 5 AndAlso m.Groups(5).Success Then
            Dim h = CInt(m.Groups(5).Value)
            Dim ampm = m.Groups(9).Value.ToUpperInvariant()
            If ampm = "PM" AndAlso h < 12 Then h += 12
            If ampm = "AM" AndAlso h = 12 Then h = 0
            text &= String.Format(CultureInfo.InvariantCulture, " {0:00}:{1}:{2}{3}", h, m.Groups(6).Value, If(m.Groups(7).Success, m.Groups(7).Value, "00"), m.Groups(8).Value)
        End If
        Return m.Groups(1).Value & "'" & text & "'"
    End Function

    Friend Function Significant(toks As List(Of Tok)) As List(Of Tok)
        Return toks.Where(Function(t) t.Kind <> TK.Space).ToList()
    End Function

    Friend Function Join(toks As IEnumerable(Of Tok)) As String
        Return String.Concat(toks.Select(Function(t) t.Text))
    End Function

    ' ---- statements ----

    Friend Function Parse(toks As List(Of Tok)) As List(Of Node)
        Dim i = 0
        Return ParseList(toks, i, False)
    End Function

    Private Sub SkipFill(toks As List(Of Tok), ByRef i As Integer)
        While i < toks.Count AndAlso (toks(i).Kind = TK.Space OrElse toks(i).IsOp(";"))
            i += 1
        End While
    End Sub

    Private Function NextWord(toks As List(Of Tok), j As Integer) As String
        While j < toks.Count AndAlso toks(j).Kind = TK.Space
            j += 1
        End While
        Return If(j < toks.Count, toks(j).U, "")
    End Function

    Private Function ParseList(toks As List(Of Tok), ByRef i As Integer, inBlock As Boolean) As List(Of Node)
        Dim list As New List(Of Node)()
        Do
            SkipFill(toks, i)
            If i >= toks.Count Then Exit Do
            Dim t = toks(i)
            ' An END with no open BEGIN is skipped here, and so are a stray ELSE or GO below,
            ' where SQL Server reports a syntax error.
            If t.IsW("END") Then
                i += 1
                If inBlock Then Exit Do
                Continue Do
            End If
            If t.IsW("ELSE") OrElse t.IsW("GO") Then
                i += 1
                Continue Do
            End If
            list.Add(ParseOne(toks, i))
        Loop
        Return list
    End Function

    Private Function ParseOne(toks As List(Of Tok), ByRef i As Integer) As Node
        SkipFill(toks, i)
        If i >= toks.Count Then Return New BlockNode()
        Dim t = toks(i)
        If t.IsW("IF") Then
            i += 1
            Dim node As New IfNode With {.Cond = CollectCondition(toks, i)}
            node.ThenPart = ParseOne(toks, i)
            Dim j = i
            SkipFill(toks, j)
            If j < toks.Count AndAlso toks(j).IsW("ELSE") Then
                i = j + 1
                node.ElsePart = ParseOne(toks, i)
            End If
            Return node
        End If
        If t.IsW("BEGIN") Then
            Dim nx = NextWord(toks, i + 1)
            If nx <> "TRAN" AndAlso nx <> "TRANSACTION" AndAlso nx <> "DISTRIBUTED" Then
                i += 1
                Return New BlockNode With {.Items = ParseList(toks, i, True)}
            End If
        End If
        Return New StmtNode With {.Toks = CollectStatement(toks, i)}
    End Function

    Private Function CollectCondition(toks As List(Of Tok), ByRef i As Integer) As List(Of Tok)
        Dim r As New List(Of Tok)()
        Dim depth = 0, caseDepth = 0
        While i < toks.Count
            Dim t = toks(i)
            If t.IsOp("(") Then depth += 1
            If t.IsOp(")") Then depth -= 1
            If depth <= 0 AndAlso t.Kind = TK.Word Then
                Dim u = t.U
                If u = "CASE" Then
                    caseDepth += 1
                ElseIf u = "END" AndAlso caseDepth > 0 Then
                    caseDepth -= 1
                ElseIf caseDepth = 0 AndAlso StartWords.Contains(u) Then
                    Exit While
                End If
            End If
            r.Add(t)
            i += 1
        End While
        Return r
    End Function

    ''' <summary>Whether a statement word inside a statement goes on with it (INSERT … SELECT, UPDATE … SET).</summary>
    Private Function Continues(u As String, first As String, prev As String, seenSet As Boolean, seenBody As Boolean) As Boolean
        Select Case u
            Case "SELECT"
                Return prev = "UNION" OrElse prev = "ALL" OrElse prev = "EXCEPT" OrElse prev = "INTERSECT" OrElse prev = "AS" OrElse prev = "FOR" OrElse (first = "INSERT" AndAlso Not seenBody)
            Case "SET"
                Return (first = "UPDATE" AndAlso Not seenSet) OrElse prev = "DELETE" OrElse prev = "UPDATE" OrElse first = "ALTER"
            Case "UPDATE", "DELETE"
                Return prev = "ON" OrElse prev = "FOR"
            Case "EXEC", "EXECUTE"
                Return first = "INSERT" AndAlso Not seenBody
            Case "DROP", "ALTER", "CREATE"
                Return first = "ALTER"
            Case "IF"
                Return first = "DROP" OrElse first = "CREATE"
        End Select
        Return False
    End Function

    Private Function CollectStatement(toks As List(Of Tok), ByRef i As Integer) As List(Of Tok)
        Dim r As New List(Of Tok) From {toks(i)}
        Dim first = toks(i).U
        Dim second = NextWord(toks, i + 1)
        Dim wholeBatch = (first = "CREATE" OrElse first = "ALTER") AndAlso
            (second = "PROC" OrElse second = "PROCEDURE" OrElse second = "FUNCTION" OrElse second = "TRIGGER" OrElse second = "VIEW")
        i += 1
        Dim depth = 0, caseDepth = 0
        Dim seenSet = False, seenBody = False
        Dim prev = first
        While i < toks.Count
            Dim t = toks(i)
            If wholeBatch Then
                If t.IsW("GO") Then Exit While
            Else
                If t.IsOp("(") Then depth += 1
                If t.IsOp(")") Then depth -= 1
                If depth <= 0 Then
                    If t.IsOp(";") Then Exit While
                    If t.Kind = TK.Word Then
                        Dim u = t.U
                        If u = "CASE" Then
                            caseDepth += 1
                        ElseIf u = "END" Then
                            If caseDepth = 0 Then Exit While
                            caseDepth -= 1
                        ElseIf caseDepth = 0 AndAlso StartWords.Contains(u) AndAlso Not Continues(u, first, prev, seenSet, seenBody) Then
                            Exit While
                        End If
                        If u = "SET" Then seenSet = True
                        If u = "VALUES" OrElse u = "SELECT" OrElse u = "EXEC" OrElse u = "EXECUTE" OrElse u = "DEFAULT" Then seenBody = True
                    End If
                End If
            End If
            If t.Kind <> TK.Space Then prev = If(t.Kind = TK.Word, t.U, t.Text)
            r.Add(t)
            i += 1
        End While
        Return r
    End Function

    ' ---- rewriting ----

    Private Function Sig(toks As List(Of Tok), ByRef j As Integer) As Tok
        While j < toks.Count AndAlso toks(j).Kind = TK.Space
            j += 1
        End While
        Return If(j < toks.Count, toks(j), Nothing)
    End Function

    ''' <summary>SELECT @a = x, @b = y … assigns in T-SQL and returns nothing: MariaDB's := does the same, and
    ''' the rows it returns are dropped.</summary>
    Private Function AssignSelect(t As List(Of Tok)) As Boolean
        Dim j = 0
        If Sig(t, j) Is Nothing OrElse Not t(j).IsW("SELECT") Then Return False
        j += 1
        Dim k = j
        Dim a = Sig(t, k)
        If a IsNot Nothing AndAlso a.IsW("DISTINCT") Then k += 1 : a = Sig(t, k)
        If a Is Nothing OrElse a.Kind <> TK.Word OrElse Not a.Text.StartsWith("@") OrElse a.Text.StartsWith("@@") Then Return False
        Dim k2 = k + 1
        Dim eq = Sig(t, k2)
        If eq Is Nothing OrElse Not eq.IsOp("=") Then Return False
        Dim depth = 0
        Dim itemStart = True
        For idx = j To t.Count - 1
            Dim tt = t(idx)
            If tt.Kind = TK.Space Then Continue For
            If tt.IsOp("(") Then depth += 1
            If tt.IsOp(")") Then depth -= 1
            If depth = 0 Then
                If tt.IsW("FROM") OrElse tt.IsW("WHERE") OrElse tt.IsW("GROUP") OrElse tt.IsW("ORDER") OrElse tt.IsW("HAVING") OrElse tt.IsW("UNION") Then Exit For
                If itemStart AndAlso tt.Kind = TK.Word AndAlso tt.Text.StartsWith("@") AndAlso Not tt.Text.StartsWith("@@") Then
                    Dim q = idx + 1
                    Dim e = Sig(t, q)
                    If e IsNot Nothing AndAlso e.IsOp("=") Then t(q) = New Tok(TK.Op, ":=")
                End If
                itemStart = tt.IsOp(",")
            Else
                itemStart = False
            End If
        Next
        Return True
    End Function

    ''' <summary>SELECT … INTO t FROM … becomes CREATE TABLE t AS SELECT … FROM ….</summary>
    Private Function SelectInto(t As List(Of Tok)) As Boolean
        Dim j = 0
        If Sig(t, j) Is Nothing OrElse Not t(j).IsW("SELECT") Then Return False
        Dim depth = 0
        For idx = j To t.Count - 1
            Dim tt = t(idx)
            If tt.IsOp("(") Then depth += 1
            If tt.IsOp(")") Then depth -= 1
            If depth <> 0 Then Continue For
            If tt.IsW("FROM") Then Return False
            If tt.IsW("INTO") Then
                Dim e = idx + 1
                Dim target As New List(Of Tok)()
                Do
                    Dim y = Sig(t, e)
                    If y Is Nothing OrElse Not (y.Kind = TK.Word OrElse y.Kind = TK.Name OrElse y.IsOp(".")) OrElse y.IsW("FROM") Then Exit Do
                    If target.Count > 0 AndAlso Not y.IsOp(".") AndAlso Not target(target.Count - 1).IsOp(".") Then Exit Do
                    target.Add(y)
                    e += 1
                Loop
                t.RemoveRange(idx, e - idx)
                Dim name = Join(target)
                Dim temp = name.StartsWith("#") OrElse name.StartsWith("[#")
                t.InsertRange(0, Tokenize("CREATE " & If(temp, "TEMPORARY ", "") & "TABLE " & name & " AS "))
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>UPDATE t SET … FROM sources [WHERE …] becomes MariaDB's UPDATE sources SET … [WHERE …], with
    ''' t put first in the table list when the sources do not name it.</summary>
    Private Sub UpdateFrom(t As List(Of Tok))
        Dim depth = 0, setAt = -1, fromAt = -1, whereAt = -1, updateAt = -1
        For i = 0 To t.Count - 1
            If t(i).IsOp("(") Then depth += 1
            If t(i).IsOp(")") Then depth -= 1
            If depth <> 0 OrElse t(i).Kind <> TK.Word Then Continue For
            Select Case t(i).U
                Case "UPDATE" : If updateAt < 0 Then updateAt = i
                Case "SET" : If setAt < 0 Then setAt = i
                Case "FROM" : If setAt >= 0 AndAlso fromAt < 0 Then fromAt = i
                Case "WHERE" : If fromAt >= 0 AndAlso whereAt < 0 Then whereAt = i
            End Select
        Next
        If updateAt < 0 OrElse setAt < 0 OrElse fromAt < 0 Then Return
        Dim target = t.GetRange(updateAt + 1, setAt - updateAt - 1)
        Dim assignments = t.GetRange(setAt, fromAt - setAt)
        Dim sourcesEnd = If(whereAt < 0, t.Count, whereAt)
        Dim sources = t.GetRange(fromAt + 1, sourcesEnd - fromAt - 1)
        Dim rest = t.GetRange(sourcesEnd, t.Count - sourcesEnd)
        Dim bare = Function(k As Tok) k.Text.Trim("["c, "]"c, """"c).ToLowerInvariant()
        Dim targetName = Significant(target).LastOrDefault()
        If targetName Is Nothing Then Return
        Dim d = 0, named = False
        For Each src In sources
            If src.IsOp("(") Then d += 1
            If src.IsOp(")") Then d -= 1
            If d = 0 AndAlso (src.Kind = TK.Word OrElse src.Kind = TK.Name) AndAlso bare(src) = bare(targetName) Then named = True
        Next
        Dim r As New List(Of Tok)(t.GetRange(0, updateAt + 1))
        r.Add(New Tok(TK.Space, " "))
        If Not named Then
            r.AddRange(target)
            r.Add(New Tok(TK.Op, ","))
        End If
        r.AddRange(sources)
        r.Add(New Tok(TK.Space, " "))
        r.AddRange(assignments)
        r.AddRange(rest)
        t.Clear()
        t.AddRange(r)
    End Sub

    ''' <summary>Rewrites one statement. RowCount and TranCount stand for @@ROWCOUNT and @@TRANCOUNT.</summary>
    Friend Function Rewrite(input As List(Of Tok), rowCount As Long, tranCount As Integer, Optional allowForUpdate As Boolean = True) As Rewritten
        Dim t As New List(Of Tok)()
        For Each tt In input
            ' #temp tables: quoted, since # starts a comment in MariaDB
            t.Add(If(tt.Kind = TK.Word AndAlso tt.Text.StartsWith("#"), New Tok(TK.Name, "[" & tt.Text & "]"), tt))
        Next
        Dim res As New Rewritten()
        Dim j = 0
        Dim f = Sig(t, j)
        res.First = If(f Is Nothing, "", f.U)
        res.Discard = AssignSelect(t)
        If SelectInto(t) Then res.First = "SELECTINTO"
        If res.First = "UPDATE" Then UpdateFrom(t)
        ' string literals step aside while the text is rewritten
        Dim lits As New List(Of String)()
        Dim sb As New StringBuilder()
        For Each tt In t
            If tt.Kind = TK.Str Then
                sb.Append(If(tt.FromParam, ParamOpen, PhOpen)).Append(lits.Count).Append(If(tt.FromParam, ParamClose, PhClose))
                lits.Add(tt.Text)
            Else
                sb.Append(tt.Text)
            End If
        Next
        Dim s = sb.ToString()
        s = Regex.Replace(s, "(?<=[\w\]])\s*\.\.\s*(?=[\w\[])", ".")
        s = Regex.Replace(s, "(?:\[dbo\]|\bdbo\b)\s*\.\s*(?=[\w\[""])", "", RegexOptions.IgnoreCase)
        Dim forUpdate = False
        s = RemoveHints(s, forUpdate)
        s = TopToLimit(s)
        ' T-SQL's DELETE may leave out FROM
        s = Regex.Replace(s, "^(\s*DELETE\s+)(?!FROM\b)([\w\[\]\.]+\s*(?:\bWHERE\b|$))", "$1FROM $2", RegexOptions.IgnoreCase)
        s = RewriteFunctions(s, lits)
        s = SysTables(s)
        s = QualifyStar(s)
        s = Concat(s)
        s = Regex.Replace(s, "@@(IDENTITY|ROWCOUNT|TRANCOUNT|ERROR|SPID|SERVERNAME)\b",
            Function(m)
                Select Case m.Groups(1).Value.ToUpperInvariant()
                    ' @@IDENTITY, and SCOPE_IDENTITY() further down, become LAST_INSERT_ID().
                    ' After a multi-row insert that gives the first generated value and after no
                    ' insert gives 0, whereas SQL Server gives the last value or NULL.
                    ' SCOPE_IDENTITY also loses its scope limit.
                    Case "IDENTITY" : Return "LAST_INSERT_ID()"
                    Case "ROWCOUNT" : Return rowCount.ToString(CultureInfo.InvariantCulture)
                    Case "TRANCOUNT" : Return tranCount.ToString(CultureInfo.InvariantCulture)
                    ' @@ERROR is always 0 here, while SQL Server gives the error number of the
                    ' previous statement.
                    Case "ERROR" : Return "0"
                    Case "SPID" : Return "CONNECTION_ID()"
                    ' @@SERVERNAME becomes MariaDB's host name, not a SQL Server instance name.
                    Case Else : Return "@@hostname"
                End Select
            End Function, RegexOptions.IgnoreCase)
        s = Regex.Replace(s, "^\s*CREATE\s+TABLE\s+(?=\[#)", "CREATE TEMPORARY TABLE ", RegexOptions.IgnoreCase)
        If forUpdate AndAlso allowForUpdate AndAlso res.First = "SELECT" Then s = s.TrimEnd() & " FOR UPDATE"
        res.Sql = Regex.Replace(s, "[" & PhOpen & ParamOpen & "](\d+)[" & PhClose & ParamClose & "]", Function(m) lits(CInt(m.Groups(1).Value)))
        Return res
    End Function

    ''' <summary>SELECT x, * FROM t: MariaDB takes a * after other columns only as t.*.</summary>
    Private Function QualifyStar(s As String) As String
        Dim m = Regex.Match(s, ",\s*\*(?=\s+FROM\b)", RegexOptions.IgnoreCase)
        While m.Success
            Dim p = s.IndexOf("FROM", m.Index + m.Length, StringComparison.OrdinalIgnoreCase) + 4
            While p < s.Length AndAlso Char.IsWhiteSpace(s(p))
                p += 1
            End While
            Dim source As String = Nothing
            If p < s.Length AndAlso s(p) = "("c Then
                Dim close = CloseParen(s, p)
                If close > 0 Then
                    Dim a = Regex.Match(s.Substring(close + 1), "^\s*(?:AS\s+)?([\w\[\]`""]+)", RegexOptions.IgnoreCase)
                    If a.Success Then source = a.Groups(1).Value
                End If
            Else
                Dim n = Regex.Match(s.Substring(p), "^([\w\[\]`"".]+)(?:\s+(?:AS\s+)?(?!(?:WHERE|ORDER|GROUP|INNER|LEFT|RIGHT|JOIN|ON|UNION|HAVING|CROSS|FULL|OUTER|LIMIT|FOR|WITH)\b)([\w\[\]`""]+))?", RegexOptions.IgnoreCase)
                If n.Success Then source = If(n.Groups(2).Success, n.Groups(2).Value, n.Groups(1).Value)
            End If
            If source Is Nothing Then Exit While
            Dim star = s.IndexOf("*"c, m.Index)
            s = s.Substring(0, star) & source & ".*" & s.Substring(star + 1)
            m = Regex.Match(s, ",\s*\*(?=\s+FROM\b)", RegexOptions.IgnoreCase)
        End While
        Return s
    End Function

    Private Const HintWord As String = "(?:NOLOCK|UPDLOCK|XLOCK|ROWLOCK|PAGLOCK|TABLOCK|TABLOCKX|HOLDLOCK|NOWAIT|READPAST|READUNCOMMITTED|READCOMMITTED|READCOMMITTEDLOCK|REPEATABLEREAD|SERIALIZABLE|FASTFIRSTROW|INDEX\s*\(\s*[^()]*\)|INDEX\s*=\s*[\w\[\]]+)"

    ''' <summary>Table hints go; UPDLOCK or XLOCK leave FOR UPDATE at the end of the SELECT.</summary>
    Private Function RemoveHints(s As String, ByRef forUpdate As Boolean) As String
        Dim found = False
        Dim ev As MatchEvaluator = Function(m)
                                       If Regex.IsMatch(m.Value, "UPDLOCK|XLOCK", RegexOptions.IgnoreCase) Then found = True
                                       Return " "
                                   End Function
        ' Every hint is dropped, and only UPDLOCK or XLOCK leave any effect. NOLOCK and
        ' READUNCOMMITTED therefore no longer allow dirty reads, and MariaDB's own isolation level
        ' applies instead.
        s = Regex.Replace(s, "\s*\bWITH\s*\(\s*" & HintWord & "(?:\s*,?\s*" & HintWord & ")*\s*\)", ev, RegexOptions.IgnoreCase)
        s = Regex.Replace(s, "(?<=[\w\]]\s*)\(\s*" & HintWord & "(?:\s*,\s*" & HintWord & ")*\s*\)", ev, RegexOptions.IgnoreCase)
        forUpdate = found
        Return s
    End Function

    ''' <summary>Index of the parenthesis closing the one at open, or -1.</summary>
    Private Function CloseParen(s As String, open As Integer) As Integer
        Dim depth = 0
        For i = open To s.Length - 1
            If s(i) = "("c Then depth += 1
            If s(i) = ")"c Then
                depth -= 1
                If depth = 0 Then Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>TOP n becomes LIMIT n at the end of the SELECT (or subquery) it belongs to.</summary>
    Private Function TopToLimit(s As String) As String
        Dim re As New Regex("(?<=\b(?:SELECT|DISTINCT|ALL|UPDATE|DELETE)\s+)TOP\s*(?:\(\s*([^()]+?)\s*\)|(\d+))(\s+PERCENT)?(?:\s+WITH\s+TIES)?\s*", RegexOptions.IgnoreCase)
        Do
            Dim m = re.Match(s)
            If Not m.Success Then Return s
            Dim n = If(m.Groups(1).Success, m.Groups(1).Value, m.Groups(2).Value)
            Dim rest = s.Substring(m.Index + m.Length)
            Dim depth = 0, scopeEnd = rest.Length
            For i = 0 To rest.Length - 1
                If rest(i) = "("c Then depth += 1
                If rest(i) = ")"c Then
                    If depth = 0 Then scopeEnd = i : Exit For
                    depth -= 1
                End If
            Next
            ' With PERCENT no LIMIT is added, so TOP n PERCENT returns all rows rather than n
            ' percent. WITH TIES is dropped, so tied rows past n that SQL Server would return are
            ' cut off.
            Dim limit = If(m.Groups(3).Success, "", " LIMIT " & n & " ")
            Dim head = s.Substring(0, m.Index)
            Dim body = rest.Substring(0, scopeEnd).TrimEnd() & limit
            ' MariaDB takes no LIMIT in an IN/ANY/ALL subquery: the limited rows go through a derived table
            Dim sel = Regex.Match(head, "\bSELECT\s+(?:DISTINCT\s+|ALL\s+)?$", RegexOptions.IgnoreCase)
            If limit <> "" AndAlso scopeEnd < rest.Length AndAlso sel.Success AndAlso
                Regex.IsMatch(head.Substring(0, sel.Index), "\b(?:IN|ANY|ALL|SOME)\s*\(\s*$", RegexOptions.IgnoreCase) Then
                body = "SELECT * FROM (" & head.Substring(sel.Index) & body & ") AS top_rows"
                head = head.Substring(0, sel.Index)
            End If
            s = head & body & rest.Substring(scopeEnd)
        Loop
    End Function

    Private Function SplitArgs(inner As String) As List(Of String)
        Dim r As New List(Of String)()
        Dim depth = 0, start = 0
        For i = 0 To inner.Length - 1
            If inner(i) = "("c Then depth += 1
            If inner(i) = ")"c Then depth -= 1
            If inner(i) = ","c AndAlso depth = 0 Then
                r.Add(inner.Substring(start, i - start).Trim())
                start = i + 1
            End If
        Next
        r.Add(inner.Substring(start).Trim())
        Return r
    End Function

    Private Function DatePart(p As String) As String
        Select Case p.Trim("["c, "]"c, "'"c, """"c, " "c).ToLowerInvariant()
            Case "year", "yy", "yyyy" : Return "YEAR"
            Case "quarter", "qq", "q" : Return "QUARTER"
            Case "month", "mm", "m" : Return "MONTH"
            Case "dayofyear", "dy", "y" : Return "DAYOFYEAR"
            Case "day", "dd", "d" : Return "DAY"
            Case "week", "wk", "ww" : Return "WEEK"
            Case "weekday", "dw", "w" : Return "WEEKDAY"
            Case "hour", "hh" : Return "HOUR"
            Case "minute", "mi", "n" : Return "MINUTE"
            Case "second", "ss", "s" : Return "SECOND"
            Case "millisecond", "ms" : Return "MILLISECOND"
            Case Else : Return p.ToUpperInvariant()
        End Select
    End Function

    ''' <summary>
    ''' Only these styles are translated, and any other style falls back to a plain CAST. Style 121
    ''' gets six fractional digits from %f, where SQL Server gives three.
    ''' </summary>
    Private ReadOnly StyleFormats As New Dictionary(Of Integer, String) From {
        {1, "%m/%d/%y"}, {2, "%y.%m.%d"}, {3, "%d/%m/%y"}, {4, "%d.%m.%y"}, {5, "%d-%m-%y"}, {6, "%d %b %y"},
        {7, "%b %d, %y"}, {8, "%H:%i:%s"}, {10, "%m-%d-%y"}, {11, "%y/%m/%d"}, {12, "%y%m%d"}, {23, "%Y-%m-%d"},
        {101, "%m/%d/%Y"}, {102, "%Y.%m.%d"}, {103, "%d/%m/%Y"}, {104, "%d.%m.%Y"}, {105, "%d-%m-%Y"},
        {106, "%d %b %Y"}, {107, "%b %d, %Y"}, {108, "%H:%i:%s"}, {110, "%m-%d-%Y"}, {111, "%Y/%m/%d"},
        {112, "%Y%m%d"}, {120, "%Y-%m-%d %H:%i:%s"}, {121, "%Y-%m-%d %H:%i:%s.%f"}}

    ''' <summary>A T-SQL type name as a CAST target; kind tells string, int or date targets apart.</summary>
    Private Function CastType(t As String, ByRef kind As String, ByRef len As String) As String
        Dim m = Regex.Match(t.Trim(), "^\[?(\w+)\]?\s*(?:\(\s*([^)]*?)\s*\))?$")
        kind = "" : len = ""
        If Not m.Success Then Return t
        Dim args = m.Groups(2).Value
        Select Case m.Groups(1).Value.ToLowerInvariant()
            Case "varchar", "nvarchar", "char", "nchar", "text", "ntext", "sysname"
                kind = "string"
                If args <> "" AndAlso Not args.Equals("max", StringComparison.OrdinalIgnoreCase) Then len = args : Return "CHAR(" & args & ")"
                Return "CHAR"
            Case "int", "integer", "bigint", "smallint", "tinyint"
                kind = "int" : Return "SIGNED"
            ' bit becomes SIGNED, so CAST(5 AS bit) stays 5 here, while SQL Server gives 1 for any
            ' nonzero value.
            Case "bit" : Return "SIGNED"
            Case "decimal", "numeric" : Return "DECIMAL(" & If(args = "", "18,0", args) & ")"
            Case "money" : Return "DECIMAL(19,4)"
            Case "smallmoney" : Return "DECIMAL(10,4)"
            Case "float", "real" : Return "DOUBLE"
            ' MariaDB's DATETIME without a precision keeps whole seconds, so fractions that SQL
            ' Server's datetime and datetime2 hold are dropped, and datetimeoffset loses its
            ' offset.
            Case "datetime", "smalldatetime", "datetime2", "datetimeoffset"
                kind = "date" : Return "DATETIME"
            Case "date"
                kind = "date" : Return "DATE"
            Case "uniqueidentifier" : Return "CHAR(36)"
            Case "varbinary", "binary", "image" : Return "BINARY"
            Case Else : Return t
        End Select
    End Function

    Private Function CastExpr(x As String, typ As String) As String
        Dim kind = "", len = ""
        Dim target = CastType(typ, kind, len)
        If kind = "int" Then Return "CAST(TRUNCATE(" & x & ", 0) AS SIGNED)"
        Return "CAST(" & x & " AS " & target & ")"
    End Function

    Private Function LiteralText(arg As String, lits As List(Of String)) As String
        Dim m = Regex.Match(arg, "^[" & PhOpen & ParamOpen & "](\d+)[" & PhClose & ParamClose & "]$")
        If Not m.Success Then Return Nothing
        Dim lit = lits(CInt(m.Groups(1).Value))
        If lit.StartsWith("N") OrElse lit.StartsWith("n") Then lit = lit.Substring(1)
        Return lit.Substring(1, lit.Length - 2).Replace("''", "'")
    End Function

    Private Function Quote(s As String) As String
        Return "'" & s.Replace("'", "''") & "'"
    End Function

    ''' <summary>sysobjects as a derived table over information_schema; id is CRC32 of the lower-case name.</summary>
    Private Function SysObjects(schema As String) As String
        ' Only tables, views, routines and triggers appear, and each id is a CRC32 rather than SQL
        ' Server's object id. System tables, constraints and indexes that SQL Server's sysobjects
        ' lists are absent, and every function gets type FN.
        Return "(SELECT TABLE_NAME AS name, CRC32(LOWER(TABLE_NAME)) AS id, IF(TABLE_TYPE = 'VIEW', 'V', 'U') AS xtype, IF(TABLE_TYPE = 'VIEW', 'V', 'U') AS type FROM information_schema.TABLES WHERE TABLE_SCHEMA = " & schema &
            " UNION ALL SELECT ROUTINE_NAME, CRC32(LOWER(ROUTINE_NAME)), IF(ROUTINE_TYPE = 'PROCEDURE', 'P', 'FN'), IF(ROUTINE_TYPE = 'PROCEDURE', 'P', 'FN') FROM information_schema.ROUTINES WHERE ROUTINE_SCHEMA = " & schema &
            " UNION ALL SELECT TRIGGER_NAME, CRC32(LOWER(TRIGGER_NAME)), 'TR', 'TR' FROM information_schema.TRIGGERS WHERE TRIGGER_SCHEMA = " & schema & ")"
    End Function

    ''' <summary>Folder of the databases' files as clients see it (DatabaseFiles.vb), for sysfiles.</summary>
    Friend FilesFolder As String = "\"

    ''' <summary>sysfiles: the current database's data file (fileid 1) and log file (2).</summary>
    Private Function SysFiles(schema As String) As String
        Dim folder = Quote(FilesFolder)
        ' size is derived from table data, but maxsize, growth, status and perf are fixed values,
        ' and the log file always reports size 0, unlike SQL Server's sysfiles.
        Return "(SELECT 1 AS fileid, 1 AS groupid, CAST(IFNULL((SELECT SUM(t.DATA_LENGTH + t.INDEX_LENGTH) FROM information_schema.TABLES t WHERE t.TABLE_SCHEMA = " & schema & "), 0) / 8192 AS SIGNED) AS size, -1 AS maxsize, 10 AS growth, 2 AS status, 0 AS perf, " &
            "CONCAT(" & schema & ", '_Data') AS name, CONCAT(" & folder & ", " & schema & ", '_Data.MDF') AS filename " &
            "UNION ALL SELECT 2, 0, 0, -1, 10, 66, 0, CONCAT(" & schema & ", '_log'), CONCAT(" & folder & ", " & schema & ", '_log.LDF'))"
    End Function

    Private Function SysColumns(schema As String) As String
        ' Only name, id and colid are provided, while SQL Server's syscolumns also carries type,
        ' length and many other columns.
        Return "(SELECT COLUMN_NAME AS name, CRC32(LOWER(TABLE_NAME)) AS id, ORDINAL_POSITION AS colid FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = " & schema &
            " UNION ALL SELECT CONCAT('@', PARAMETER_NAME), CRC32(LOWER(SPECIFIC_NAME)), ORDINAL_POSITION FROM information_schema.PARAMETERS WHERE SPECIFIC_SCHEMA = " & schema & " AND ORDINAL_POSITION > 0)"
    End Function

    Private Function ObjectId(args As List(Of String), lits As List(Of String)) As String
        ' Only the first argument is read, so an object type passed second does not filter the
        ' lookup as it does in SQL Server. A two-part schema.name is looked up in the current
        ' database, and only a three-part name picks another database.
        Dim text = LiteralText(args(0), lits)
        If text Is Nothing Then
            Return "(SELECT o.id FROM " & SysObjects("DATABASE()") & " o WHERE o.name = SUBSTRING_INDEX(REPLACE(REPLACE(" & args(0) & ", '[', ''), ']', ''), '.', -1) LIMIT 1)"
        End If
        Dim parts = text.Replace("[", "").Replace("]", "").Split("."c)
        Dim schema = If(parts.Length >= 3 AndAlso parts(0) <> "", Quote(parts(0)), "DATABASE()")
        Return "(SELECT o.id FROM " & SysObjects(schema) & " o WHERE o.name = " & Quote(parts(parts.Length - 1)) & " LIMIT 1)"
    End Function

    Private Function DateDiff(unit As String, a As String, b As String) As String
        Select Case unit
            Case "YEAR" : Return "(YEAR(" & b & ") - YEAR(" & a & "))"
            Case "QUARTER" : Return "((YEAR(" & b & ") * 4 + QUARTER(" & b & ")) - (YEAR(" & a & ") * 4 + QUARTER(" & a & ")))"
            Case "MONTH" : Return "((YEAR(" & b & ") * 12 + MONTH(" & b & ")) - (YEAR(" & a & ") * 12 + MONTH(" & a & ")))"
            Case "DAY", "DAYOFYEAR", "WEEKDAY" : Return "(TO_DAYS(" & b & ") - TO_DAYS(" & a & "))"
            Case "WEEK" : Return "(((TO_DAYS(" & b & ") - DAYOFWEEK(" & b & ")) - (TO_DAYS(" & a & ") - DAYOFWEEK(" & a & "))) DIV 7)"
            Case "MILLISECOND" : Return "(TIMESTAMPDIFF(MICROSECOND, " & a & ", " & b & ") DIV 1000)"
            ' TIMESTAMPDIFF counts whole elapsed units, while SQL Server's DATEDIFF counts
            ' boundaries crossed. From 10:59 to 11:01 that gives 0 hours here and 1 in SQL Server.
            Case Else : Return "TIMESTAMPDIFF(" & unit & ", " & a & ", " & b & ")"
        End Select
    End Function

    Private Function FunctionCall(name As String, args As List(Of String), lits As List(Of String)) As String
        Select Case name
            ' SQL Server's ISNULL returns the first argument's type, so a longer replacement is
            ' cut to that length; IFNULL here does not cut it.
            Case "ISNULL" : Return "IFNULL(" & String.Join(", ", args) & ")"
            ' NOW() without a precision gives whole seconds, while GETDATE() in SQL Server carries
            ' milliseconds.
            Case "GETDATE" : Return "NOW()"
            Case "GETUTCDATE" : Return "UTC_TIMESTAMP()"
            Case "LEN" : Return "CHAR_LENGTH(RTRIM(" & args(0) & "))"
            Case "CHARINDEX" : Return "LOCATE(" & String.Join(", ", args) & ")"
            Case "REPLICATE" : Return "REPEAT(" & String.Join(", ", args) & ")"
            Case "NEWID" : Return "UUID()"
            Case "SCOPE_IDENTITY" : Return "LAST_INSERT_ID()"
            Case "OBJECT_ID" : Return ObjectId(args, lits)
            Case "DATEADD"
                If args.Count <> 3 Then Return Nothing
                Dim unit = DatePart(args(0))
                If unit = "MILLISECOND" Then Return "TIMESTAMPADD(MICROSECOND, (" & args(1) & ") * 1000, " & args(2) & ")"
                If unit = "DAYOFYEAR" OrElse unit = "WEEKDAY" Then unit = "DAY"
                Return "TIMESTAMPADD(" & unit & ", " & args(1) & ", " & args(2) & ")"
            Case "DATEDIFF"
                If args.Count <> 3 Then Return Nothing
                Return DateDiff(DatePart(args(0)), args(1), args(2))
            Case "DATEPART"
                If args.Count <> 2 Then Return Nothing
                Dim unit = DatePart(args(0))
                If unit = "MILLISECOND" Then Return "(MICROSECOND(" & args(1) & ") DIV 1000)"
                If unit = "WEEKDAY" Then unit = "DAYOFWEEK"
                ' DATEPART(week) becomes WEEK() in MariaDB's default mode, which gives 0 for days
                ' before a year's first Sunday. SQL Server instead counts the week holding 1
                ' January as week 1.
                Return unit & "(" & args(1) & ")"
            Case "DATENAME"
                If args.Count <> 2 Then Return Nothing
                Dim unit = DatePart(args(0))
                If unit = "MONTH" Then Return "MONTHNAME(" & args(1) & ")"
                If unit = "WEEKDAY" Then Return "DAYNAME(" & args(1) & ")"
                Return "CAST(" & If(unit = "DAY", "DAYOFMONTH", unit) & "(" & args(1) & ") AS CHAR)"
            Case "CONVERT"
                If args.Count < 2 Then Return Nothing
                Dim kind = "", len = ""
                Dim target = CastType(args(0), kind, len)
                Dim style As Integer
                If args.Count > 2 AndAlso Integer.TryParse(args(2), style) AndAlso StyleFormats.ContainsKey(style) Then
                    If kind = "string" Then
                        Dim e = "DATE_FORMAT(" & args(1) & ", '" & StyleFormats(style) & "')"
                        Return If(len <> "", "LEFT(" & e & ", " & len & ")", e)
                    End If
                    If kind = "date" Then Return "STR_TO_DATE(" & args(1) & ", '" & StyleFormats(style) & "')"
                End If
                Return CastExpr(args(1), args(0))
            Case "CAST"
                If args.Count <> 1 Then Return Nothing
                Dim m = Regex.Match(args(0), "^(.*)\s+AS\s+([\w\[\]]+\s*(?:\([^()]*\))?)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                If Not m.Success Then Return Nothing
                Return CastExpr(m.Groups(1).Value, m.Groups(2).Value)
        End Select
        Return Nothing
    End Function

    ''' <summary>T-SQL functions MariaDB lacks or spells otherwise, innermost first.</summary>
    Private Function RewriteFunctions(s As String, lits As List(Of String)) As String
        Dim ms = Regex.Matches(s, "\b(ISNULL|GETDATE|GETUTCDATE|LEN|CHARINDEX|REPLICATE|NEWID|SCOPE_IDENTITY|OBJECT_ID|DATEADD|DATEDIFF|DATEPART|DATENAME|CONVERT|CAST)\s*\(", RegexOptions.IgnoreCase)
        For k = ms.Count - 1 To 0 Step -1
            Dim m = ms(k)
            If m.Index > 0 AndAlso (s(m.Index - 1) = "."c OrElse s(m.Index - 1) = "@"c) Then Continue For
            Dim open = m.Index + m.Length - 1
            Dim close = CloseParen(s, open)
            If close < 0 Then Continue For
            Dim inner = s.Substring(open + 1, close - open - 1)
            Dim repl = FunctionCall(m.Groups(1).Value.ToUpperInvariant(), SplitArgs(inner), lits)
            If repl IsNot Nothing Then s = s.Substring(0, m.Index) & repl & s.Substring(close + 1)
        Next
        Return s
    End Function

    Private Function SysTables(s As String) As String
        Return Regex.Replace(s, "(?:([\w\[\]]+)\s*\.\s*)?\b(sysobjects|syscolumns|sysfiles)\b(?!\s*\.)(\s+(?:AS\s+)?(?!(?:WHERE|ORDER|GROUP|INNER|LEFT|RIGHT|JOIN|ON|UNION|HAVING|CROSS|FULL|OUTER|LIMIT|FOR|WITH)\b)[A-Za-z_]\w*)?",
            Function(m)
                Dim schema = If(m.Groups(1).Success, Quote(m.Groups(1).Value.Trim("["c, "]"c)), "DATABASE()")
                Dim kind = m.Groups(2).Value.ToLowerInvariant()
                Dim table = If(kind = "syscolumns", SysColumns(schema), If(kind = "sysfiles", SysFiles(schema), SysObjects(schema)))
                Return table & If(m.Groups(3).Success, m.Groups(3).Value, " AS " & m.Groups(2).Value)
            End Function, RegexOptions.IgnoreCase)
    End Function

    ' ---- string + ----

    Private ReadOnly StringFuncs As New HashSet(Of String) From {
        "LTRIM", "RTRIM", "TRIM", "UPPER", "LOWER", "SUBSTRING", "SUBSTR", "LEFT", "RIGHT", "REPLACE", "CHAR", "NCHAR",
        "SPACE", "STR", "CONCAT", "CONCAT_WS", "DATE_FORMAT", "REPEAT", "REVERSE", "MONTHNAME", "DAYNAME", "UUID", "LPAD", "RPAD"}
    Private ReadOnly PassFuncs As New HashSet(Of String) From {"", "CAST", "CONVERT", "IFNULL", "ISNULL", "COALESCE", "NULLIF"}
    Private ReadOnly Boundaries As New HashSet(Of String) From {
        "AND", "OR", "NOT", "WHEN", "THEN", "ELSE", "END", "AS", "FROM", "WHERE", "SELECT", "SET", "ON", "IN", "IS", "LIKE",
        "BETWEEN", "ORDER", "GROUP", "BY", "HAVING", "UNION", "VALUES", "INTO", "JOIN", "CASE", "DISTINCT", "LIMIT", "FOR",
        "UPDATE", "INSERT", "DELETE", "EXISTS", "RETURN", "IF", "ALL", "INNER", "LEFT", "RIGHT", "OUTER", "CROSS", "ESCAPE"}

    Private Class Chain
        Friend Plus As New List(Of Integer)()
        Friend Stringy As Boolean
        Friend LastWasOperand As Boolean
        Friend Func As String = ""
    End Class

    ''' <summary>Closes an operand chain: its + become || when one operand is a string. Returns whether it was.</summary>
    Private Function CloseChain(c As Chain, t As List(Of Tok)) As Boolean
        Dim was = c.Stringy
        If c.Stringy Then
            For Each idx In c.Plus
                t(idx) = New Tok(TK.Op, "||")
            Next
        End If
        c.Plus.Clear()
        c.Stringy = False
        c.LastWasOperand = False
        Return was
    End Function

    ''' <summary>a + b where one side is a string (a literal, a string function, a cast to char) is concatenation.</summary>
    Private Function Concat(s As String) As String
        If s.IndexOf("+"c) < 0 Then Return s
        Dim t = Tokenize(s, False)
        Dim stack As New Stack(Of Chain)()
        Dim cur As New Chain()
        Dim prev As Tok = Nothing
        For i = 0 To t.Count - 1
            Dim k = t(i)
            If k.Kind = TK.Space Then Continue For
            If k.IsOp("(") Then
                stack.Push(cur)
                cur = New Chain With {.Func = If(prev IsNot Nothing AndAlso prev.Kind = TK.Word, prev.U, "")}
            ElseIf k.IsOp(")") Then
                Dim inner = CloseChain(cur, t)
                Dim fn = cur.Func
                If stack.Count > 0 Then cur = stack.Pop()
                If StringFuncs.Contains(fn) OrElse (inner AndAlso PassFuncs.Contains(fn)) Then cur.Stringy = True
                cur.LastWasOperand = True
            ElseIf k.IsOp("+") Then
                If cur.LastWasOperand Then cur.Plus.Add(i)
                cur.LastWasOperand = False
            ElseIf k.IsOp("||") Then
                cur.Stringy = True
                cur.LastWasOperand = False
            ElseIf k.Kind = TK.Str Then
                cur.Stringy = True
                cur.LastWasOperand = True
            ElseIf (k.Kind = TK.Op AndAlso Not k.IsOp(".")) OrElse (k.Kind = TK.Word AndAlso Boundaries.Contains(k.U) AndAlso Not (i + 1 < t.Count AndAlso t(i + 1).IsOp("("))) Then
                CloseChain(cur, t)
            Else
                If k.IsW("CHAR") OrElse k.IsW("VARCHAR") OrElse k.IsW("NVARCHAR") Then cur.Stringy = True
                cur.LastWasOperand = True
            End If
            prev = k
        Next
        CloseChain(cur, t)
        Return Join(t)
    End Function
End Module
