' Stand-in for the host programs beside the exe (LANDANIX.exe, SrSupportCH.exe, SrReporter.exe,
' SrInspector.exe, Pdf2SrFlex): a script of that name runs "StandIns.exe host NAME ARGS". It records
' its name and arguments in HostPrograms.log beside it; Pdf2SrFlex moves the .txt files of the
' folder it is given into its Processed subfolder, as the converter does once it has read them.
Public Module HostProgram
    Public Function Run(args As String()) As Integer
        Dim name As String = Path.GetFileName(args(0))
        Dim rest As String() = args.Skip(1).ToArray()
        Dim log As String = Path.Combine(Path.GetDirectoryName(args(0)), "HostPrograms.log")
        ' Host programs started at the same moment would write over each other's line: a lock file
        ' (created only when it does not exist) lets one write at a time.
        For tries As Integer = 1 To 250
            Try
                File.Open(log & ".lock", FileMode.CreateNew).Dispose()
                Exit For
            Catch ex As IOException
                Threading.Thread.Sleep(20)
            End Try
        Next
        Try
            File.AppendAllText(log, name & " " & String.Join(" ", rest) & vbLf)
        Finally
            File.Delete(log & ".lock")
        End Try
        If name.StartsWith("Pdf2SrFlex") AndAlso rest.Length > 0 Then
            Dim folder As String = rest(0).Replace("\"c, "/"c)
            Directory.CreateDirectory(Path.Combine(folder, "Processed"))
            For Each txt As String In Directory.GetFiles(folder, "*.txt")
                File.Move(txt, Path.Combine(folder, "Processed", Path.GetFileName(txt)))
            Next
        End If
        Return 0
    End Function
End Module
