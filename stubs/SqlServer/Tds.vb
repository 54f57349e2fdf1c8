' Stand-in for Microsoft SQL Server (DALVIVIO tests and start): TDS packets, the tokens the
' stand-in sends and the typed values DALVIVIO sends in RPC parameters (int, bit, decimal,
' datetime, varchar and nvarchar).
Imports System.IO
Imports System.Numerics
Imports System.Text

' Packets: 8-byte header, messages split at the packet size.
Friend Class TdsIO
    Private ReadOnly stream As Stream
    Private packetId As Byte
    Public PacketSize As Integer = 4096

    Sub New(s As Stream)
        stream = s
    End Sub

    ' One whole message, or Nothing at the end of the connection.
    Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim ms As New MemoryStream, hdr(7) As Byte, first = True
        Do
            If Not ReadFull(hdr) Then Return Nothing
            If first Then
                type = hdr(0)
                status = hdr(1)
                first = False
            End If
            Dim body((CInt(hdr(2)) << 8 Or hdr(3)) - 9) As Byte
            If Not ReadFull(body) Then Return Nothing
            ms.Write(body, 0, body.Length)
            If (hdr(1) And 1) <> 0 Then Return ms.ToArray()
        Loop
    End Function

    Private Function ReadFull(b As Byte()) As Boolean
        Dim n = 0
        While n < b.Length
            Dim k = stream.Read(b, n, b.Length - n)
            If k <= 0 Then Return False
            n += k
        End While
        Return True
    End Function

    Sub WriteMessage(type As Byte, data As Byte())
        Dim pos = 0, last As Boolean
        Do
            Dim n = Math.Min(PacketSize - 8, data.Length - pos)
            last = pos + n >= data.Length
            packetId = CByte((packetId + 1) And &HFF)
            ' The status carries only end-of-message, and the SPID and window bytes are always 0,
            ' whereas SQL Server puts the session's SPID in the header.
            Dim hdr As Byte() = {type, CByte(If(last, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And &HFF), 0, 0, packetId, 0}
            stream.Write(hdr, 0, 8)
            stream.Write(data, pos, n)
            pos += n
        Loop Until last
        stream.Flush()
    End Sub
End Class

' The reply being built: tokens in little-endian order.
Friend Class Tokens
    Private ReadOnly buf As New MemoryStream
    Private ReadOnly w As New BinaryWriter(buf)
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34} ' Latin1_General, CI_AS, code page 1252

    Function ToArray() As Byte()
        w.Flush()
        Return buf.ToArray()
    End Function
    Sub B(v As Integer)
        w.Write(CByte(v))
    End Sub
    Sub U16(v As Integer)
        w.Write(CUShort(v))
    End Sub
    Sub I32(v As Integer)
        w.Write(v)
    End Sub
    Sub I64(v As Long)
        w.Write(v)
    End Sub
    Sub F64(v As Double)
        w.Write(v)
    End Sub
    Sub Bytes(v As Byte())
        w.Write(v)
    End Sub
    Sub BVarChar(s As String)
        B(s.Length)
        Bytes(Encoding.Unicode.GetBytes(s))
    End Sub
    Sub USVarChar(s As String)
        U16(s.Length)
        Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    Sub EnvChange(type As Integer, newValue As String, oldValue As String)
        B(&HE3)
        U16(3 + 2 * (newValue.Length + oldValue.Length))
        B(type)
        BVarChar(newValue)
        BVarChar(oldValue)
    End Sub
    Sub EnvChange(type As Integer, newValue As Byte(), oldValue As Byte())
        B(&HE3)
        U16(3 + newValue.Length + oldValue.Length)
        B(type)
        B(newValue.Length)
        Bytes(newValue)
        B(oldValue.Length)
        Bytes(oldValue)
    End Sub
    ' DONE &HFD, DONEPROC &HFE, DONEINPROC &HFF; status 1 more, 2 error, &H10 count
    Sub Done(token As Integer, status As Integer, curCmd As Integer, count As Long)
        B(token)
        U16(status)
        U16(curCmd)
        I64(count)
    End Sub
    Sub ErrorToken(number As Integer, message As String, severity As Integer)
        If message.Length > 4000 Then message = message.Substring(0, 4000)
        Const server = "DALVIVIO"
        B(&HAA)
        U16(4 + 1 + 1 + 2 + 2 * message.Length + 1 + 2 * server.Length + 1 + 4)
        I32(number)
        B(1)
        B(severity)
        USVarChar(message)
        BVarChar(server)
        BVarChar("")
        I32(1)
    End Sub
    Sub LoginAck()
        Const prog = "Microsoft SQL Server"
        B(&HAD)
        ' The TDS version and server version bytes are fixed rather than those of an actual server
        ' build.
        U16(1 + 4 + 1 + 2 * prog.Length + 4)
        B(1)
        Bytes({&H74, 0, 0, 4})
        BVarChar(prog)
        Bytes({15, 0, 7, &HD0})
    End Sub
    ' PLP value (nvarchar(max)); Nothing = NULL
    Sub Plp(data As Byte())
        If data Is Nothing Then
            I64(-1)
            Return
        End If
        I64(data.Length)
        If data.Length > 0 Then
            I32(data.Length)
            Bytes(data)
        End If
        I32(0)
    End Sub
    Sub Decimal17(d As Decimal, scale As Integer)
        d = Math.Round(d, scale)
        Dim bits = Decimal.GetBits(d), raw(12) As Byte, out(15) As Byte
        Buffer.BlockCopy(bits, 0, raw, 0, 12)
        Dim mag = New BigInteger(raw) * BigInteger.Pow(10, scale - ((bits(3) >> 16) And &HFF))
        Dim mb = mag.ToByteArray()
        Array.Copy(mb, out, Math.Min(16, mb.Length))
        B(17)
        B(If(d < 0, 0, 1))
        Bytes(out)
    End Sub
    Sub DateTime8(dt As DateTime)
        Dim days = (dt.Date - New DateTime(1900, 1, 1)).Days
        Dim t300 = CLng(Math.Round(dt.TimeOfDay.Ticks * 300.0 / TimeSpan.TicksPerSecond))
        If t300 >= 25920000 Then
            days += 1
            t300 = 0
        End If
        B(8)
        I32(days)
        I32(CInt(t300))
    End Sub
End Class

' Reads a request's payload.
Friend Class Payload
    Private ReadOnly d As Byte()
    Public Pos As Integer
    Shared ReadOnly Ansi As Encoding = Encoding.GetEncoding(1252)

    Sub New(data As Byte(), Optional skipAllHeaders As Boolean = False)
        d = data
        If skipAllHeaders Then Pos = BitConverter.ToInt32(d, 0)
    End Sub
    ReadOnly Property More As Boolean
        Get
            Return Pos < d.Length
        End Get
    End Property
    ReadOnly Property Peek As Byte
        Get
            Return d(Pos)
        End Get
    End Property
    Function B() As Integer
        Pos += 1
        Return d(Pos - 1)
    End Function
    Function U16() As Integer
        Pos += 2
        Return BitConverter.ToUInt16(d, Pos - 2)
    End Function
    Function I32() As Integer
        Pos += 4
        Return BitConverter.ToInt32(d, Pos - 4)
    End Function
    Function Take(n As Integer) As Byte()
        Dim r(n - 1) As Byte
        Array.Copy(d, Pos, r, 0, n)
        Pos += n
        Return r
    End Function
    Function Str(chars As Integer) As String
        Return Encoding.Unicode.GetString(Take(2 * chars))
    End Function
    Function Rest() As String
        Return Encoding.Unicode.GetString(Take(d.Length - Pos))
    End Function

    ' One RPC parameter: name, status flags, TYPE_INFO, value.
    Function Param(ByRef name As String) As Object
        name = Str(B())
        B()
        Dim type = B(), scale = 0, plp = False
        Select Case type
            Case &H26, &H68, &H6F
                B()
            Case &H6A, &H6C
                B()
                B()
                scale = B()
            Case &HA7, &HE7
                plp = U16() = &HFFFF
                Pos += 5
            Case Else
                ' Only int, bit, datetime, decimal/numeric, varchar and nvarchar parameters are
                ' read. Any other TDS type, such as float or varbinary, throws here, while SQL
                ' Server accepts them.
                Throw New NotSupportedException("TDS type 0x" & type.ToString("X2") & " is not supported")
        End Select
        Dim v As Byte()
        If plp Then
            v = ReadPlp()
            If v Is Nothing Then Return DBNull.Value
        Else
            Dim len As Integer
            If type = &HA7 OrElse type = &HE7 Then
                len = U16()
                If len = &HFFFF Then Return DBNull.Value
            Else
                len = B()
                If len = 0 Then Return DBNull.Value
            End If
            v = Take(len)
        End If
        Select Case type
            Case &H26
                Return BitConverter.ToInt32(v, 0)
            Case &H68
                Return v(0) <> 0
            Case &H6F
                Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(v, 0)).AddTicks(BitConverter.ToUInt32(v, 4) * TimeSpan.TicksPerSecond \ 300)
            Case &H6A, &H6C
                Dim m(12) As Byte
                Array.Copy(v, 1, m, 0, Math.Min(12, v.Length - 1))
                Return New Decimal(BitConverter.ToInt32(m, 0), BitConverter.ToInt32(m, 4), BitConverter.ToInt32(m, 8), v(0) = 0, CByte(scale))
            Case &HE7
                Return Encoding.Unicode.GetString(v)
            Case Else
                Return Ansi.GetString(v)
        End Select
    End Function

    Private Function ReadPlp() As Byte()
        Dim total = BitConverter.ToUInt64(Take(8), 0)
        If total = ULong.MaxValue Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim n = I32()
            If n = 0 Then Return ms.ToArray()
            ms.Write(Take(n), 0, n)
        Loop
    End Function
End Class
