' Stand-in for the update server (ServerURL, http://updates.example/SR/SR-CH-Taskbar/) on port 80.
' Serves the files of a folder laid out like the server, the DLLs from the built program, and
' takes the reports (*.php?info=...): each appends its decoded info value to a log and answers OK.
Imports System.Net

Public Class UpdateServer
    Private Const Prefix As String = "/SR/SR-CH-Taskbar/"
    Private ReadOnly _root, _dllDir, _reportLog As String
    Private ReadOnly _listener As New HttpListener

    Public Sub New(root As String, dllDir As String, reportLog As String)
        _root = root : _dllDir = dllDir : _reportLog = reportLog
        _listener.Prefixes.Add("http://*:80/")
    End Sub

    Public Sub Start()
        _listener.Start()
        Dim worker As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
        worker.Start()
    End Sub

    Private Sub Serve()
        Do
            Dim context As HttpListenerContext = _listener.GetContext()
            Try
                Answer(context)
            Catch ex As Exception
                Console.Error.WriteLine("http: " & ex.Message)
            End Try
            context.Response.Close()
        Loop
    End Sub

    Private Sub Answer(context As HttpListenerContext)
        ' A doubled slash (ServerURL & "/MSG/...") names the same path.
        Dim path As String = Uri.UnescapeDataString(context.Request.Url.AbsolutePath)
        Do While path.Contains("//")
            path = path.Replace("//", "/")
        Loop
        Dim response As HttpListenerResponse = context.Response
        If Not path.StartsWith(Prefix) Then
            Send(response, 404, Nothing)
            Return
        End If
        Dim name As String = path.Substring(Prefix.Length)
        If name.EndsWith(".php") Then
            Dim info As String = context.Request.QueryString("info")
            SyncLock Me
                IO.File.AppendAllText(_reportLog, name & " " & info & vbLf)
            End SyncLock
            Send(response, 200, Encoding.UTF8.GetBytes("OK"))
            Return
        End If
        Dim file As String = IO.Path.Combine(_root, name)
        If name.StartsWith("DLL/") AndAlso name.EndsWith(".dll") Then file = IO.Path.Combine(_dllDir, name.Substring(4))
        If name = "" OrElse name.Contains("..") OrElse Not IO.File.Exists(file) Then
            Send(response, If(name = "", 200, 404), Nothing)
            Return
        End If
        Send(response, 200, IO.File.ReadAllBytes(file))
    End Sub

    Private Shared Sub Send(response As HttpListenerResponse, status As Integer, body As Byte())
        response.StatusCode = status
        If body Is Nothing Then body = New Byte() {}
        response.ContentLength64 = body.Length
        response.OutputStream.Write(body, 0, body.Length)
    End Sub
End Class
