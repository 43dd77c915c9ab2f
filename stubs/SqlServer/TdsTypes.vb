' Part of the SQL Server stand-in: TDS data types. Reads the typed values of RPC parameters, writes
' column metadata and values of result sets and output parameters, and turns values into MariaDB literals.
Imports System.Globalization
Imports System.Numerics

''' <summary>
''' Converts values between TDS wire types, .NET values and MariaDB. ColType picks the TDS type for
''' a MariaDB result column or a declared output parameter, writes its TYPE_INFO and encodes each
''' value. TypeDesc parses a client parameter's TYPE_INFO and then reads its value. Kind is the
''' small set of type families ColType can send, so several declared types share one outgoing form.
''' </summary>
Friend Enum Kind
    Int
    Bit
    Dec
    Float
    DateTime
    DateOnly
    Time
    NVarChar
    VarBinary
    Guid
End Enum

''' <summary>The TDS type a result column or an output parameter is sent as.</summary>
Friend Class ColType
    Friend Kind As Kind
    Friend Size As Integer ' bytes (int, float, binary) or characters (nvarchar); -1 = max
    Friend Precision As Integer = 18
    Friend Scale As Integer
    Friend Name As String = ""
    Friend Flags As Integer = &H9 ' nullable, updateability unknown

    Friend Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private Shared ReadOnly Day1900 As New Date(1900, 1, 1)

    Friend Sub New(k As Kind, size As Integer, Optional precision As Integer = 18, Optional scale As Integer = 0)
        Me.Kind = k : Me.Size = size : Me.Precision = precision : Me.Scale = scale
    End Sub

    Private Shared Function Num(v As Object, dflt As Long) As Long
        If v Is Nothing OrElse IsDBNull(v) Then Return dflt
        Return Convert.ToInt64(v)
    End Function

    ''' <summary>The type of a MariaDB result column, from its .NET type and its schema row.</summary>
    Friend Shared Function FromMySql(ft As Type, row As DataRow) As ColType
        Dim pt = CInt(Num(row("ProviderType"), 0))
        Dim size = Num(row("ColumnSize"), 0)
        Dim c As ColType
        If ft Is GetType(Boolean) Then
            c = New ColType(Kind.Bit, 1)
        ElseIf ft Is GetType(SByte) OrElse ft Is GetType(Byte) Then
            c = New ColType(Kind.Int, 1)
        ElseIf ft Is GetType(Short) Then
            c = New ColType(Kind.Int, 2)
        ElseIf ft Is GetType(UShort) OrElse ft Is GetType(Integer) Then
            c = New ColType(Kind.Int, 4)
        ElseIf ft Is GetType(UInteger) OrElse ft Is GetType(Long) Then
            c = New ColType(Kind.Int, 8)
        ElseIf ft Is GetType(ULong) Then
            If pt = MySqlDbType.Bit Then
                c = If(size <= 1, New ColType(Kind.Bit, 1), New ColType(Kind.Int, 8))
            Else
                c = New ColType(Kind.Dec, 17, 20, 0)
            End If
        ElseIf ft Is GetType(Decimal) Then
            Dim s = CInt(Math.Min(Math.Max(Num(row("NumericScale"), 0), 0), 28))
            Dim p = CInt(Math.Min(Math.Max(Num(row("NumericPrecision"), 38), s + 1), 38))
            c = New ColType(Kind.Dec, 17, p, s)
        ElseIf ft Is GetType(Single) Then
            c = New ColType(Kind.Float, 4)
        ElseIf ft Is GetType(Double) Then
            c = New ColType(Kind.Float, 8)
        ElseIf ft Is GetType(Date) Then
            c = New ColType(If(pt = MySqlDbType.Date OrElse pt = MySqlDbType.Newdate, Kind.DateOnly, Kind.DateTime), 8)
        ElseIf ft Is GetType(TimeSpan) Then
            c = New ColType(Kind.Time, 5)
        ElseIf ft Is GetType(Guid) Then
            c = New ColType(Kind.Guid, 16)
        ElseIf ft Is GetType(Byte()) Then
            c = New ColType(Kind.VarBinary, If(size <= 0 OrElse size > 8000, -1, CInt(size)))
        Else
            c = New ColType(Kind.NVarChar, If(size <= 0 OrElse size > 4000, -1, CInt(size)))
        End If
        c.Name = CStr(row("ColumnName"))
        c.Flags = 1 Or 8 Or If(Num(row("IsAutoIncrement"), 0) <> 0, &H10, 0)
        Return c
    End Function

    ''' <summary>The type an output parameter goes back as: the one the client declared it with.</summary>
    Friend Shared Function FromDeclared(t As TypeDesc) As ColType
        Select Case t.Type
            Case &H30 : Return New ColType(Kind.Int, 1)
            Case &H34 : Return New ColType(Kind.Int, 2)
            Case &H38 : Return New ColType(Kind.Int, 4)
            Case &H7F : Return New ColType(Kind.Int, 8)
            Case &H26 : Return New ColType(Kind.Int, t.MaxLen)
            Case &H32, &H68 : Return New ColType(Kind.Bit, 1)
            Case &H37, &H3F, &H6A, &H6C : Return New ColType(Kind.Dec, 17, t.Precision, t.Scale)
            ' Money and smallmoney output parameters go back as decimal(19,4), whereas SQL Server
            ' returns them as money types.
            Case &H3C, &H7A, &H6E : Return New ColType(Kind.Dec, 17, 19, 4)
            Case &H3B : Return New ColType(Kind.Float, 4)
            Case &H3E : Return New ColType(Kind.Float, 8)
            Case &H6D : Return New ColType(Kind.Float, t.MaxLen)
            ' Smalldatetime, datetime2 and datetimeoffset output parameters go back as datetime,
            ' whereas SQL Server returns each with its declared type.
            Case &H3A, &H3D, &H6F, &H2A, &H2B : Return New ColType(Kind.DateTime, 8)
            Case &H28 : Return New ColType(Kind.DateOnly, 3)
            Case &H29 : Return New ColType(Kind.Time, 5)
            Case &H24 : Return New ColType(Kind.Guid, 16)
            Case &H22, &HA5, &HAD, &H2D, &H25
                Return New ColType(Kind.VarBinary, If(t.Plp OrElse t.LongLen OrElse t.MaxLen > 8000, -1, Math.Max(t.MaxLen, 1)))
            Case Else
                Dim chars = If(t.Type = &HE7 OrElse t.Type = &HEF, t.MaxLen \ 2, t.MaxLen)
                Return New ColType(Kind.NVarChar, If(t.Plp OrElse t.LongLen OrElse chars > 4000, -1, Math.Max(chars, 1)))
        End Select
    End Function

    Private Shared Function DecLen(p As Integer) As Integer
        Return If(p <= 9, 5, If(p <= 19, 9, If(p <= 28, 13, 17)))
    End Function

    Friend Sub WriteTypeInfo(b As ByteBuilder)
        Select Case Kind
            Case Kind.Int : b.U8(&H26) : b.U8(Size)
            Case Kind.Bit : b.U8(&H68) : b.U8(1)
            Case Kind.Dec : b.U8(&H6A) : b.U8(DecLen(Precision)) : b.U8(Precision) : b.U8(Scale)
            Case Kind.Float : b.U8(&H6D) : b.U8(Size)
            Case Kind.DateTime : b.U8(&H6F) : b.U8(8)
            Case Kind.DateOnly : b.U8(&H28)
            ' Time is always announced with scale 7, and WriteValue sends five bytes of 100 ns
            ' ticks to match; SQL Server uses the declared scale instead.
            Case Kind.Time : b.U8(&H29) : b.U8(7)
            Case Kind.Guid : b.U8(&H24) : b.U8(16)
            Case Kind.NVarChar : b.U8(&HE7) : b.U16(If(Size < 0, &HFFFF, Size * 2)) : b.Raw(Collation)
            Case Kind.VarBinary : b.U8(&HA5) : b.U16(If(Size < 0, &HFFFF, Size))
        End Select
    End Sub

    Friend Shared Function ToText(v As Object) As String
        If TypeOf v Is String Then Return CStr(v)
        If TypeOf v Is Byte() Then Return Encoding.UTF8.GetString(CType(v, Byte()))
        If TypeOf v Is Date Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
        Return Convert.ToString(v, CultureInfo.InvariantCulture)
    End Function

    Private Shared Function ToDate(v As Object) As Date
        If TypeOf v Is Date Then Return CDate(v)
        Return Date.Parse(ToText(v), CultureInfo.InvariantCulture)
    End Function

    Friend Sub WriteValue(b As ByteBuilder, v As Object)
        If v Is Nothing OrElse IsDBNull(v) Then
            If Kind = Kind.NVarChar OrElse Kind = Kind.VarBinary Then
                If Size < 0 Then b.I64(-1) Else b.U16(&HFFFF)
            Else
                b.U8(0)
            End If
            Return
        End If
        Select Case Kind
            Case Kind.Int
                Dim n = If(TypeOf v Is Byte() OrElse TypeOf v Is String, Long.Parse(ToText(v), CultureInfo.InvariantCulture), Convert.ToInt64(v))
                b.U8(Size)
                Dim bytes = BitConverter.GetBytes(n)
                b.Buf.Write(bytes, 0, Size)
            Case Kind.Bit
                b.U8(1)
                If TypeOf v Is Byte() OrElse TypeOf v Is String Then
                    b.U8(If(ToText(v) = "0" OrElse ToText(v) = "", 0, 1))
                Else
                    b.U8(If(Convert.ToBoolean(v), 1, 0))
                End If
            Case Kind.Dec
                Dim d = If(TypeOf v Is Byte() OrElse TypeOf v Is String, Decimal.Parse(ToText(v), NumberStyles.Float, CultureInfo.InvariantCulture), Convert.ToDecimal(v))
                d = Math.Round(d, Scale, MidpointRounding.AwayFromZero)
                Dim bits = Decimal.GetBits(d)
                Dim mag = (New BigInteger(CUInt(bits(2))) << 64) + (New BigInteger(CUInt(bits(1))) << 32) + New BigInteger(CUInt(bits(0)))
                mag *= BigInteger.Pow(10, Scale - ((bits(3) >> 16) And &HFF))
                Dim len = DecLen(Precision)
                Dim raw = mag.ToByteArray()
                Dim outBytes(len - 2) As Byte
                Array.Copy(raw, outBytes, Math.Min(raw.Length, outBytes.Length))
                b.U8(len) : b.U8(If(d < 0, 0, 1)) : b.Raw(outBytes)
            Case Kind.Float
                Dim f = If(TypeOf v Is Byte() OrElse TypeOf v Is String, Double.Parse(ToText(v), CultureInfo.InvariantCulture), Convert.ToDouble(v))
                b.U8(Size)
                b.Raw(If(Size = 4, BitConverter.GetBytes(CSng(f)), BitConverter.GetBytes(f)))
            Case Kind.DateTime
                Dim dt = ToDate(v)
                Dim days = (dt.Date - Day1900).Days
                Dim t300 = CLng(Math.Round(dt.TimeOfDay.Ticks * 300.0 / TimeSpan.TicksPerSecond))
                If t300 >= 25920000L Then days += 1 : t300 = 0
                b.U8(8) : b.I32(days) : b.I32(CInt(t300))
            Case Kind.DateOnly
                Dim days = (ToDate(v).Date - Date.MinValue).Days
                b.U8(3) : b.U8(days) : b.U8(days >> 8) : b.U8(days >> 16)
            Case Kind.Time
                Dim ts = If(TypeOf v Is TimeSpan, CType(v, TimeSpan), TimeSpan.Parse(ToText(v), CultureInfo.InvariantCulture))
                Dim ticks = ts.Ticks Mod TimeSpan.TicksPerDay
                If ticks < 0 Then ticks += TimeSpan.TicksPerDay
                b.U8(5)
                b.Buf.Write(BitConverter.GetBytes(ticks), 0, 5)
            Case Kind.Guid
                Dim g = If(TypeOf v Is Guid, CType(v, Guid), If(TypeOf v Is Byte() AndAlso CType(v, Byte()).Length = 16, New Guid(CType(v, Byte())), New Guid(ToText(v))))
                b.U8(16) : b.Raw(g.ToByteArray())
            Case Kind.NVarChar, Kind.VarBinary
                Dim bytes As Byte()
                If Kind = Kind.NVarChar Then
                    bytes = Encoding.Unicode.GetBytes(If(TypeOf v Is Date AndAlso CDate(v).TimeOfDay.Ticks = 0, CDate(v).ToString("yyyy-MM-dd", CultureInfo.InvariantCulture), ToText(v)))
                ElseIf TypeOf v Is Byte() Then
                    bytes = CType(v, Byte())
                ElseIf TypeOf v Is Guid Then
                    bytes = CType(v, Guid).ToByteArray()
                Else
                    bytes = Encoding.UTF8.GetBytes(ToText(v))
                End If
                If Size < 0 Then
                    b.I64(bytes.Length)
                    If bytes.Length > 0 Then b.I32(bytes.Length) : b.Raw(bytes)
                    b.I32(0)
                Else
                    b.U16(bytes.Length) : b.Raw(bytes)
                End If
        End Select
    End Sub

    ''' <summary>A value as a MariaDB literal (sql_mode NO_BACKSLASH_ESCAPES: only quotes are doubled).</summary>
    Friend Shared Function Literal(v As Object) As String
        If v Is Nothing OrElse IsDBNull(v) Then Return "NULL"
        If TypeOf v Is String Then Return "'" & CStr(v).Replace("'", "''") & "'"
        If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
        If TypeOf v Is Date Then
            Dim d = CDate(v)
            Return "'" & d.ToString(If(d.Ticks Mod TimeSpan.TicksPerSecond = 0, "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.ffffff"), CultureInfo.InvariantCulture) & "'"
        End If
        If TypeOf v Is TimeSpan Then Return "'" & CType(v, TimeSpan).ToString("c", CultureInfo.InvariantCulture) & "'"
        If TypeOf v Is Guid Then Return "'" & v.ToString() & "'"
        If TypeOf v Is Byte() Then
            Dim sb As New StringBuilder("X'")
            For Each bt In CType(v, Byte())
                sb.Append(bt.ToString("X2"))
            Next
            Return sb.Append("'").ToString()
        End If
        If TypeOf v Is Double Then Return CDbl(v).ToString("R", CultureInfo.InvariantCulture)
        If TypeOf v Is Single Then Return CSng(v).ToString("R", CultureInfo.InvariantCulture)
        Return Convert.ToString(v, CultureInfo.InvariantCulture)
    End Function
End Class

''' <summary>TYPE_INFO of an RPC parameter as the client declared it.</summary>
Friend Class TypeDesc
    Friend Type As Integer
    Friend MaxLen As Integer
    Friend Precision As Integer
    Friend Scale As Integer
    Friend Fixed As Boolean
    Friend Plp As Boolean
    Friend LongLen As Boolean

    Private Shared ReadOnly Ansi As Encoding = GetAnsi()

    Private Shared Function GetAnsi() As Encoding
        Try
            Return Encoding.GetEncoding(1252)
        Catch ex As Exception
            Return Encoding.GetEncoding(28591)
        End Try
    End Function

    Private Shared Function U16(d As Byte(), p As Integer) As Integer
        Return d(p) Or (CInt(d(p + 1)) << 8)
    End Function

    Friend Shared Function Read(d As Byte(), ByRef p As Integer) As TypeDesc
        Dim t As New TypeDesc With {.Type = d(p)}
        p += 1
        Select Case t.Type
            Case &H1F : t.Fixed = True : t.MaxLen = 0
            Case &H30, &H32 : t.Fixed = True : t.MaxLen = 1
            Case &H34 : t.Fixed = True : t.MaxLen = 2
            Case &H38, &H3A, &H3B, &H7A : t.Fixed = True : t.MaxLen = 4
            Case &H3C, &H3D, &H3E, &H7F : t.Fixed = True : t.MaxLen = 8
            Case &H24, &H26, &H68, &H6D, &H6E, &H6F, &H2F, &H27, &H2D, &H25
                t.MaxLen = d(p) : p += 1
            Case &H37, &H3F, &H6A, &H6C
                t.MaxLen = d(p) : t.Precision = d(p + 1) : t.Scale = d(p + 2) : p += 3
            Case &H28 : t.MaxLen = 3
            Case &H29, &H2A, &H2B : t.Scale = d(p) : p += 1
            Case &HA5, &HA7, &HAD, &HAF, &HE7, &HEF
                t.MaxLen = U16(d, p) : p += 2
                t.Plp = t.MaxLen = &HFFFF
                If t.Type = &HA7 OrElse t.Type = &HAF OrElse t.Type = &HE7 OrElse t.Type = &HEF Then p += 5
            Case &H22, &H23, &H63
                t.MaxLen = BitConverter.ToInt32(d, p) : p += 4 : t.LongLen = True
                If t.Type <> &H22 Then p += 5
            Case &HF1
                t.Plp = True
                If d(p) = 1 Then
                    p += 1
                    p += 1 + d(p) * 2
                    p += 1 + d(p) * 2
                    p += 2 + U16(d, p) * 2
                Else
                    p += 1
                End If
            ' SQL Server accepts sql_variant (0x62), CLR UDT (0xF0) and table-valued (0xF3)
            ' parameters, but these throw here.
            Case Else
                Throw New NotSupportedException("parameter type 0x" & t.Type.ToString("X2") & " is not supported")
        End Select
        Return t
    End Function

    ''' <summary>Reads the parameter's value (DBNull for NULL) as a .NET value.</summary>
    Friend Function ReadValue(d As Byte(), ByRef p As Integer) As Object
        Dim raw As Byte()
        If Fixed Then
            If Type = &H1F Then Return DBNull.Value
            raw = Take(d, p, MaxLen)
        ElseIf Plp Then
            Dim total = BitConverter.ToInt64(d, p) : p += 8
            If total = -1 Then Return DBNull.Value
            Dim ms As New MemoryStream()
            Do
                Dim chunk = BitConverter.ToInt32(d, p) : p += 4
                If chunk = 0 Then Exit Do
                ms.Write(d, p, chunk) : p += chunk
            Loop
            raw = ms.ToArray()
        ElseIf LongLen Then
            Dim n = BitConverter.ToInt32(d, p) : p += 4
            If n = -1 Then Return DBNull.Value
            raw = Take(d, p, n)
        ElseIf Type = &HA5 OrElse Type = &HA7 OrElse Type = &HAD OrElse Type = &HAF OrElse Type = &HE7 OrElse Type = &HEF Then
            Dim n = U16(d, p) : p += 2
            If n = &HFFFF Then Return DBNull.Value
            raw = Take(d, p, n)
        Else
            Dim n As Integer = d(p) : p += 1
            If n = 0 AndAlso Type <> &H2F AndAlso Type <> &H27 AndAlso Type <> &H2D AndAlso Type <> &H25 Then Return DBNull.Value
            raw = Take(d, p, n)
        End If
        Return Decode(raw)
    End Function

    Private Shared Function Take(d As Byte(), ByRef p As Integer, n As Integer) As Byte()
        Dim r(n - 1) As Byte
        Array.Copy(d, p, r, 0, n)
        p += n
        Return r
    End Function

    Private Function TimeTicks(raw As Byte(), len As Integer) As Long
        Dim v As Long = 0
        For i = len - 1 To 0 Step -1
            v = (v << 8) Or raw(i)
        Next
        Return v * CLng(Math.Pow(10, 7 - Scale))
    End Function

    Private Shared Function Days3(raw As Byte(), at As Integer) As Integer
        Return raw(at) Or (CInt(raw(at + 1)) << 8) Or (CInt(raw(at + 2)) << 16)
    End Function

    Private Function Decode(raw As Byte()) As Object
        Select Case Type
            Case &H30, &H34, &H38, &H7F, &H26
                Select Case raw.Length
                    Case 1 : Return CInt(raw(0))
                    Case 2 : Return BitConverter.ToInt16(raw, 0)
                    Case 4 : Return BitConverter.ToInt32(raw, 0)
                    Case Else : Return BitConverter.ToInt64(raw, 0)
                End Select
            Case &H32, &H68 : Return raw(0) <> 0
            Case &H37, &H3F, &H6A, &H6C
                Dim mag(raw.Length - 1) As Byte ' little-endian magnitude plus a zero sign byte
                Array.Copy(raw, 1, mag, 0, raw.Length - 1)
                Dim v = CType(New BigInteger(mag), Decimal)
                For i = 1 To Scale
                    v /= 10D
                Next
                Return If(raw(0) = 0, -v, v)
            Case &H3C, &H7A, &H6E
                If raw.Length = 4 Then Return BitConverter.ToInt32(raw, 0) / 10000D
                Dim v = (CLng(BitConverter.ToInt32(raw, 0)) << 32) Or BitConverter.ToUInt32(raw, 4)
                Return v / 10000D
            Case &H3B : Return BitConverter.ToSingle(raw, 0)
            Case &H3E : Return BitConverter.ToDouble(raw, 0)
            Case &H6D : Return If(raw.Length = 4, CDbl(BitConverter.ToSingle(raw, 0)), BitConverter.ToDouble(raw, 0))
            Case &H3A, &H3D, &H6F
                If raw.Length = 4 Then Return Day1900().AddDays(BitConverter.ToUInt16(raw, 0)).AddMinutes(BitConverter.ToUInt16(raw, 2))
                Return Day1900().AddDays(BitConverter.ToInt32(raw, 0)).AddTicks(CLng(Math.Round(BitConverter.ToUInt32(raw, 4) * 100000.0 / 3)))
            Case &H28 : Return Date.MinValue.AddDays(Days3(raw, 0))
            Case &H29 : Return New TimeSpan(TimeTicks(raw, raw.Length))
            Case &H2A : Return Date.MinValue.AddDays(Days3(raw, raw.Length - 3)).AddTicks(TimeTicks(raw, raw.Length - 3))
            Case &H2B
                Dim utc = Date.MinValue.AddDays(Days3(raw, raw.Length - 5)).AddTicks(TimeTicks(raw, raw.Length - 5))
                Return utc.AddMinutes(BitConverter.ToInt16(raw, raw.Length - 2))
            Case &H24 : Return New Guid(raw)
            Case &HE7, &HEF, &H63, &HF1 : Return Encoding.Unicode.GetString(raw)
            Case &HA7, &HAF, &H23, &H2F, &H27 : Return Ansi.GetString(raw)
            Case Else : Return raw
        End Select
    End Function

    Private Shared Function Day1900() As Date
        Return New Date(1900, 1, 1)
    End Function
End Class
