' Runs the SQL Server step of the form's backup chain. A BackgroundWorker calls BackupSQL, which
' lists the server's user databases, picks which ones to back up from the form's checkboxes, and
' writes one .BAKCH file per database under the chosen backup folder. When that worker completes,
' its handler compares free disk space with the size of the application folder and, if there is
' enough, starts the ZIP backup worker. Worker-thread code reaches the form's controls only
' through FromUi and OnUi. Each step appends a timestamped, tag-wrapped line to the shared log
' file under appPath.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The confirmation answer alone sets the final state: Yes checks the box and No unchecks it.
    ''' Either way the config is saved and the choice is logged as TRUE or FALSE.
    ''' </summary>
    Private Sub Nur_Eigene_Filiale_CheckBox_Click(sender As Object, e As EventArgs) Handles Nur_Eigene_Filiale_CheckBox.Click
        If MsgBox("Nur eigene Filiale Auswerten?" & vbNewLine & vbNewLine & "Achtung, bereits zugewiesene Prozesse anderer Filialen, werden in dieser Auswertung aufgehoben, wenn Sie  mit JA best" & ChrW(228) & "tigen." & vbNewLine & "Wichtig! Dies l" & ChrW(228) & "sst sich nicht r" & ChrW(252) & "ckg" & ChrW(228) & "ngig machen!", vbYesNo) = vbYes Then
            Nur_Eigene_Filiale_CheckBox.Checked = True
            ' Save_CFG's result is not acted on, so the log line is written whatever it returns.
            If Save_CFG() Then
            End If
            My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", Format(Date.Now, "yyyy/MM/dd HH:mm:ss ") & "[NurEigeneFiliale] TRUE [/NurEigeneFiliale]" & vbNewLine, True)
        Else
            Nur_Eigene_Filiale_CheckBox.Checked = False
            If Save_CFG() Then
            End If
            My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", Format(Date.Now, "yyyy/MM/dd HH:mm:ss ") & "[NurEigeneFiliale] FALSE [/NurEigeneFiliale]" & vbNewLine, True)
        End If
    End Sub

    Private Sub Light_CheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles Light_CheckBox.CheckedChanged
        ' Saves the config on every change, including changes made from code, and ignores the
        ' result.
        If Save_CFG() Then
        End If
    End Sub

    ''' <summary>
    ''' BackupSQL and Backup run on the BackgroundWorker threads, while the form's controls belong
    ''' to the UI thread: they read a control through FromUi and change one through OnUi, which run
    ''' that access on the UI thread.
    ''' </summary>
    Private Function FromUi(Of T)(read As Func(Of T)) As T
        ' Invoke is synchronous and returns Object, so the worker waits for the UI thread's read
        ' and the value is cast back to T. On the UI thread the delegate simply runs directly.
        If InvokeRequired Then Return CType(Invoke(read), T)
        Return read()
    End Function

    Private Sub OnUi(change As Action)
        ' Same pattern without a result: when called from a worker, the change is done before the
        ' call returns.
        If InvokeRequired Then Invoke(change) Else change()
    End Sub

    Private Function BackupSQL() As Boolean
        ' Returns True once the database list was read and every selected database was attempted,
        ' even if some BACKUP commands failed, because those failures are only logged. It returns
        ' False only when something outside the per-database Try throws, such as opening the
        ' connection or running the listing query.
        My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", Format(Date.Now, "yyyy/MM/dd HH:mm:ss ") & "[BackUpSqlStart] " & "True" & " [/BackUpSqlStart]" & vbNewLine, True)
        Try
            Dim SR_DB As String = ""
            Dim lines As New List(Of String)
            ' The licence folder name is the text between the first two hyphens of the licence
            ' label; for example "X-1234-Y" gives "1234". Without a match the group is empty and
            ' that path segment is blank.
            Dim LicRead As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(FromUi(Function() Label_GetLic.Text), "-(.*?)-")
            Dim LicDIR As String = LicRead.Groups(1).Value
            ' An empty backup path is written into the textbox itself, so the read below and later
            ' runs see the default folder.
            If FromUi(Function() PfadBackup_TextBox.Text) = "" Then
                OnUi(Sub() PfadBackup_TextBox.Text = Variables.appPath & "\LANDANIX-CH-Taskbar\Backup")
            End If
            Dim Backup_DIR As String = FromUi(Function() PfadBackup_TextBox.Text) & "\" & LicDIR & "\BackupDBs\"
            ' A dbid above 4 skips SQL Server's four system databases (master, tempdb, model,
            ' msdb).
            Dim SR_FilialenQuery As String = "SELECT name FROM master.dbo.sysdatabases where dbid > 4"
            Dim SQLserver As String = "Server=" & FromUi(Function() Me.SQLinstance_TextBox.Text) & ";Database=" & "sr.db" & ";"
            Dim SQLUserPass As String
            ' The sa password is a setting of the program's config file (App.config), not part of
            ' the code.
            If FromUi(Function() SQL_Version2014_CheckBox.Checked) = False Then
                SQLUserPass = "User Id=sa;Password=" & System.Configuration.ConfigurationManager.AppSettings("SqlPassword") & ";"
            Else
                SQLUserPass = "User Id=sa;Password=" & System.Configuration.ConfigurationManager.AppSettings("SqlPassword2014") & ";"
            End If

            Using SQL_connection As New SqlConnection(SQLserver & SQLUserPass)
                Dim MkCommand As SqlCommand = New SqlCommand(SR_FilialenQuery, SQL_connection)
                SQL_connection.Open()

                Dim MkReader As SqlDataReader = MkCommand.ExecuteReader()
                While MkReader.Read
                    ' Each row has its own Try, so a row that fails is skipped silently and the
                    ' rest of the list is still read.
                    Try
                        If FromUi(Function() Me.BackupStandard_CheckBox.Checked) Then
                            ' In standard mode only three databases are kept. Names are compared
                            ' upper-cased, so "sr.db" and "Sr.Db" both match "SR.DB".
                            If MkReader.GetValue(0).ToString.ToUpper = "SR.DB" Then
                                lines.Add(MkReader.GetValue(0))
                            ElseIf MkReader.GetValue(0).ToString.ToUpper = "MK.DX" Then
                                lines.Add(MkReader.GetValue(0))
                            ElseIf MkReader.GetValue(0).ToString.ToUpper = "MKBASE" Then
                                lines.Add(MkReader.GetValue(0))
                            End If
                        Else
                            ' Outside standard mode, every user database is kept except these four
                            ' names.
                            If MkReader.GetValue(0) <> "SrBig.db" Then
                                If MkReader.GetValue(0) <> "SrDistribution.db" Then
                                    If MkReader.GetValue(0) <> "SrOld.DB" Then
                                        If MkReader.GetValue(0) <> "RepGlobalData" Then
                                            lines.Add(MkReader.GetValue(0))
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                End While
                ' The reader is closed before any backup starts, and each backup opens its own
                ' connection below.
                MkReader.Close()
            End Using
            For Each Database As String In lines
                SR_DB = Database
                ' The folder is created on demand, so no folder is made when no database was
                ' selected.
                If Not Directory.Exists(Backup_DIR) Then
                    Directory.CreateDirectory(Backup_DIR)
                End If
                ' Closing brackets in the name are doubled for the bracketed identifier, and
                ' quotes in the path are doubled for the string literal. For example, database
                ' "a]b" becomes [a]]b].
                Dim BAKCommand As String = "BACKUP DATABASE [" & SR_DB.Replace("]", "]]") & "] TO DISK='" & (Backup_DIR & SR_DB & ".BAKCH").Replace("'", "''") & "'"
                OnUi(Sub() Backup_TextBox.Text = Backup_DIR & SR_DB & ".BAKCH")
                Try
                    Using SQL_connection As New SqlConnection(SQLserver & SQLUserPass)
                        Dim SQLCOM As SqlCommand = New SqlCommand(BAKCommand, SQL_connection)
                        ' CommandTimeout is in seconds, so a single backup may run up to 100
                        ' minutes before it fails.
                        SQLCOM.CommandTimeout = 6000
                        SQL_connection.Open()
                        SQLCOM.ExecuteNonQuery()
                        SQLCOM.Dispose()
                        SQL_connection.Close()
                        SQL_connection.Dispose()
                    End Using
                Catch ex As Exception

                    ' A failed database is logged with the exact command it tried, and the loop
                    ' moves on to the next one.
                    My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", Format(Date.Now, "yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[BackUpSql] " & vbNewLine & "Try to Run: " & BAKCommand & vbNewLine & ex.Message & vbNewLine & "[/BackupSql]" & vbNewLine, True)

                End Try
            Next
            OnUi(Sub() Backup_TextBox.Text = "SQL Backup Finish")
            My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", Format(Date.Now, "yyyy/MM/dd HH:mm:ss ") & "[BackUpSqlStop] " & "True" & " [/BackUpSqlStop]" & vbNewLine, True)
            ' Backup_SQL is set to 1 only on this path, where the loop has run to its end.
            Backup_SQL = 1
            Return True
        Catch ex As Exception
            OnUi(Sub() Backup_TextBox.Text = "Error Backup SQL - See Log")
            My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", Format(Date.Now, "yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[BackUpSql] " & vbNewLine & ex.Message & vbNewLine & "[/BackupSql]" & vbNewLine, True)
            Return False
        End Try
    End Function

    Private Sub BackgroundWorker_BackupSQL_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker_BackupSQL.DoWork
        ' The result is discarded, so RunWorkerCompleted still goes on to the ZIP step after a
        ' failed SQL backup.
        If BackupSQL() Then
        End If
    End Sub

    Private Sub BackgroundWorker_BackupSQL_Completed(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker_BackupSQL.RunWorkerCompleted

        ' RunWorkerAsync throws if its worker is busy. If either worker is still running, the
        ' chain stops here with a log line.
        If BackgroundWorker_BackupSQL.IsBusy = True Or BackgroundWorker_BackupZIP.IsBusy Then
            My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", Format(Date.Now, "yyyy/MM/dd HH:mm:ss ") & "[BackupSQL_Completed] " & "Allready Running" & " [/BackupSQL_Completed]" & vbNewLine, True)
            Exit Sub
        Else
            ' The ZIP worker starts only when enough disk space was found.
            If CheckDiskSpace4Backup() Then
                Me.BackgroundWorker_BackupZIP.RunWorkerAsync()
            End If
        End If
    End Sub

    '############### Checking Disk Space Avariable for Backup

    Private Function CheckDiskSpace4Backup() As Boolean
        'Check the Dir Size of Taskbar Dir 
        Dim lngDir As Long
        ' Only files directly in appPath are summed; subfolders, including the log and default
        ' backup folders below it, are not counted.
        For Each foundFile As String In My.Computer.FileSystem.GetFiles(
    Variables.appPath)
            Dim f As System.IO.FileInfo
            f = My.Computer.FileSystem.GetFileInfo(foundFile)
            lngDir += f.Length
        Next
        ' The byte total is kept twice: as a Long for the space test, and as a String that becomes
        ' readable text. For example, 1610612736 becomes "1.50 GB" and 1536 becomes "1.50 KB".
        Dim Backup_Size As String = lngDir
        Dim Backup_SizeBytes As Long = lngDir
        If Backup_Size >= 1073741824 Then
            Backup_Size = Format(Backup_Size / 1024 / 1024 / 1024, "#0.00") & " GB"
        Else
            If Backup_Size >= 1048576 Then
                Backup_Size = Format(Backup_Size / 1024 / 1024, "#0.00") & " MB"
            Else
                If Backup_Size >= 1024 Then
                    Backup_Size = Format(Backup_Size / 1024, "#0.00") & " KB"
                Else
                    If Backup_Size < 1024 Then
                        Backup_Size = Fix(Backup_Size) & " Bytes"
                    End If
                End If
            End If
        End If
        'Check the Avariable disk space on Taskbar Drive
        Dim rootPath As String = System.IO.Path.GetPathRoot(Variables.appPath)
        ' Free space is read for the drive that holds appPath.
        Dim drive As IO.DriveInfo = My.Computer.FileSystem.GetDriveInfo(rootPath)
        Dim DiskFreeSpace As String = drive.TotalFreeSpace
        Dim DiskFreeSpaceBytes As Long = drive.TotalFreeSpace
        If DiskFreeSpace >= 1073741824 Then
            DiskFreeSpace = Format(DiskFreeSpace / 1024 / 1024 / 1024, "#0.00") & " GB"
        Else
            If DiskFreeSpace >= 1048576 Then
                DiskFreeSpace = Format(DiskFreeSpace / 1024 / 1024, "#0.00") & " MB"
            Else
                If DiskFreeSpace >= 1024 Then
                    DiskFreeSpace = Format(DiskFreeSpace / 1024, "#0.00") & " KB"
                Else
                    If DiskFreeSpace < 1024 Then
                        DiskFreeSpace = Fix(DiskFreeSpace) & " Bytes"
                    End If
                End If
            End If
        End If
        ' Backslashes are stripped, so "C:\" and "12.34 GB" give "C: 12.34 GB". This text is
        ' stored in Backup_Disk and logged.
        DiskFreeSpace = Replace(rootPath & " " & DiskFreeSpace, "\", "")
        Backup_Disk = DiskFreeSpace
        'Add 50% to the Backup_SizeBytes
        My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", Format(Date.Now, "yyyy/MM/dd HH:mm:ss ") & "[CheckDiskSpace4Backup] " & DiskFreeSpace & " / Space Required: " & Backup_Size & " [/CheckDiskSpace4Backup]" & vbNewLine, True)
        ' The files need 50% headroom: 2 GB of files require at least 3 GB free, and exactly 3 GB
        ' still passes.
        If Backup_SizeBytes * 1.5 > DiskFreeSpaceBytes Then
            My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", Format(Date.Now, "yyyy/MM/dd HH:mm:ss ") & "[CheckDiskSpace4Backup] " & "FALSE" & " [/CheckDiskSpace4Backup]" & vbNewLine, True)
            Return False
        Else
            My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", Format(Date.Now, "yyyy/MM/dd HH:mm:ss ") & "[CheckDiskSpace4Backup] " & "TRUE" & " [/CheckDiskSpace4Backup]" & vbNewLine, True)
            Return True
        End If
    End Function
End Class
