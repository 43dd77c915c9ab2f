' Part of the SQL Server stand-in: writes one TDS reply (tokens) and sends it in packets.
''' <summary>Little-endian byte buffer with the TDS primitive encodings.</summary>
Friend Class ByteBuilder
    Friend ReadOnly Buf As New MemoryStream()

    Friend ReadOnly Property Length As Integer
        Get
            Return CInt(Buf.Length)
        End Get
    End Property

    Friend Sub U8(v As Integer)
        Buf.WriteByte(CByte(v And &HFF))
    End Sub

    Friend Sub U16(v As Integer)
        U8(v) : U8(v >> 8)
    End Sub

    Friend Sub I32(v As Integer)
        Raw(BitConverter.GetBytes(v))
    End Sub

    Friend Sub I64(v As Long)
        Raw(BitConverter.GetBytes(v))
    End Sub

    Friend Sub Raw(b As Byte())
        Buf.Write(b, 0, b.Length)
    End Sub

    ''' <summary>B_VARCHAR: a byte of character count, then UTF-16.</summary>
    Friend Sub BVarChar(s As String)
        s = If(s, "")
        If s.Length > 255 Then s = s.Substring(0, 255)
        U8(s.Length) : Raw(Encoding.Unicode.GetBytes(s))
    End Sub

    ''' <summary>US_VARCHAR: two bytes of character count, then UTF-16.</summary>
    Friend Sub UsVarChar(s As String)
        s = If(s, "")
        U16(s.Length) : Raw(Encoding.Unicode.GetBytes(s))
    End Sub

    Friend Function ToArray() As Byte()
        Return Buf.ToArray()
    End Function
End Class

''' <summary>One reply message: tokens go into a buffer that leaves in packets of the session's size.</summary>
Friend Class TdsWriter
    Inherits ByteBuilder

    Friend Const TokDone As Integer = &HFD, TokDoneProc As Integer = &HFE, TokDoneInProc As Integer = &HFF
    Friend Const DoneMore As Integer = 1, DoneError As Integer = 2, DoneCount As Integer = &H10, DoneAttn As Integer = &H20
    Friend Const CmdSelect As Integer = &HC1, CmdInsert As Integer = &HC3

    Private ReadOnly _conn As TdsConnection
    Private ReadOnly _sid As Integer
    Private _pending As Long() ' a DONE held back until we know whether more follows: token, status, cmd, count

    Friend Sub New(conn As TdsConnection, sid As Integer)
        _conn = conn
        _sid = sid
    End Sub

    ''' <summary>Call before each token: a held DONE goes out with its MORE bit set.</summary>
    Friend Sub StartToken()
        If _pending IsNot Nothing Then
            Dim p = _pending
            _pending = Nothing
            WriteDone(CInt(p(0)), CInt(p(1)) Or DoneMore, CInt(p(2)), p(3))
        End If
    End Sub

    Private Sub WriteDone(token As Integer, status As Integer, cmd As Integer, count As Long)
        U8(token) : U16(status) : U16(cmd) : I64(count)
    End Sub

    Friend Sub Done(token As Integer, status As Integer, cmd As Integer, count As Long)
        StartToken()
        _pending = New Long() {token, status, cmd, count}
    End Sub

    Friend Sub LengthToken(token As Integer, body As ByteBuilder)
        StartToken()
        U8(token) : U16(body.Length) : Raw(body.ToArray())
    End Sub

    Friend Sub EnvChange(type As Integer, newValue As String, oldValue As String)
        Dim b As New ByteBuilder()
        b.U8(type) : b.BVarChar(newValue) : b.BVarChar(oldValue)
        LengthToken(&HE3, b)
    End Sub

    Friend Sub EnvChangeBytes(type As Integer, newValue As Byte(), oldValue As Byte())
        Dim b As New ByteBuilder()
        b.U8(type)
        b.U8(newValue.Length) : b.Raw(newValue)
        b.U8(oldValue.Length) : b.Raw(oldValue)
        LengthToken(&HE3, b)
    End Sub

    ''' <summary>ERROR (0xAA) or INFO (0xAB) token.</summary>
    Friend Sub Message(isError As Boolean, number As Integer, state As Integer, cls As Integer, text As String)
        Dim b As New ByteBuilder()
        b.I32(number) : b.U8(state) : b.U8(cls)
        b.UsVarChar(text)
        b.BVarChar("SqlServer")
        b.BVarChar("")
        b.I32(1)
        LengthToken(If(isError, &HAA, &HAB), b)
    End Sub

    Friend Sub ReturnStatus(value As Integer)
        StartToken()
        U8(&H79) : I32(value)
    End Sub

    Friend Sub ReturnValue(ordinal As Integer, name As String, type As ColType, value As Object)
        StartToken()
        U8(&HAC) : U16(ordinal) : BVarChar(name) : U8(1)
        I32(0) : U16(1)
        type.WriteTypeInfo(Me)
        type.WriteValue(Me, value)
    End Sub

    Friend Sub ColMetadata(cols As ColType())
        StartToken()
        U8(&H81) : U16(cols.Length)
        For Each c In cols
            I32(0) : U16(c.Flags)
            c.WriteTypeInfo(Me)
            BVarChar(c.Name)
        Next
    End Sub

    ''' <summary>Browse-mode metadata (SET NO_BROWSETABLE ON, as KeyInfo readers ask): TABNAME and COLINFO.</summary>
    Friend Sub BrowseInfo(tables As List(Of String), tableOf As Integer(), status As Integer(), baseNames As String())
        Dim t As New ByteBuilder()
        For Each name In tables
            t.U8(1) : t.UsVarChar(name)
        Next
        LengthToken(&HA4, t)
        Dim c As New ByteBuilder()
        For i = 0 To tableOf.Length - 1
            c.U8(i + 1) : c.U8(tableOf(i)) : c.U8(status(i))
            If (status(i) And &H20) <> 0 Then c.BVarChar(baseNames(i))
        Next
        LengthToken(&HA5, c)
    End Sub

    Friend Sub Row(cols As ColType(), values As Object())
        Dim row As New ByteBuilder() ' whole, so that a value that cannot be sent leaves no half row behind
        row.U8(&HD1)
        For i = 0 To cols.Length - 1
            cols(i).WriteValue(row, values(i))
        Next
        StartToken()
        Raw(row.ToArray())
        SendFull()
    End Sub

    ''' <summary>Sends every full packet the buffer holds.</summary>
    Friend Sub SendFull()
        Dim room = _conn.PacketSize - 8
        If Length < room Then Return
        Dim data = ToArray()
        Dim pos = 0
        While data.Length - pos >= room
            _conn.SendPacket(_sid, &H4, False, data, pos, room)
            pos += room
        End While
        Buf.SetLength(0)
        Buf.Write(data, pos, data.Length - pos)
    End Sub

    ''' <summary>Ends the reply: the held DONE goes out last, without MORE.</summary>
    Friend Sub Finish()
        If _pending IsNot Nothing Then
            Dim p = _pending
            _pending = Nothing
            WriteDone(CInt(p(0)), CInt(p(1)), CInt(p(2)), p(3))
        Else
            WriteDone(TokDone, 0, 0, 0)
        End If
        Dim room = _conn.PacketSize - 8
        Dim data = ToArray()
        Dim pos = 0
        While data.Length - pos > room
            _conn.SendPacket(_sid, &H4, False, data, pos, room)
            pos += room
        End While
        _conn.SendPacket(_sid, &H4, True, data, pos, data.Length - pos)
        Buf.SetLength(0)
    End Sub
End Class
