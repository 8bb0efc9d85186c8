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
End Module
