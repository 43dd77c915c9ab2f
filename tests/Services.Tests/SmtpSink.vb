Imports System.Net
Imports System.Net.Sockets
Imports System.IO

' A mail server on 127.0.0.1 for the tests: answers SMTP (no TLS, no AUTH offered) and keeps the
' raw text of each message it receives.
Public Class SmtpSink
    Implements IDisposable
    ''' <summary>
    ''' Port 0 lets the operating system pick a free port, and the Port property reads the chosen
    ''' port back once the listener has started.
    ''' </summary>
    Private ReadOnly _listener As New TcpListener(IPAddress.Loopback, 0)
    Private ReadOnly _thread As Threading.Thread
    ''' <summary>
    ''' A BlockingCollection lets a test's Take wait until the server thread has added a message.
    ''' </summary>
    Public ReadOnly Messages As New Concurrent.BlockingCollection(Of String)()
    Public ReadOnly Recipients As New Concurrent.ConcurrentQueue(Of String)()

    Public Sub New()
        _listener.Start()
        ' Because the thread is a background thread, it does not keep the test process alive after
        ' the tests end.
        _thread = New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
        _thread.Start()
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(_listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Private Sub Serve()
        Try
            While True
                ' Clients are served one at a time. The next AcceptTcpClient runs only after the
                ' current client sends QUIT or closes its side.
                Using client = _listener.AcceptTcpClient(), s = client.GetStream(),
                      r As New StreamReader(s), w As New StreamWriter(s) With {.AutoFlush = True, .NewLine = vbCrLf}
                    w.WriteLine("220 sink ready")
                    Dim line = r.ReadLine()
                    While line IsNot Nothing
                        Dim cmd = line.ToUpperInvariant()
                        If cmd.StartsWith("EHLO") OrElse cmd.StartsWith("HELO") Then
                            w.WriteLine("250 sink")
                        ElseIf cmd.StartsWith("RCPT TO:") Then
                            ' Substring(8) drops the eight characters "RCPT TO:" and keeps the
                            ' rest as sent, angle brackets included.
                            Recipients.Enqueue(line.Substring(8).Trim())
                            w.WriteLine("250 ok")
                        ElseIf cmd = "DATA" Then
                            w.WriteLine("354 go on")
                            Dim sb As New Text.StringBuilder()
                            Dim d = r.ReadLine()
                            ' The message body runs up to the line holding a single "."; each line
                            ' before it is stored exactly as received.
                            While d IsNot Nothing AndAlso d <> "."
                                sb.AppendLine(d)
                                d = r.ReadLine()
                            End While
                            Messages.Add(sb.ToString())
                            w.WriteLine("250 queued")
                        ElseIf cmd = "QUIT" Then
                            w.WriteLine("221 bye")
                            Exit While
                        Else
                            ' Any other command, such as MAIL FROM, RSET or NOOP, is simply
                            ' accepted with a 250 reply.
                            w.WriteLine("250 ok")
                        End If
                        line = r.ReadLine()
                    End While
                End Using
            End While
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stopping the listener makes the blocked AcceptTcpClient throw. The empty Catch around
        ' the loop takes that exception, and the serving thread ends.
        _listener.Stop()
    End Sub
End Class
