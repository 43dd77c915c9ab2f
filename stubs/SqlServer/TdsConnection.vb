' Part of the SQL Server stand-in: one client connection. Reads TDS packets (in SMP frames when the
' client asked for MARS), answers PRELOGIN and LOGIN7, and hands requests to the Executor.
Imports System.Net.Sockets

Friend Class TdsConnection
    Friend PacketSize As Integer = 4096
    Private Shared ReadOnly Trace As Boolean = Environment.GetEnvironmentVariable("SQLSERVER_TRACE") = "1"
    Private ReadOnly _tcp As TcpClient
    Private ReadOnly _net As Stream
    Private ReadOnly _myHost As String
    Private ReadOnly _myPort As Integer
    Private ReadOnly _sendLock As New Object()
    Private _mars As Boolean
    Private _clientMars As Boolean
    Private _pushback As Integer = -1
    Private _packetId As Integer
    Private ReadOnly _sessions As New Dictionary(Of Integer, SmpSession)()
    Private _exec As Executor

    Private Class SmpSession
        Friend SendSeq As UInteger
        Friend RecvSeq As UInteger
        Friend Message As New MemoryStream()
    End Class

    Friend Class Request
        Friend Sid As Integer = -1
        Friend Type As Integer
        Friend Status As Integer
        Friend Data As Byte()
    End Class

    Friend Sub New(client As TcpClient, myHost As String, myPort As Integer)
        _tcp = client
        _tcp.NoDelay = True
        _net = client.GetStream()
        _myHost = myHost
        _myPort = myPort
    End Sub

    Friend Sub Run()
        Try
            Dim pre = ReadTdsMessage()
            If pre Is Nothing OrElse pre.Type <> &H12 Then Return
            AnswerPrelogin(pre.Data)
            Dim login = ReadTdsMessage()
            If login Is Nothing OrElse login.Type <> &H10 OrElse Not DoLogin(login.Data) Then Return
            Do
                Dim req = ReadRequest()
                If req Is Nothing Then Exit Do
                Dispatch(req)
            Loop
        Catch ex As IOException
        Catch ex As ObjectDisposedException
        Catch ex As Exception
            Console.Error.WriteLine("connection ended: " & ex.ToString())
        Finally
            If _exec IsNot Nothing Then _exec.Close()
            _tcp.Close()
        End Try
    End Sub

    ' ---- reading ----

    Private Function ReadExact(buf As Byte(), count As Integer) As Boolean
        Dim got = 0
        If count > 0 AndAlso _pushback >= 0 Then
            buf(0) = CByte(_pushback) : _pushback = -1 : got = 1
        End If
        While got < count
            Dim n = _net.Read(buf, got, count - got)
            If n <= 0 Then
                If got = 0 Then Return False
                Throw New IOException("connection closed inside a packet")
            End If
            got += n
        End While
        Return True
    End Function

    ''' <summary>Reads TDS packets up to the one marked end-of-message.</summary>
    Private Function ReadTdsMessage() As Request
        Dim ms As New MemoryStream()
        Dim req As New Request()
        Dim hdr(7) As Byte
        Do
            If Not ReadExact(hdr, 8) Then Return Nothing
            Dim len = (CInt(hdr(2)) << 8) Or hdr(3)
            Dim body(len - 9) As Byte
            If len > 8 AndAlso Not ReadExact(body, len - 8) Then Return Nothing
            If ms.Length = 0 Then req.Type = hdr(0) : req.Status = hdr(1)
            ms.Write(body, 0, body.Length)
            If (hdr(1) And 1) <> 0 Then Exit Do
        Loop
        req.Data = ms.ToArray()
        Return req
    End Function

    ''' <summary>The next complete request; under MARS, from whichever SMP session completes one.</summary>
    Private Function ReadRequest() As Request
        If Not _mars AndAlso _clientMars Then
            Dim one(0) As Byte
            If Not ReadExact(one, 1) Then Return Nothing
            _pushback = one(0)
            _mars = one(0) = &H53
            If Trace Then Console.Error.WriteLine("SMP framing: " & _mars)
        End If
        If Not _mars Then Return ReadTdsMessage()
        Dim hdr(15) As Byte
        Do
            If Not ReadExact(hdr, 16) Then Return Nothing
            Dim flags = hdr(1)
            Dim sid = BitConverter.ToUInt16(hdr, 2)
            Dim len = CInt(BitConverter.ToUInt32(hdr, 4)) - 16
            Dim seq = BitConverter.ToUInt32(hdr, 8)
            Dim body(Math.Max(len, 0) - 1) As Byte
            If len > 0 AndAlso Not ReadExact(body, len) Then Return Nothing
            Dim s As SmpSession = Nothing
            Select Case flags
                Case 1 ' SYN
                    _sessions(sid) = New SmpSession()
                Case 4 ' FIN
                    _sessions.Remove(sid)
                Case 8 ' DATA: one TDS packet
                    If Not _sessions.TryGetValue(sid, s) Then
                        s = New SmpSession()
                        _sessions(sid) = s
                    End If
                    s.RecvSeq = seq
                    Dim type = body(0), status = body(1)
                    If s.Message.Length = 0 Then s.Message.WriteByte(type) : s.Message.WriteByte(status)
                    s.Message.Write(body, 8, body.Length - 8)
                    If (status And 1) <> 0 Then
                        Dim all = s.Message.ToArray()
                        s.Message.SetLength(0)
                        Dim data(all.Length - 3) As Byte
                        Array.Copy(all, 2, data, 0, data.Length)
                        Return New Request With {.Sid = sid, .Type = all(0), .Status = all(1), .Data = data}
                    End If
                    SendSmp(sid, 2, s, Nothing, 0, 0) ' ACK: widen the client's send window
            End Select
        Loop
    End Function

    ' ---- writing ----

    Private Sub SendSmp(sid As Integer, flags As Integer, s As SmpSession, data As Byte(), offset As Integer, count As Integer)
        Dim b As New ByteBuilder()
        b.U8(&H53) : b.U8(flags) : b.U16(sid) : b.I32(16 + count)
        b.Raw(BitConverter.GetBytes(s.SendSeq))
        If flags = 8 Then s.SendSeq += 1UI
        b.Raw(BitConverter.GetBytes(s.RecvSeq + 4UI))
        If count > 0 Then b.Buf.Write(data, offset, count)
        Dim frame = b.ToArray()
        _net.Write(frame, 0, frame.Length)
    End Sub

    ''' <summary>Sends one TDS packet (wrapped in an SMP frame under MARS).</summary>
    Friend Sub SendPacket(sid As Integer, type As Integer, last As Boolean, data As Byte(), offset As Integer, count As Integer)
        SyncLock _sendLock
            Dim pkt(count + 7) As Byte
            pkt(0) = CByte(type)
            pkt(1) = CByte(If(last, 1, 0))
            pkt(2) = CByte((count + 8) >> 8) : pkt(3) = CByte((count + 8) And &HFF)
            pkt(4) = 0 : pkt(5) = 51
            _packetId = (_packetId + 1) And &HFF
            pkt(6) = CByte(_packetId)
            Array.Copy(data, offset, pkt, 8, count)
            If Trace Then Console.Error.WriteLine("send " & BitConverter.ToString(pkt))
            Dim s As SmpSession = Nothing
            If sid >= 0 AndAlso _sessions.TryGetValue(sid, s) Then
                SendSmp(sid, 8, s, pkt, 0, pkt.Length)
            Else
                _net.Write(pkt, 0, pkt.Length)
            End If
        End SyncLock
    End Sub

    ' ---- PRELOGIN and LOGIN7 ----

    Private Sub AnswerPrelogin(d As Byte())
        Dim p = 0
        While p < d.Length AndAlso d(p) <> &HFF
            Dim opt = d(p)
            Dim off = (CInt(d(p + 1)) << 8) Or d(p + 2)
            Dim len = (CInt(d(p + 3)) << 8) Or d(p + 4)
            If opt = 4 AndAlso len > 0 Then _clientMars = d(off) <> 0
            p += 5
        End While
        Dim values = New Byte()() {
            New Byte() {11, 0, &H8, &H34, 0, 0},   ' VERSION 11.0.2100
            New Byte() {2},                           ' ENCRYPTION: not supported
            New Byte() {0},                           ' INSTOPT
            New Byte() {},                            ' THREADID
            New Byte() {CByte(If(_clientMars, 1, 0))}} ' MARS
        Dim b As New ByteBuilder()
        Dim dataOff = values.Length * 5 + 1
        For i = 0 To values.Length - 1
            b.U8(i) : b.U8(dataOff >> 8) : b.U8(dataOff) : b.U8(values(i).Length >> 8) : b.U8(values(i).Length)
            dataOff += values(i).Length
        Next
        b.U8(&HFF)
        For Each v In values
            b.Raw(v)
        Next
        Dim data = b.ToArray()
        SendPacket(-1, &H4, True, data, 0, data.Length)
    End Sub

    Private Shared Function LoginString(d As Byte(), at As Integer) As String
        Dim off = BitConverter.ToUInt16(d, at), len = BitConverter.ToUInt16(d, at + 2)
        Return Encoding.Unicode.GetString(d, off, len * 2)
    End Function

    Private Function DoLogin(d As Byte()) As Boolean
        Dim requested = BitConverter.ToInt32(d, 8)
        Dim user = LoginString(d, 40)
        Dim pwOff = BitConverter.ToUInt16(d, 44), pwLen = BitConverter.ToUInt16(d, 46)
        Dim pw(pwLen * 2 - 1) As Byte
        For i = 0 To pw.Length - 1
            Dim x = d(pwOff + i) Xor &HA5
            pw(i) = CByte(((x And &HF) << 4) Or (x >> 4))
        Next
        Dim database = LoginString(d, 68)
        Dim w As New TdsWriter(Me, -1)
        _exec = New Executor()
        Dim err = _exec.Open(_myHost, _myPort, user, Encoding.Unicode.GetString(pw), database)
        If err IsNot Nothing Then
            w.Message(True, 18456, 1, 14, err)
            w.Done(TdsWriter.TokDone, TdsWriter.DoneError, 0, 0)
            w.Finish()
            Return False
        End If
        w.EnvChange(1, If(database = "", "master", database), "master")
        ' The collation change is sent with an empty new value, whereas SQL Server sends the
        ' database's five-byte collation here.
        w.EnvChangeBytes(7, ColType.Collation, New Byte() {})
        Dim ack As New ByteBuilder()
        ack.U8(1) : ack.Raw(New Byte() {&H74, 0, 0, 4})
        ack.BVarChar("Microsoft SQL Server")
        ack.Raw(New Byte() {11, 0, &H8, &H34})
        w.LengthToken(&HAD, ack)
        If requested >= 512 AndAlso requested <= 32767 Then PacketSize = requested
        w.EnvChange(4, PacketSize.ToString(), "4096")
        w.Done(TdsWriter.TokDone, 0, 0, 0)
        w.Finish()
        Return True
    End Function

    ' ---- requests ----

    ''' <summary>Where the request's ALL_HEADERS end.</summary>
    Private Shared Function SkipHeaders(d As Byte()) As Integer
        If d.Length < 4 Then Return 0
        Dim total = BitConverter.ToInt32(d, 0)
        Return If(total >= 4 AndAlso total <= d.Length, total, 0)
    End Function

    Private Sub Dispatch(req As Request)
        If Trace Then Console.Error.WriteLine("recv " & req.Type & " " & BitConverter.ToString(req.Data))
        Dim w As New TdsWriter(Me, req.Sid)
        If req.Type = 6 Then ' attention: everything asked for was already answered
            w.Done(TdsWriter.TokDone, TdsWriter.DoneAttn, 0, 0)
            w.Finish()
            Return
        End If
        If (req.Status And &H18) <> 0 Then _exec.ResetSession((req.Status And &H10) <> 0, w)
        Dim p = SkipHeaders(req.Data)
        Select Case req.Type
            Case 1 : _exec.RunBatch(Encoding.Unicode.GetString(req.Data, p, req.Data.Length - p), w)
            Case 3 : _exec.RunRpc(req.Data, p, w)
            Case &HE : _exec.RunTransactionRequest(req.Data, p, w)
            ' SQL Server also accepts other request types, such as bulk load; here any type other
            ' than batch, RPC or transaction manager gets error 50000.
            Case Else
                w.Message(True, 50000, 1, 16, "request type " & req.Type & " is not supported")
                w.Done(TdsWriter.TokDone, TdsWriter.DoneError, 0, 0)
        End Select
        w.Finish()
    End Sub
End Class
