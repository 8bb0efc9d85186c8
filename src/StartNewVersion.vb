''' <summary>
''' Launches the update batch script from the program's subfolder and then closes the application,
''' appending a timestamped entry to the log file in either case.
''' </summary>
Public Module StartNewVersion
    Public Sub Run()

        Try
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[StartNewVersion] TRUE [/StartNewVersion]" & vbNewLine, True)
            Process.Start(appPath & "\LANDANIX-CH-Taskbar\Update-SR-CH-Taskbar.bat")
            ' Exit is reached only if the log write and the script launch both succeed; otherwise
            ' the catch appends the exception message and the application keeps running.
            Application.Exit()
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[StartNewVersion]" & vbNewLine & ex.Message & vbNewLine & "[/StartNewVersion]" & vbNewLine, True)
        End Try

    End Sub
End Module
