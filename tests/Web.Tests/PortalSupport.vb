Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports System.Threading

' The central database the site uses (db/pnet.sql, db/pnet-portal.sql), reached as the site reaches
' it: through the SQL Server stand-in on 127.0.0.1,$SQL_PORT (1433 by default).
Public Module PortalDb
    Public Function Open(Optional catalog As String = "PharmaNet") As SqlConnection
        Dim con As New SqlConnection("Data Source=127.0.0.1," & If(Environment.GetEnvironmentVariable("SQL_PORT"), "1433") &
            ";Initial Catalog=" & catalog & ";User ID=sa;Pooling=false;Password=" &
            If(Environment.GetEnvironmentVariable("DSHOP_SA_PASSWORD"), "YOUR_PASSWORD"))
        con.Open()
        Return con
    End Function

    ''' <summary>Runs sql with its values as @p0, @p1, …; gives the first column of the first row.</summary>
    Public Function Scalar(sql As String, ParamArray values As Object()) As Object
        Using con = Open(), cmd = Command(con, sql, values)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Public Function Exec(sql As String, ParamArray values As Object()) As Integer
        Return ExecIn("PharmaNet", sql, values)
    End Function

    ''' <summary>Exec in another database: PNetDistributor is the distributor's (db/distributor.sql).</summary>
    Public Function ExecIn(catalog As String, sql As String, ParamArray values As Object()) As Integer
        Using con = Open(catalog), cmd = Command(con, sql, values)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>A number no other run uses, for a new code.</summary>
    Public Function NewNumber() As Integer
        Return 100000000 + New Random(Guid.NewGuid().GetHashCode()).Next(0, 900000000)
    End Function

    Private Function Command(con As SqlConnection, sql As String, values As Object()) As SqlCommand
        Dim cmd As New SqlCommand(sql, con)
        For i = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
        Next
        Return cmd
    End Function

    ''' <summary>A name no other run uses, so tests can run again on a database that keeps its rows.</summary>
    Public Function NewName(prefix As String) As String
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ' An executive of the network with password "rep" (stored as Helper.Encrypt("rep") gives it);
    ' userId is what the executive logs in with.
    Public Function NewExecutive(userId As String, active As Boolean) As Integer
        Dim id = NewNumber()
        Exec("INSERT INTO ExecutiveRegister (ExecutiveID, Name, UserID, Password, IsActive) VALUES (@p0, 'Test Executive', @p1, 'tbt', @p2)",
             id, userId, If(active, 1, 0))
        Return id
    End Function

    ''' <summary>The value of a field of the page (a hidden field or a text box) by its id.</summary>
    Public Function FieldValue(html As String, id As String) As String
        Dim tag = Regex.Match(html, "<input[^>]*id=""" & Regex.Escape(id) & """[^>]*>").Value
        Return WebUtility.HtmlDecode(Regex.Match(tag, "value=""([^""]*)""").Groups(1).Value)
    End Function

    ''' <summary>The text of a label of the page by its id.</summary>
    Public Function LabelText(html As String, id As String) As String
        Return WebUtility.HtmlDecode(Regex.Match(html, "<span id=""" & Regex.Escape(id) & """[^>]*>([^<]*)</span>").Groups(1).Value)
    End Function
End Module

' An SMTP server on 127.0.0.1:$SMTP_PORT (2525 by default, the port web.config gives the site's
' mail): it takes every message and keeps it for the tests to read.
Public Class SmtpSink
    Public Class Message
        Public Property Sender As String
        Public ReadOnly Property Recipients As New List(Of String)
        Public Property Data As String
    End Class

    Private Shared ReadOnly Started As New Lazy(Of SmtpSink)(Function() New SmtpSink(), LazyThreadSafetyMode.ExecutionAndPublication)
    Public Shared ReadOnly Property Instance As SmtpSink
        Get
            Return Started.Value
        End Get
    End Property

    Private ReadOnly Received As New List(Of Message)
    Private ReadOnly Listener As TcpListener

    Private Sub New()
        Listener = New TcpListener(IPAddress.Loopback, CInt(If(Environment.GetEnvironmentVariable("SMTP_PORT"), "2525")))
        Listener.Start()
        Dim t As New Thread(AddressOf AcceptAll) With {.IsBackground = True}
        t.Start()
    End Sub

    Private Sub AcceptAll()
        Do
            Dim client = Listener.AcceptTcpClient()
            Dim t As New Thread(Sub() Serve(client)) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub

    Private Sub Serve(client As TcpClient)
        Using stream = client.GetStream(), reader As New StreamReader(stream), writer As New StreamWriter(stream) With {.NewLine = vbCrLf, .AutoFlush = True}
            writer.WriteLine("220 127.0.0.1 test sink")
            Dim msg As New Message
            Do
                Dim line = reader.ReadLine()
                If line Is Nothing Then Exit Do
                Dim verb = line.ToUpperInvariant()
                If verb.StartsWith("EHLO") OrElse verb.StartsWith("HELO") Then
                    writer.WriteLine("250 127.0.0.1")
                ElseIf verb.StartsWith("MAIL FROM:") Then
                    msg = New Message With {.Sender = line.Substring(10).Trim().Trim("<"c, ">"c)}
                    writer.WriteLine("250 OK")
                ElseIf verb.StartsWith("RCPT TO:") Then
                    msg.Recipients.Add(line.Substring(8).Trim().Trim("<"c, ">"c))
                    writer.WriteLine("250 OK")
                ElseIf verb = "DATA" Then
                    writer.WriteLine("354 End data with <CR><LF>.<CR><LF>")
                    Dim data As New Text.StringBuilder
                    Do
                        Dim l = reader.ReadLine()
                        If l Is Nothing OrElse l = "." Then Exit Do
                        data.AppendLine(If(l.StartsWith(".."), l.Substring(1), l))
                    Loop
                    msg.Data = data.ToString()
                    SyncLock Received
                        Received.Add(msg)
                    End SyncLock
                    writer.WriteLine("250 OK queued")
                ElseIf verb = "QUIT" Then
                    writer.WriteLine("221 Bye")
                    Exit Do
                Else
                    writer.WriteLine("250 OK")
                End If
            Loop
        End Using
        client.Close()
    End Sub

    ''' <summary>The first message sent to recipient (from sender, when given), waiting up to 10 seconds for it.</summary>
    Public Function MessageTo(recipient As String, Optional sender As String = Nothing) As Message
        For i = 1 To 100
            SyncLock Received
                Dim found = Received.Find(Function(m) m.Recipients.Exists(Function(r) String.Equals(r, recipient, StringComparison.OrdinalIgnoreCase)) AndAlso
                                              (sender Is Nothing OrElse String.Equals(m.Sender, sender, StringComparison.OrdinalIgnoreCase)))
                If found IsNot Nothing Then Return found
            End SyncLock
            Thread.Sleep(100)
        Next
        Return Nothing
    End Function
End Class
