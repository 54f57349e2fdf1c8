' Stand-in for Microsoft SQL Server (DALVIVIO tests and start): one client connection. Pre-login,
' login, SQL batches, RPC (stored procedures, sp_executesql) and transaction requests; every
' statement runs on PostgreSQL through Npgsql and its results go back as TDS tokens.
Imports System.Collections
Imports System.Data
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
    Private fmtOnly, browse, inTx As Boolean
    Private txId As Long
    Private ReadOnly inbox As New Concurrent.BlockingCollection(Of Tuple(Of Byte, Byte, Byte()))
    Private ReadOnly gate As New Object
    Private running As NpgsqlCommand

    Private Enum Kind
        Bit
        Int
        BigInt
        Flt
        Dec
        Dt
        Str
        Bin
    End Enum

    Sub New(c As TcpClient)
        client = c
    End Sub

    Sub Run()
        Try
            io = New TdsIO(client.GetStream())
            Dim receiver As New Threading.Thread(AddressOf Receive) With {.IsBackground = True}
            receiver.Start()
            For Each msg In inbox.GetConsumingEnumerable()
                Dim type = msg.Item1, data = msg.Item3
                Dim t As New Tokens
                If (msg.Item2 And &H18) <> 0 AndAlso pg IsNot Nothing Then ResetConnection(t)
                Select Case type
                    Case &H12 : io.WriteMessage(4, PreLoginReply()) : Continue For
                    Case &H10
                        Dim size = Login(data, t)
                        io.WriteMessage(4, t.ToArray())
                        If size = 0 Then Exit For
                        io.PacketSize = size
                        Continue For
                    Case 1 : Batch(New Payload(data, True).Rest(), t)
                    Case 3 : Rpc(New Payload(data, True), t)
                    Case &HE : Transaction(New Payload(data, True), t)
                    Case 6 : t.Done(&HFD, &H20, 0, 0)
                    Case Else : Exit For
                End Select
                io.WriteMessage(4, t.ToArray())
            Next
        Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is SocketException OrElse TypeOf ex Is ObjectDisposedException
        Catch ex As Exception
            Log("connection ended: " & ex.ToString())
        Finally
            pg?.Dispose()
            client.Close()
        End Try
    End Sub

    ' Reads the client's messages; an attention (cancel, timeout) cancels the running statement at once.
    Private Sub Receive()
        Try
            Do
                Dim type, status As Byte
                Dim data = io.ReadMessage(type, status)
                If data Is Nothing Then Exit Do
                If type = 6 Then CancelRunning()
                inbox.Add(Tuple.Create(type, status, data))
            Loop
        Catch ex As Exception
        Finally
            inbox.CompleteAdding()
            CancelRunning()
        End Try
    End Sub

    Private Sub CancelRunning()
        SyncLock gate
            running?.Cancel()
        End SyncLock
    End Sub

    Private Shared Function PreLoginReply() As Byte()
        ' options VERSION, ENCRYPTION (NOT_SUP), INSTOPT, MARS (off); 4 * 5 header bytes + terminator
        Return {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF,
                15, 0, 7, &HD0, 0, 0, 2, 0, 0}
    End Function

    ' LOGIN7: opens the PostgreSQL database named by the login; returns the packet size, 0 on failure.
    Private Function Login(data As Byte(), t As Tokens) As Integer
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

    Private Sub ResetConnection(t As Tokens)
        If inTx Then Execute("ROLLBACK", Nothing, t, &HFF, 0)
        inTx = False : fmtOnly = False : browse = False
        t.EnvChange(18, {}, {})
    End Sub

    ' SQL batch. SqlClient wraps schema reads in SET FMTONLY / SET NO_BROWSETABLE: those set how
    ' the statements between them run (schema only / with key columns).
    Private Sub Batch(sql As String, t As Tokens)
        Const opts = "(?:\s*\bSET\s+(?:FMTONLY|NO_BROWSETABLE)\s+(?:ON|OFF)\b\s*;?)*"
        Dim head = Regex.Match(sql, "^" & opts, RegexOptions.IgnoreCase)
        Dim tail = Regex.Match(sql.Substring(head.Length), opts & "\s*$", RegexOptions.IgnoreCase)
        SetOptions(head.Value)
        Dim body = sql.Substring(head.Length, tail.Index)
        Dim count As Long = -1, ok = True
        If body.Trim() <> "" Then ok = Execute(SqlRewrite.Rewrite(body), Nothing, t, &HFD, count)
        SetOptions(tail.Value)
        t.Done(&HFD, If(ok, 0, 2) Or If(count >= 0, &H10, 0), If(count >= 0, &HC5, 0), Math.Max(count, 0))
    End Sub

    Private Sub SetOptions(text As String)
        For Each m As Match In Regex.Matches(text, "(FMTONLY|NO_BROWSETABLE)\s+(ON|OFF)", RegexOptions.IgnoreCase)
            Dim isOn = m.Groups(2).Value.ToUpperInvariant() = "ON"
            If m.Groups(1).Value.ToUpperInvariant() = "FMTONLY" Then fmtOnly = isOn Else browse = isOn
        Next
    End Sub

    ' RPC: sp_executesql (statement, declarations, parameters) or a stored procedure by name,
    ' run as SELECT * FROM name(param => @param, ...).
    Private Sub Rpc(p As Payload, t As Tokens)
        Do While p.More
            Dim name = "", procId = 0, count As Long = -1, ok As Boolean
            Dim n = p.U16()
            If n = &HFFFF Then procId = p.U16() Else name = p.Str(n)
            p.U16()
            Dim names As New List(Of String), values As New List(Of Object)
            Try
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
                ElseIf procId <> 0 Then
                    Throw New NotSupportedException("RPC procedure id " & procId & " is not supported")
                Else
                    Dim proc = name.Replace("[", "").Replace("]", "").Split("."c).Last(Function(x) x <> "")
                    Dim args As New List(Of String), pars As New List(Of NpgsqlParameter)
                    For i = 0 To values.Count - 1
                        Dim pn = If(names(i) = "", "p" & i, names(i))
                        args.Add(If(names(i) = "", "", pn & " => ") & "@" & pn)
                        pars.Add(ToNpgsql(pn, values(i)))
                    Next
                    ok = Execute("SELECT * FROM " & proc & "(" & String.Join(", ", args) & ")", pars, t, &HFF, count)
                End If
            Catch ex As Exception When TypeOf ex Is NotSupportedException OrElse TypeOf ex Is InvalidCastException
                t.ErrorToken(50000, ex.Message, 16)
                ok = False
                p.Pos = Integer.MaxValue \ 2
            End Try
            If count >= 0 Then t.Done(&HFF, &H11, &HC5, count)
            t.B(&H79) : t.I32(If(ok, 0, -6))
            t.Done(&HFE, If(ok, 0, 2) Or If(p.More, 1, 0), 0, 0)
        Loop
    End Sub

    Private Shared Function ToNpgsql(name As String, value As Object) As NpgsqlParameter
        Dim p As New NpgsqlParameter(name, value)
        ' strings and NULLs go untyped, as literals do, so PostgreSQL takes the type from the context
        If TypeOf value Is String OrElse TypeOf value Is DBNull Then p.NpgsqlDbType = NpgsqlDbType.Unknown
        Return p
    End Function

    ' Transaction manager request: begin, commit, rollback, save.
    Private Sub Transaction(p As Payload, t As Tokens)
        Dim ok = True, n As Long
        Select Case p.U16()
            Case 5
                ok = Execute("BEGIN", Nothing, t, &HFF, n)
                If ok Then inTx = True : txId += 1 : t.EnvChange(8, BitConverter.GetBytes(txId), {})
            Case 7
                ok = Execute("COMMIT", Nothing, t, &HFF, n)
                inTx = False : t.EnvChange(9, {}, BitConverter.GetBytes(txId))
            Case 8
                Dim save = If(p.More, p.Str(p.B()), "")
                If save <> "" Then
                    ok = Execute("ROLLBACK TO SAVEPOINT " & save, Nothing, t, &HFF, n)
                Else
                    ok = Execute("ROLLBACK", Nothing, t, &HFF, n)
                    inTx = False : t.EnvChange(10, {}, BitConverter.GetBytes(txId))
                End If
            Case 9 : ok = Execute("SAVEPOINT " & p.Str(p.B()), Nothing, t, &HFF, n)
        End Select
        t.Done(&HFD, If(ok, 0, 2), 0, 0)
    End Sub

    ' Runs SQL on PostgreSQL: each result set as COLMETADATA, ROWs and a done token; count gets the
    ' rows changed by INSERT/UPDATE/DELETE (-1: none). On an error an ERROR token, returns False.
    Private Function Execute(sql As String, pars As List(Of NpgsqlParameter), t As Tokens, doneToken As Integer, ByRef count As Long) As Boolean
        If Program.Trace Then Log("SQL: " & sql)
        Try
            Using cmd As New NpgsqlCommand(sql, pg)
                cmd.CommandTimeout = 0
                If pars IsNot Nothing Then cmd.Parameters.AddRange(pars.ToArray())
                SyncLock gate
                    running = cmd
                End SyncLock
                Dim behavior = If(fmtOnly, CommandBehavior.SchemaOnly, CommandBehavior.Default) Or If(browse, CommandBehavior.KeyInfo, CommandBehavior.Default)
                Using r = cmd.ExecuteReader(behavior)
                    Do
                        If r.FieldCount > 0 AndAlso r.GetDataTypeName(0) <> "void" Then
                            t.Done(doneToken, &H11, &HC1, SendResult(r, t))
                        Else
                            While r.Read() : End While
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
            t.ErrorToken(ErrorNumber(pe?.SqlState), If(pe Is Nothing, ex.Message, pe.MessageText), 16)
            Return False
        Finally
            SyncLock gate
                running = Nothing
            End SyncLock
        End Try
    End Function

    Private Shared Function ErrorNumber(state As String) As Integer
        Select Case state
            Case "42P01" : Return 208   ' invalid object name
            Case "42703" : Return 207   ' invalid column name
            Case "42601" : Return 102   ' incorrect syntax
            Case "23505" : Return 2627  ' unique key violation
            Case "23503" : Return 547   ' foreign key conflict
            Case "23502" : Return 515   ' NULL into a NOT NULL column
            Case "42883" : Return 2812  ' no such procedure / function
            Case Else : Return 50000
        End Select
    End Function

    ' COLMETADATA (with TABNAME and COLINFO in browse mode) and the rows; returns the row count.
    Private Function SendResult(r As NpgsqlDataReader, t As Tokens) As Long
        Dim n = r.FieldCount, kinds(n - 1) As Kind, scales(n - 1) As Integer
        t.B(&H81) : t.U16(n)
        For i = 0 To n - 1
            Dim precision = 0
            Select Case r.GetDataTypeOID(i)
                Case 16 : kinds(i) = Kind.Bit
                Case 21, 23 : kinds(i) = Kind.Int
                Case 20 : kinds(i) = Kind.BigInt
                Case 700, 701 : kinds(i) = Kind.Flt
                Case 1700
                    Dim m = Regex.Match(r.GetDataTypeName(i), "\((\d+),\s*(\d+)\)")
                    If m.Success AndAlso CInt(m.Groups(1).Value) <= 38 Then
                        kinds(i) = Kind.Dec : precision = CInt(m.Groups(1).Value) : scales(i) = CInt(m.Groups(2).Value)
                    Else
                        kinds(i) = Kind.Flt
                    End If
                Case 1082, 1114, 1184 : kinds(i) = Kind.Dt
                Case 17 : kinds(i) = Kind.Bin
                Case Else : kinds(i) = Kind.Str
            End Select
            t.I32(0) : t.U16(&H9) ' nullable, updatability unknown
            Select Case kinds(i)
                Case Kind.Bit : t.B(&H68) : t.B(1)
                Case Kind.Int : t.B(&H26) : t.B(4)
                Case Kind.BigInt : t.B(&H26) : t.B(8)
                Case Kind.Flt : t.B(&H6D) : t.B(8)
                Case Kind.Dec : t.B(&H6A) : t.B(17) : t.B(precision) : t.B(scales(i))
                Case Kind.Dt : t.B(&H6F) : t.B(8)
                Case Kind.Str : t.B(&HE7) : t.U16(&HFFFF) : t.Bytes(Tokens.Collation)
                Case Kind.Bin : t.B(&HA5) : t.U16(&HFFFF)
            End Select
            t.BVarChar(r.GetName(i))
        Next
        If browse Then SendBrowseInfo(r, t)
        Dim rows As Long = 0
        While r.Read()
            t.B(&HD1)
            For i = 0 To n - 1
                If r.IsDBNull(i) Then
                    If kinds(i) = Kind.Str OrElse kinds(i) = Kind.Bin Then t.Plp(Nothing) Else t.B(0)
                    Continue For
                End If
                Select Case kinds(i)
                    Case Kind.Bit : t.B(1) : t.B(If(r.GetBoolean(i), 1, 0))
                    Case Kind.Int : t.B(4) : t.I32(Convert.ToInt32(r.GetValue(i)))
                    Case Kind.BigInt : t.B(8) : t.I64(r.GetInt64(i))
                    Case Kind.Flt : t.B(8) : t.F64(r.GetDouble(i))
                    Case Kind.Dec : t.Decimal17(r.GetDecimal(i), scales(i))
                    Case Kind.Dt
                        Dim v = r.GetValue(i)
                        Dim d = If(TypeOf v Is DateOnly, CType(v, DateOnly).ToDateTime(TimeOnly.MinValue), CDate(v))
                        t.DateTime8(If(d.Kind = DateTimeKind.Utc, d.ToLocalTime(), d))
                    Case Kind.Str : t.Plp(Encoding.Unicode.GetBytes(Convert.ToString(r.GetValue(i), CultureInfo.InvariantCulture)))
                    Case Kind.Bin : t.Plp(CType(r.GetValue(i), Byte()))
                End Select
            Next
            rows += 1
        End While
        Return rows
    End Function

    ' Browse mode (SqlClient's KeyInfo): base tables (TABNAME) and per column table, key flag and base name (COLINFO).
    Private Shared Sub SendBrowseInfo(r As NpgsqlDataReader, t As Tokens)
        Dim cols = r.GetColumnSchema()
        Dim tables = cols.Where(Function(c) Not String.IsNullOrEmpty(c.BaseTableName)).Select(Function(c) c.BaseTableName).Distinct().ToList()
        t.B(&HA4) : t.U16(tables.Sum(Function(x) 3 + 2 * x.Length))
        For Each x In tables
            t.B(1) : t.USVarChar(x)
        Next
        Dim size = 0
        For Each c In cols
            size += 3 + If(c.BaseColumnName IsNot Nothing AndAlso c.BaseColumnName <> c.ColumnName, 1 + 2 * c.BaseColumnName.Length, 0)
        Next
        t.B(&HA5) : t.U16(size)
        For i = 0 To cols.Count - 1
            Dim c = cols(i), table = tables.IndexOf(If(c.BaseTableName, "")) + 1
            Dim renamed = c.BaseColumnName IsNot Nothing AndAlso c.BaseColumnName <> c.ColumnName
            t.B(i + 1) : t.B(table)
            t.B(If(table = 0, 4, 0) Or If(c.IsKey.GetValueOrDefault(), 8, 0) Or If(renamed, &H20, 0))
            If renamed Then t.BVarChar(c.BaseColumnName)
        Next
    End Sub
End Class
