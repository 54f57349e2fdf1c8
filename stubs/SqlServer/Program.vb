' Stand-in for Microsoft SQL Server, for DALVIVIO's tests and start: listens on 127.0.0.1
' (DALVIVIO_TDS_PORT, default 14330), speaks the part of MS-TDS that SqlClient uses and runs
' every statement on PostgreSQL (DALVIVIO_PGPORT, default 54329) through Npgsql.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module Program
    Sub Main()
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Dim port = CInt(If(Environment.GetEnvironmentVariable("DALVIVIO_TDS_PORT"), "14330"))
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Log("SQL Server stand-in listening on 127.0.0.1:" & port)
        Do
            Dim client = listener.AcceptTcpClient()
            client.NoDelay = True
            Dim worker As New Thread(AddressOf New Session(client).Run) With {.IsBackground = True}
            worker.Start()
        Loop
    End Sub

    Sub Log(text As String)
        Console.WriteLine(Date.Now.ToString("HH:mm:ss.fff") & " " & text)
    End Sub
End Module
