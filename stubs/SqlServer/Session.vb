' Stand-in for Microsoft SQL Server (DALVIVIO tests and start): one client connection. Pre-login,
' login, SQL batches and RPC (stored procedures, sp_executesql); every statement runs on PostgreSQL
' through Npgsql and its results go back as TDS tokens.
Imports System.Globalization
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.RegularExpressions
Imports Npgsql
Imports NpgsqlTypes

Friend Class Session
    Private ReadOnly client As TcpClient
    Private io As TdsIO
    Private pg As NpgsqlConnection

    Private Enum Kind
        Bit
        Int
        BigInt
        Flt
        Dec
        Dt
        Str
    End Enum

    Sub New(c As TcpClient)
        client = c
    End Sub

    Sub Run()
        Try
            io = New TdsIO(client.GetStream())
            Do
                Dim type, status As Byte
                Dim data = io.ReadMessage(type, status)
                If data Is Nothing Then Exit Do
                ' On a reset request only an acknowledgement goes back; the PostgreSQL session
                ' keeps its temporary tables and settings, whereas SQL Server clears the session
                ' state on a reset.
                Dim t As New Tokens
                ' a pooled connection handed out again: acknowledge the reset
                If (status And &H18) <> 0 AndAlso pg IsNot Nothing Then t.EnvChange(18, {}, {})
                Select Case type
                    Case &H12
                        io.WriteMessage(4, PreLoginReply())
                        Continue Do
                    Case &H10
                        Dim size = Login(data, t)
                        io.WriteMessage(4, t.ToArray())
                        If size = 0 Then Exit Do
                        io.PacketSize = size
                        Continue Do
                    Case 1
                        Batch(New Payload(data, True).Rest(), t)
                    Case 3
                        Rpc(New Payload(data, True), t)
                    ' Any other message type, such as an attention (cancel) request, closes the
                    ' connection; SQL Server would acknowledge the cancel and keep the session
                    ' open.
                    Case Else
                        Exit Do
                End Select
                io.WriteMessage(4, t.ToArray())
            Loop
        Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is SocketException OrElse TypeOf ex Is ObjectDisposedException
        Catch ex As Exception
            Log("connection ended: " & ex.ToString())
        Finally
            pg?.Dispose()
            client.Close()
        End Try
    End Sub

    Private Shared Function PreLoginReply() As Byte()
        ' options VERSION, ENCRYPTION (NOT_SUP), INSTOPT, MARS (off); 4 * 5 header bytes + terminator
        Return {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF,
                15, 0, 7, &HD0, 0, 0, 2, 0, 0}
    End Function

    ' LOGIN7: opens the PostgreSQL database named by the login; returns the packet size, 0 on failure.
    Private Function Login(data As Byte(), t As Tokens) As Integer
        ' Only the packet size and the database name are read from LOGIN7. The user name and
        ' password are ignored, and every login opens PostgreSQL as postgres, whereas SQL Server
        ' checks the credentials.
        Dim size = Math.Max(512, Math.Min(32767, BitConverter.ToInt32(data, 8)))
        Dim db = Encoding.Unicode.GetString(data, BitConverter.ToUInt16(data, 68), 2 * BitConverter.ToUInt16(data, 70))
        If db = "" Then db = "dalvivio"
        Try
            pg = New NpgsqlConnection("Host=127.0.0.1;Port=" & If(Environment.GetEnvironmentVariable("DALVIVIO_PGPORT"), "54329") &
                                      ";Username=postgres;Database=" & db)
            pg.Open()
        Catch ex As Exception
            t.ErrorToken(4060, "Cannot open database """ & db & """ requested by the login. " & ex.Message, 11)
            t.Done(&HFD, 2, 0, 0)
            Return 0
        End Try
        t.EnvChange(1, db, "master")
        t.EnvChange(7, Tokens.Collation, {})
        t.LoginAck()
        t.EnvChange(4, size.ToString(), "4096")
        t.Done(&HFD, 0, 0, 0)
        Return size
    End Function

    ' SQL batch: one or more statements.
    Private Sub Batch(sql As String, t As Tokens)
        Dim count As Long = -1
        Dim ok = Execute(SqlRewrite.Rewrite(sql), Nothing, t, &HFD, count)
        t.Done(&HFD, If(ok, 0, 2) Or If(count >= 0, &H10, 0), If(count >= 0, &HC5, 0), Math.Max(count, 0))
    End Sub

    ' RPC: sp_executesql (statement, declarations, parameters) or a stored procedure by name,
    ' run as SELECT * FROM name(param => @param, ...).
    Private Sub Rpc(p As Payload, t As Tokens)
        Do While p.More
            Dim name = "", procId = 0, count As Long = -1, ok As Boolean
            Dim n = p.U16()
            If n = &HFFFF Then
                procId = p.U16()
            Else
                name = p.Str(n)
            End If
            p.U16()
            Dim names As New List(Of String), values As New List(Of Object)
            Do While p.More AndAlso p.Peek <> &HFF AndAlso p.Peek <> &H80 AndAlso p.Peek <> &HFE
                Dim pn = ""
                values.Add(p.Param(pn))
                names.Add(pn.TrimStart("@"c).ToLowerInvariant())
            Loop
            If p.More Then p.Pos += 1
            If procId = 10 OrElse name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
                Dim pars As New List(Of NpgsqlParameter)
                For i = 2 To values.Count - 1
                    pars.Add(ToNpgsql(names(i), values(i)))
                Next
                ok = Execute(SqlRewrite.Rewrite(CStr(values(0))), pars, t, &HFF, count)
            Else
                Dim proc = name.Replace("[", "").Replace("]", "").Split("."c).Last(Function(x) x <> "")
                Dim args As New List(Of String), pars As New List(Of NpgsqlParameter)
                For i = 0 To values.Count - 1
                    Dim pn = If(names(i) = "", "p" & i, names(i))
                    args.Add(If(names(i) = "", "", pn & " => ") & "@" & pn)
                    pars.Add(ToNpgsql(pn, values(i)))
                Next
                ' A stored procedure call becomes a PostgreSQL function call. Output parameters
                ' are not sent back, and the return status written below is 0 on success and -6 on
                ' failure, rather than the procedure's own RETURN value that SQL Server sends.
                ok = Execute("SELECT * FROM " & proc & "(" & String.Join(", ", args) & ")", pars, t, &HFF, count)
            End If
            If count >= 0 Then t.Done(&HFF, &H11, &HC5, count)
            t.B(&H79)
            t.I32(If(ok, 0, -6))
            t.Done(&HFE, If(ok, 0, 2) Or If(p.More, 1, 0), 0, 0)
        Loop
    End Sub

    Private Shared Function ToNpgsql(name As String, value As Object) As NpgsqlParameter
        Dim p As New NpgsqlParameter(name, value)
        ' strings and NULLs go untyped, as literals do, so PostgreSQL takes the type from the context
        If TypeOf value Is String OrElse TypeOf value Is DBNull Then p.NpgsqlDbType = NpgsqlDbType.Unknown
        Return p
    End Function

    ' Runs SQL on PostgreSQL: each result set as COLMETADATA, ROWs and a done token; count gets the
    ' rows changed by INSERT/UPDATE/DELETE (-1: none). On an error an ERROR token, returns False.
    Private Function Execute(sql As String, pars As List(Of NpgsqlParameter), t As Tokens, doneToken As Integer, ByRef count As Long) As Boolean
        Try
            Using cmd As New NpgsqlCommand(sql, pg)
                cmd.CommandTimeout = 0
                If pars IsNot Nothing Then cmd.Parameters.AddRange(pars.ToArray())
                Using r = cmd.ExecuteReader()
                    Do
                        If r.FieldCount > 0 AndAlso r.GetDataTypeName(0) <> "void" Then
                            t.Done(doneToken, &H11, &HC1, SendResult(r, t))
                        Else
                            While r.Read()
                            End While
                        End If
                    Loop While r.NextResult()
                    r.Close()
                    count = r.RecordsAffected
                End Using
            End Using
            Return True
        Catch ex As Exception When TypeOf ex Is NpgsqlException OrElse TypeOf ex Is InvalidCastException OrElse
                                   TypeOf ex Is OverflowException OrElse TypeOf ex Is NotSupportedException OrElse TypeOf ex Is InvalidOperationException
            Dim pe = TryCast(ex, PostgresException)
            Log("error: " & ex.Message.Replace(vbLf, " ") & " in: " & sql)
            ' Every failure is reported as error 50000 with severity 16, instead of the error
            ' number and severity SQL Server would give for the same fault.
            t.ErrorToken(50000, If(pe Is Nothing, ex.Message, pe.MessageText), 16)
            Return False
        End Try
    End Function

    ' COLMETADATA and the rows; returns the row count.
    Private Function SendResult(r As NpgsqlDataReader, t As Tokens) As Long
        Dim n = r.FieldCount, kinds(n - 1) As Kind, scales(n - 1) As Integer
        t.B(&H81)
        t.U16(n)
        For i = 0 To n - 1
            Dim precision = 0
            Select Case r.GetDataTypeOID(i)
                Case 16
                    kinds(i) = Kind.Bit
                Case 21, 23
                    kinds(i) = Kind.Int
                Case 20
                    kinds(i) = Kind.BigInt
                Case 700, 701
                    kinds(i) = Kind.Flt
                Case 1700
                    Dim m = Regex.Match(r.GetDataTypeName(i), "\((\d+),\s*(\d+)\)")
                    If m.Success AndAlso CInt(m.Groups(1).Value) <= 38 Then
                        kinds(i) = Kind.Dec
                        precision = CInt(m.Groups(1).Value)
                        scales(i) = CInt(m.Groups(2).Value)
                    Else
                        kinds(i) = Kind.Flt
                    End If
                Case 1114
                    kinds(i) = Kind.Dt
                ' Column types not matched above go out as nvarchar(max) text, and smallint is
                ' widened to int, so clients see column types other than those SQL Server would
                ' report.
                Case Else
                    kinds(i) = Kind.Str
            End Select
            t.I32(0)
            t.U16(&H9) ' nullable, updatability unknown
            Select Case kinds(i)
                Case Kind.Bit
                    t.B(&H68)
                    t.B(1)
                Case Kind.Int
                    t.B(&H26)
                    t.B(4)
                Case Kind.BigInt
                    t.B(&H26)
                    t.B(8)
                Case Kind.Flt
                    t.B(&H6D)
                    t.B(8)
                Case Kind.Dec
                    t.B(&H6A)
                    t.B(17)
                    t.B(precision)
                    t.B(scales(i))
                Case Kind.Dt
                    t.B(&H6F)
                    t.B(8)
                Case Kind.Str
                    t.B(&HE7)
                    t.U16(&HFFFF)
                    t.Bytes(Tokens.Collation)
            End Select
            t.BVarChar(r.GetName(i))
        Next
        Dim rows As Long = 0
        While r.Read()
            t.B(&HD1)
            For i = 0 To n - 1
                If r.IsDBNull(i) Then
                    If kinds(i) = Kind.Str Then
                        t.Plp(Nothing)
                    Else
                        t.B(0)
                    End If
                    Continue For
                End If
                Select Case kinds(i)
                    Case Kind.Bit
                        t.B(1)
                        t.B(If(r.GetBoolean(i), 1, 0))
                    Case Kind.Int
                        t.B(4)
                        t.I32(Convert.ToInt32(r.GetValue(i)))
                    Case Kind.BigInt
                        t.B(8)
                        t.I64(r.GetInt64(i))
                    Case Kind.Flt
                        t.B(8)
                        t.F64(r.GetDouble(i))
                    Case Kind.Dec
                        t.Decimal17(r.GetDecimal(i), scales(i))
                    Case Kind.Dt
                        t.DateTime8(r.GetDateTime(i))
                    Case Kind.Str
                        t.Plp(Encoding.Unicode.GetBytes(Convert.ToString(r.GetValue(i), CultureInfo.InvariantCulture)))
                End Select
            Next
            rows += 1
        End While
        Return rows
    End Function
End Class
