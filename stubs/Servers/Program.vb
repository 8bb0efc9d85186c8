' Starts the stand-ins: "servers HTTPROOT DLLDIR DATADIR" runs the update server (port 80), the SQL
' Server stand-in (1433) and the mail server (2525) until the process is killed; "host NAME ARGS"
' is what the host program stand-ins beside the exe run.
Module Program
    Function Main(args As String()) As Integer
        If args.Length > 0 AndAlso args(0) = "host" Then Return HostProgram.Run(args.Skip(1).ToArray())
        Dim data As String = args(3)
        Directory.CreateDirectory(data)
        Dim http As New UpdateServer(args(1), args(2), Path.Combine(data, "server-reports.log"))
        Dim sql As New TdsServer(Path.Combine(data, "sql"), args(4))
        Dim smtp As New SmtpServer(Path.Combine(data, "mail"), args(5))
        http.Start() : sql.Start() : smtp.Start()
        Console.WriteLine("stand-ins ready")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
        Return 0
    End Function

    ''' <summary>Accepts connections on 127.0.0.1:port, each served on a thread of its own.</summary>
    Public Sub Listen(port As Integer, serve As Action(Of Net.Sockets.TcpClient))
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, port)
        listener.Start()
        Dim worker As New Threading.Thread(Sub()
                                               Do
                                                   Dim client As Net.Sockets.TcpClient = listener.AcceptTcpClient()
                                                   Dim session As New Threading.Thread(Sub() serve(client)) With {.IsBackground = True}
                                                   session.Start()
                                               Loop
                                           End Sub) With {.IsBackground = True}
        worker.Start()
    End Sub
End Module
