' Stand-in for a mail server on 127.0.0.1:2525: offers STARTTLS (with the certificate of a PFX
' file) and AUTH PLAIN/LOGIN, takes any user, and writes each accepted message, attachments
' included, as an .eml file into a folder.
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates

Public Class SmtpServer
    Private ReadOnly _mailDir As String
    Private ReadOnly _certificate As X509Certificate2

    Public Sub New(mailDir As String, pfxFile As String)
        _mailDir = mailDir
        Directory.CreateDirectory(mailDir)
        _certificate = New X509Certificate2(pfxFile, "")
    End Sub

    Public Sub Start()
        Program.Listen(2525, AddressOf Serve)
    End Sub

    Private Sub Serve(client As TcpClient)
        Using client
            Dim stream As Stream = client.GetStream()
            Dim reader As New StreamReader(stream, Encoding.ASCII)
            Dim writer As New StreamWriter(stream, Encoding.ASCII) With {.NewLine = vbCrLf, .AutoFlush = True}
            Dim secure As Boolean = False
            Dim message As StringBuilder = Nothing
            Try
                writer.WriteLine("220 localhost SMTP stand-in")
                Do
                    Dim line As String = reader.ReadLine()
                    If line Is Nothing Then Exit Do
                    Dim verb As String = line.Split(" "c)(0).ToUpperInvariant()
                    Select Case verb
                        Case "EHLO", "HELO"
                            writer.WriteLine("250-localhost")
                            writer.WriteLine(If(secure, "250 AUTH PLAIN LOGIN", "250 STARTTLS"))
                        Case "STARTTLS"
                            writer.WriteLine("220 Ready to start TLS")
                            Dim ssl As New SslStream(stream)
                            ssl.AuthenticateAsServer(_certificate, False, System.Security.Authentication.SslProtocols.Tls12, False)
                            stream = ssl
                            reader = New StreamReader(ssl, Encoding.ASCII)
                            writer = New StreamWriter(ssl, Encoding.ASCII) With {.NewLine = vbCrLf, .AutoFlush = True}
                            secure = True
                        Case "AUTH"
                            ' Credentials are never checked: any user name and password get 235,
                            ' where a real SMTP server verifies them and can answer 535.
                            If Not secure Then
                                writer.WriteLine("530 Must issue a STARTTLS command first")
                            ElseIf line.ToUpperInvariant().StartsWith("AUTH LOGIN") Then
                                writer.WriteLine("334 VXNlcm5hbWU6")
                                reader.ReadLine()
                                writer.WriteLine("334 UGFzc3dvcmQ6")
                                reader.ReadLine()
                                writer.WriteLine("235 Authentication successful")
                            Else
                                If line.Split(" "c).Length < 3 Then writer.WriteLine("334 ") : reader.ReadLine()
                                writer.WriteLine("235 Authentication successful")
                            End If
                        ' Addresses in MAIL and RCPT are neither parsed nor checked, so every
                        ' sender and recipient gets 250 and no message is ever refused here.
                        Case "MAIL", "RCPT", "RSET", "NOOP"
                            writer.WriteLine("250 OK")
                        Case "DATA"
                            writer.WriteLine("354 End data with <CR><LF>.<CR><LF>")
                            message = New StringBuilder
                            Do
                                Dim data As String = reader.ReadLine()
                                If data Is Nothing OrElse data = "." Then Exit Do
                                If data.StartsWith("..") Then data = data.Substring(1)
                                message.Append(data).Append(vbCrLf)
                            Loop
                            Dim file As String = Path.Combine(_mailDir, DateTime.Now.ToString("yyyyMMdd_HHmmss_fff") & ".eml")
                            IO.File.WriteAllText(file, message.ToString(), Encoding.ASCII)
                            writer.WriteLine("250 OK queued")
                        Case "QUIT"
                            writer.WriteLine("221 Bye")
                            Exit Do
                        Case Else
                            writer.WriteLine("502 Command not implemented")
                    End Select
                Loop
            Catch ex As Exception
                Console.Error.WriteLine("smtp: " & ex.Message)
            End Try
        End Using
    End Sub
End Class
