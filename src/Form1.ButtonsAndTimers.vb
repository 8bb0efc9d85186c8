' Runs the main form's buttons and timers: an hourly check for a server message, an hourly update
' check, buttons that open web pages or start local programs, an admin unlock on the CFG tab, and
' a check-and-fix that starts two Windows services when they are stopped. The Boolean helpers that
' have a Try append any failure to one log file under appPath as a tagged block holding the
' exception message, and return False instead of throwing. CheckMessage_Timer_Tick chains the
' message helpers so each runs only after the one before returned True. NewMSG must run before
' LogMSGDownload because it fills the shared field ServerMsgVersion. CheckBox_Franzoesisch and
' CheckBox_Deutsch are tested separately, so both checked gives two pages or messages and neither
' gives none.
Imports System.IO
Imports Microsoft.Win32
Imports System.Net.Mail
Imports Microsoft.VisualBasic.MsgBoxStyle
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Function DownloadMSG() As Boolean
        Try
            ' Overwrite is True, so each download replaces the local MSG.rtf. The 10000 ms is the
            ' connection timeout and no UI is shown; a timeout or an HTTP error throws into the
            ' Catch.
            My.Computer.Network.DownloadFile(ServerURL & "/MSG/MSG.rtf", appPath & "\LANDANIX-CH-Taskbar\MSG.rtf", Nothing, Nothing, False, 10000, True)
            ' Success lines are one line each: a timestamp, then a tag pair. Failure lines below
            ' are a block spread over several lines.
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[DownloadMSG] TRUE [/DownloadMSG]" & ControlChars.NewLine, True)
            Return True
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & ControlChars.NewLine & "[DownloadMSG]" & ControlChars.NewLine & ex.Message & ControlChars.NewLine & "[/DownloadMSG]" & ControlChars.NewLine, True)
            Return False
        End Try
    End Function

    Private Function MsgShowText() As Boolean
        Try
            ' LoadFile with only a path reads the file as RTF, so a file that is not valid RTF
            ' throws and the method returns False. The box keeps its earlier text in that case.
            MSGTextBox.LoadFile(appPath & "\LANDANIX-CH-Taskbar\MSG.rtf")
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[MsgShowText] TRUE [/MsgShowText]" & ControlChars.NewLine, True)
            Return True
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & ControlChars.NewLine & "[MsgShowText]" & ControlChars.NewLine & ex.Message & ControlChars.NewLine & "[/MsgShowText]" & ControlChars.NewLine, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True when the program's own update server answers a short request; an HTTP error status is
    ''' an answer too. Without an answer within 5 s it is False.
    ''' </summary>
    Private Function TestInternetConnection() As Boolean
        Try
            ' ServerURL alone is probed, with HEAD so no body is sent back. Example: a 404 reply
            ' counts as reachable, while a DNS failure does not.
            Dim request As Net.WebRequest = Net.WebRequest.Create(ServerURL)
            request.Method = "HEAD"
            request.Timeout = 5000
            ' A WebException that carries a Response means the server replied with an error
            ' status. The response is closed and the code falls through to Return True. A timeout
            ' or a name-resolution failure has no Response, so the When filter lets it pass to the
            ' outer Catch.
            Try
                request.GetResponse().Close()
            Catch ex As Net.WebException When ex.Response IsNot Nothing
                ex.Response.Close()
            End Try
            Return True
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & ControlChars.NewLine & "[TestInternetConnection]" & ControlChars.NewLine & ex.Message & ControlChars.NewLine & "[/TestInternetConnection]" & ControlChars.NewLine, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True when the update server holds the file; a missing file or no answer is False.
    ''' </summary>
    Private Function ServerFileExists(file As String) As Boolean
        Try
            ' The name is appended with no separator, so ServerURL must end in a slash for
            ' "MSG/MSG.rtf" to land in the MSG folder.
            Dim request As Net.WebRequest = Net.WebRequest.Create(ServerURL & file)
            request.Method = "HEAD"
            request.Timeout = 10000
            ' Unlike TestInternetConnection, there is no inner catch here. Any error status, 404
            ' included, reaches the Catch and gives False. The timeout is twice as long, at 10000
            ' ms.
            request.GetResponse().Close()
            Return True
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & ControlChars.NewLine & "[ServerFileExists] " & file & ControlChars.NewLine & ex.Message & ControlChars.NewLine & "[/ServerFileExists]" & ControlChars.NewLine, True)
            Return False
        End Try
    End Function

    Private Function MsgFileExists() As Boolean
        ' Only asks the server with HEAD. The local copy is checked by LocalMsgFileExists.
        Return ServerFileExists("MSG/MSG.rtf")
    End Function

    Private Function MsgVersionFileExists() As Boolean
        Return ServerFileExists("MSG/MSG_Version.txt")
    End Function

    ''' <summary>
    ''' The message version the server holds now, read by NewMSG and taken over by LogMSGDownload.
    ''' </summary>
    Private ServerMsgVersion As String = ""

    ''' <summary>
    ''' True when the server's message version differs from the one shown in Label_MSG_Version.
    ''' </summary>
    Private Function NewMSG() As Boolean
        Try
            ' The field is set before the comparison and stays set on success even when the
            ' versions match. A fetch that throws leaves the previous value in place. Trim drops a
            ' trailing line break, so a file holding "4" plus a newline compares equal to a label
            ' showing "4".
            ServerMsgVersion = web.DownloadString(ServerURL & "MSG/MSG_Version.txt").Trim()
            ' This is a plain string inequality, not a version order. Example: "10" against "9" is
            ' True, and so is "8" against "9", so any change counts as new.
            Return ServerMsgVersion <> Label_MSG_Version.Text
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & ControlChars.NewLine & "[NewMSG]" & ControlChars.NewLine & ex.Message & ControlChars.NewLine & "[/NewMSG]" & ControlChars.NewLine, True)
            ' A failed fetch returns False, so the timer then takes its not-new branch.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Takes the server's version into Label_MSG_Version and keeps it in the CFG, so the same
    ''' message is not fetched again.
    ''' </summary>
    Private Function LogMSGDownload() As Boolean
        Try
            ' An empty ServerMsgVersion, for instance when NewMSG never fetched successfully,
            ' leaves the label as it was. Only the label is written here; Save_CFG stores it.
            If ServerMsgVersion <> "" Then Label_MSG_Version.Text = ServerMsgVersion
            ' The result of Save_CFG does not change the outcome. The method returns True once the
            ' log line is written, whether or not saving succeeded.
            If Save_CFG() = True Then
            End If
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[LogMSGDownload] " & Label_MSG_Version.Text & " [/LogMSGDownload]" & ControlChars.NewLine, True)
            Return True
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & ControlChars.NewLine & "[LogMSGDownload]" & ControlChars.NewLine & ex.Message & ControlChars.NewLine & "[/LogMSGDownload]" & ControlChars.NewLine, True)
            Return False
        End Try
    End Function

    Private Function LocalMsgFileExists() As Boolean
        ' Checks the same path that DownloadMSG writes and MsgShowText reads.
        Return File.Exists(appPath & "\LANDANIX-CH-Taskbar\MSG.rtf")
    End Function

    Private Sub CheckMessage_Timer_Tick(sender As Object, e As EventArgs) Handles CheckMessage_Timer.Tick
        ' Every tick sets one hour (1000 × 60 × 60 = 3,600,000 ms). Only the first tick uses the
        ' interval set in the designer.
        CheckMessage_Timer.Interval = 1000 * 60 * 60
        ' Each step runs only when the step before it returned True, so the first failure ends
        ' this tick quietly and the next hour tries again.
        If TestInternetConnection() = True Then
            If MsgFileExists() = True Then
                If MsgVersionFileExists() = True Then
                    ' For a new version, the download must succeed before LogMSGDownload records
                    ' the version. A failed download therefore leaves the old label, and the same
                    ' message is tried again next hour.
                    If NewMSG() = True Then
                        If DownloadMSG() = True Then
                            If LogMSGDownload() = True Then
                                If LocalMsgFileExists() = True Then
                                    If MsgShowText() = True Then
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' Not new, or the version fetch failed: the local copy is shown if there
                        ' is one. Otherwise it is fetched and its version recorded, e.g. after
                        ' MSG.rtf was deleted.
                        If LocalMsgFileExists() = True Then
                            If MsgShowText() = True Then
                            End If
                        Else
                            If DownloadMSG() = True Then
                                If LogMSGDownload() = True Then
                                    If LocalMsgFileExists() = True Then
                                        If MsgShowText() = True Then
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub cmdSupport_Click(sender As Object, e As EventArgs) Handles cmdSupport.Click

        ' A checked TaskbarSupport_CheckBox keeps support inside the program on Tab_Support.
        ' Otherwise a support page opens per checked language.
        If TaskbarSupport_CheckBox.Checked = True Then
            Tab_Main.SelectedTab = Tab_Support
        ElseIf TaskbarSupport_CheckBox.Checked = False Then

            Try
                ' Both Process.Start calls share one Try, so an exception from the French page
                ' skips the German one.
                If CheckBox_Franzoesisch.Checked = True Then
                    System.Diagnostics.Process.Start(URL_SUPPORT_FR)
                End If
                If CheckBox_Deutsch.Checked = True Then
                    System.Diagnostics.Process.Start(URL_SUPPORT_DE)
                End If
            Catch ex As Exception
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") + ControlChars.NewLine + "[SupportAnfrage]" + ControlChars.NewLine + ex.Message + ControlChars.NewLine + "[/SupportAnfrage]" + ControlChars.NewLine, True)
            End Try
        End If
    End Sub

    Private Sub cmdBestellung_Click(sender As Object, e As EventArgs) Handles cmdBestellung.Click
        Try
            ' This handler and the next three follow one pattern. A page opens per checked
            ' language, and the first failure is logged with its own tag and ends the handler.
            If CheckBox_Franzoesisch.Checked = True Then
                System.Diagnostics.Process.Start(URL_BESTELLUNG_FR)
            End If
            If CheckBox_Deutsch.Checked = True Then
                System.Diagnostics.Process.Start(URL_BESTELLUNG_DE)
            End If
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") + ControlChars.NewLine + "[Bestellung]" + ControlChars.NewLine + ex.Message + ControlChars.NewLine + "[/Bestellung]" + ControlChars.NewLine, True)
        End Try
    End Sub

    Private Sub cmdFeature_Click(sender As Object, e As EventArgs) Handles cmdFeature.Click
        Try
            If CheckBox_Franzoesisch.Checked = True Then
                System.Diagnostics.Process.Start(URL_FEATURE_FR)
            End If
            If CheckBox_Deutsch.Checked = True Then
                System.Diagnostics.Process.Start(URL_FEATURE_DE)
            End If
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") + ControlChars.NewLine + "[Feature]" + ControlChars.NewLine + ex.Message + ControlChars.NewLine + "[/Feature]" + ControlChars.NewLine, True)
        End Try
    End Sub

    Private Sub cmdKontakt_Click(sender As Object, e As EventArgs) Handles cmdKontakt.Click
        Try
            If CheckBox_Franzoesisch.Checked = True Then
                System.Diagnostics.Process.Start(URL_KONTAKT_FR)
            End If
            If CheckBox_Deutsch.Checked = True Then
                System.Diagnostics.Process.Start(URL_KONTAKT_DE)
            End If
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") + ControlChars.NewLine + "[Kontakt]" + ControlChars.NewLine + ex.Message + ControlChars.NewLine + "[/Kontakt]" + ControlChars.NewLine, True)
        End Try
    End Sub

    Private Sub cmdAnleitung_Click(sender As Object, e As EventArgs) Handles cmdAnleitung.Click
        Try
            If CheckBox_Franzoesisch.Checked = True Then
                System.Diagnostics.Process.Start(URL_ANLEITUNG_FR)
            End If
            If CheckBox_Deutsch.Checked = True Then
                System.Diagnostics.Process.Start(URL_ANLEITUNG_DE)
            End If
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") + ControlChars.NewLine + "[Anleitungen]" + ControlChars.NewLine + ex.Message + ControlChars.NewLine + "[/Anleitungen]" + ControlChars.NewLine, True)
        End Try
    End Sub

    Private Sub Button_SRD_Setup_Click(sender As Object, e As EventArgs) Handles Button_SRD_Setup.Click
        ' There is no Try here or in the next handler, so an exception from Process.Start is not
        ' logged and leaves the handler.
        System.Diagnostics.Process.Start(URL_SRD_SETUP)
    End Sub

    Private Sub Button_SRCH_TOOLS_Click(sender As Object, e As EventArgs) Handles Button_SRCH_TOOLS.Click
        System.Diagnostics.Process.Start(URL_SRCH_TOOLS)
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        ' The outcome of Save_CFG is not used here; any reporting is left to Save_CFG.
        If Save_CFG() = True Then

        End If
    End Sub

    ''' <summary>
    ''' The administrators' password, typed into Admin_TextBox on CFG.
    ''' </summary>
    Private Const AdminPassword As String = "<admin-password>"

    ''' <summary>
    ''' The admin password shows the controls hidden for administrators until the program closes.
    ''' Admin_Timer then clears the box, so the password does not stay readable.
    ''' </summary>
    Private Sub Admin_TextBox_TextChanged(sender As Object, e As EventArgs) Handles Admin_TextBox.TextChanged
        ' TextChanged fires on every keystroke, so the controls appear as soon as the last
        ' character matches, without Enter. Clearing the box later fires this again with empty
        ' text, which does not match.
        If Admin_TextBox.Text = AdminPassword Then
            For Each AdminControl As Control In New Control() {Button_Encrypt, Button_Decrypt, Label_Encrypt, TextBox_Encrypt, Label_Decrypt, TextBox_Decrypt,
                AutoSave_CheckBox, BackupAll_CheckBox, BackupStandard_CheckBox, AskDelete_CheckBox, BackUpNow_Button, Backup_TextBox,
                Label_LastBackup, TextBox_LastBackup, Label_LastCheckTime, TextBox_LastCheckTime, Label_LastCheckMount10, TextBox_LastCheckMount10,
                Label_LastCheckMSG, TextBox_LastCheckMSG, Button_SRD_Setup, Button_SRCH_TOOLS, Label_Reporter, cmdReporter,
                CheckBox_MailTeamwox, CheckBox_MailGoogle, CheckBox_MailOwn, Label_MailHost, TextBox_MailHost, Label_MailPort, TextBox_MailPort,
                Label_MailSSL, ComboBox_MailSSL, Label_MailUser, TextBox_MailUser, Label_MailPass, TextBox_MailPASS, Label_MailFrom, TextBox_MailFrom,
                TaskbarSupportZentale_CheckBox, Label_PfadBackup, PfadBackup_TextBox, Lalbel_PfadReporterExe, Reporter_EXE_TextBox}
                ' Nothing in this file hides these controls again, so they stay visible for the
                ' rest of the session.
                AdminControl.Visible = True
            Next
            ' Calling Start on a timer that is already running does not restart its interval.
            Admin_Timer.Start()
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") + "[Admin] TRUE [/Admin]" + ControlChars.NewLine, True)
        End If
    End Sub

    Private Sub Admin_Timer_Tick(sender As Object, e As EventArgs) Handles Admin_Timer.Tick
        ' Stopping first makes this a single tick per match.
        Admin_Timer.Stop()
        ' Clear raises TextChanged with empty text, which the handler ignores.
        Admin_TextBox.Clear()
    End Sub

    ''' <summary>
    ''' Hourly update check: a newer version on the server fetches the update script, which
    ''' StartNewVersion.Run starts.
    ''' </summary>
    Private Sub CheckUpdate_Timer_Tick(sender As Object, e As EventArgs) Handles CheckUpdate_Timer.Tick
        ' As in CheckMessage_Timer_Tick, only the first tick uses the designer's interval.
        CheckUpdate_Timer.Interval = 1000 * 60 * 60
        If TestInternetConnection() = True Then
            Try
                ' The trimmed text is logged before it is parsed, so the log also shows a server
                ' value that cannot be parsed.
                Dim ServerVersion As String = web.DownloadString(ServerURL & "Version/Version.txt").Trim()
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") + "[CheckUpdate] " + ServerVersion + " [/CheckUpdate]" + ControlChars.NewLine, True)
                ' Version compares each part as a number. Example: "1.2.10" is greater than
                ' "1.2.9", where a string comparison would say the opposite. A missing part counts
                ' as lower than zero, so "1.2.0" is greater than "1.2". Text with fewer than two
                ' parts, or not numeric, on either side throws into the Catch.
                If New Version(ServerVersion) > New Version(Label_Version.Text) Then
                    ' Overwrite is True, so a script left from an earlier update is replaced
                    ' before StartNewVersion.Run uses it.
                    My.Computer.Network.DownloadFile(ServerURL & "Version/Update-SR-CH-Taskbar.bat", appPath & "\LANDANIX-CH-Taskbar\Update-SR-CH-Taskbar.bat", Nothing, Nothing, False, 10000, True)
                    My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") + "[DownloadUpdate] TRUE [/DownloadUpdate]" + ControlChars.NewLine, True)
                    StartNewVersion.Run()
                End If
            Catch ex As Exception
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") + ControlChars.NewLine + "[CheckUpdate]" + ControlChars.NewLine + ex.Message + ControlChars.NewLine + "[/CheckUpdate]" + ControlChars.NewLine, True)
            End Try
        End If
    End Sub

    Private Sub cmdSRStart_Click(sender As Object, e As EventArgs) Handles cmdSRStart.Click

        ' A checked TS_CheckBox skips the running-instance check, so another copy can be started.
        ' Otherwise an existing process named "LANDANIX" (the name without .exe) blocks the start.
        If TS_CheckBox.Checked = False Then
            Dim ProcSr As Process() = Process.GetProcessesByName("LANDANIX")
            If ProcSr.Count > 0 Then
                ' StartSR is form-level state. It is written on every path before the test below
                ' reads it.
                StartSR = False
                If CheckBox_Franzoesisch.Checked = True Then
                    MsgBox("LANDANIX est déjà démarré")
                End If
                If CheckBox_Deutsch.Checked = True Then
                    MsgBox("LANDANIX läuft bereits")
                End If
            Else
                StartSR = True
            End If
        Else
            StartSR = True
        End If

        If StartSR = True Then
            ' An empty or wrong path fails this test and goes to the not-found message instead of
            ' an exception.
            If My.Computer.FileSystem.FileExists(SR_EXE_TextBox.Text) = True Then
                ' Priority is raised to Normal only while starting. A child started from a
                ' below-normal process can take on that class. The second pair of lines returns to
                ' BelowNormal afterwards.
                System.Threading.Thread.CurrentThread.Priority = System.Threading.ThreadPriority.Normal
                System.Diagnostics.Process.GetCurrentProcess.PriorityClass = ProcessPriorityClass.Normal

                Try
                    ' The runas verb needs UseShellExecute True and asks for elevation. Declining
                    ' the prompt throws, which lands in the Catch below.
                    If Admin_CheckBox.Checked = True Then
                        Dim p As New Process
                        Dim si As New ProcessStartInfo
                        si.UseShellExecute = True
                        si.FileName = SR_EXE_TextBox.Text
                        si.Verb = "runas"
                        p.StartInfo = si
                        p.Start()
                    Else
                        Process.Start(SR_EXE_TextBox.Text)
                    End If
                Catch ex As Exception
                    ' The raw exception text is shown, not the language-specific messages used
                    ' elsewhere.
                    MsgBox(ex.Message)
                    My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") + ControlChars.NewLine + "[SrStart]" + ControlChars.NewLine + ex.Message + ControlChars.NewLine + "[/SrStart]" + ControlChars.NewLine, True)
                End Try

                ' This follows the Try/Catch, and the Catch swallows every exception, so the lower
                ' priority is restored whether or not the start worked.
                System.Threading.Thread.CurrentThread.Priority = System.Threading.ThreadPriority.BelowNormal
                System.Diagnostics.Process.GetCurrentProcess.PriorityClass = ProcessPriorityClass.BelowNormal
            Else
                If CheckBox_Franzoesisch.Checked = True Then
                    MsgBox("LANDANIX n'a pas pu être trouvé, veuillez vérifier le chemin dans le CFG")
                End If
                If CheckBox_Deutsch.Checked = True Then
                    MsgBox("LANDANIX konnte nicht gefunden werden bitte überprüfen sie den Pfad im CFG")
                End If
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") + ControlChars.NewLine + "[SrStart]" + " File not found " + "[/SrStart]" + ControlChars.NewLine, True)
            End If
        End If
    End Sub

    Private Sub cmdTeamViewer_Click(sender As Object, e As EventArgs) Handles cmdTeamViewer.Click
        ' Any running process with this name blocks a second start; there is no override here as
        ' there is for cmdSRStart.
        Dim ProcSr As Process() = Process.GetProcessesByName("Teamviewer")
        If ProcSr.Count > 0 Then
            If CheckBox_Franzoesisch.Checked = True Then
                MsgBox("Teamviewer est déjà démarré")
            End If
            If CheckBox_Deutsch.Checked = True Then
                MsgBox("Teamviewer läuft bereits")
            End If
        Else
            Try
                ' The path comes straight from the CFG text box. Any failure, not only a missing
                ' file, is reported as not found.
                Process.Start(Teamviewer_EXE_TextBox.Text)
            Catch ex As Exception
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") + ControlChars.NewLine + "[TeamviewerStart]" + ControlChars.NewLine + ex.Message + ControlChars.NewLine + "[/TeamviewerStart]" + ControlChars.NewLine, True)
                If CheckBox_Franzoesisch.Checked = True Then
                    MsgBox("Teamviewer n'a pas pu être trouvé, veuillez vérifier le chemin dans le CFG")
                End If
                If CheckBox_Deutsch.Checked = True Then
                    MsgBox("Teamviewer konnte nicht gefunden werden bitte überprüfen sie den Pfad im CFG")
                End If
            End Try
        End If
    End Sub

    Private Sub cmdReporter_Click(sender As Object, e As EventArgs) Handles cmdReporter.Click
        Try
            ' The TRUE line is written before Shell runs, so a failed start logs both this line
            ' and the error block.
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") + "[cmdReporter] TRUE [/cmdReporter]" + ControlChars.NewLine, True)
            ' Shell starts the program without waiting for it, minimized but focused. A missing
            ' file throws into the Catch.
            Shell(Reporter_EXE_TextBox.Text, AppWinStyle.MinimizedFocus)
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") + ControlChars.NewLine + "[cmdReporter]" + ControlChars.NewLine + ex.Message + ControlChars.NewLine + "[/cmdReporter]" + ControlChars.NewLine, True)
            If CheckBox_Franzoesisch.Checked = True Then
                MsgBox("Reporter introuvable, vérifiez le chemin dans le CFG")
            End If
            If CheckBox_Deutsch.Checked = True Then
                MsgBox("Reporter nicht gefunden werden bitte überprüfen sie den Pfad im CFG")
            End If
        End Try
    End Sub

    Private Sub cmdInspector_Click(sender As Object, e As EventArgs) Handles cmdInspector.Click
        Try
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") + "[cmdInspector] TRUE [/cmdInspector]" + ControlChars.NewLine, True)
            ' Same order as cmdReporter_Click: the log line first, then Shell with the path from
            ' Inspector_EXE_TextBox.
            Shell(Inspector_EXE_TextBox.Text, AppWinStyle.MinimizedFocus)
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") + ControlChars.NewLine + "[cmdInspector]" + ControlChars.NewLine + ex.Message + ControlChars.NewLine + "[/cmdInspector]" + ControlChars.NewLine, True)
            If CheckBox_Franzoesisch.Checked = True Then
                MsgBox("Inspecteur introuvable, vérifiez le chemin dans le CFG")
            End If
            If CheckBox_Deutsch.Checked = True Then
                MsgBox("Inspector nicht gefunden werden bitte überprüfen sie den Pfad im CFG")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Both buttons share this handler, so either click runs DownloadIFTP.
    ''' </summary>
    Private Sub cmdPriretroFlex_Click(sender As Object, e As EventArgs) Handles cmdPriretroFlex.Click, cmdIntersportFlex.Click
        If DownloadIFTP() = True Then
        End If

    End Sub

    Private Sub cmdCheckFix_Click(sender As Object, e As EventArgs) Handles cmdCheckFix.Click
        Dim CFSSS As Boolean
        Dim CFSSQL As Boolean

        ' Both checks always run, SrServer first. Each returns True when its service exists on
        ' this computer, even if it could not be started.
        CFSSS = CheckFixSrServer()
        CFSSQL = CheckFixSrSQL()

        ' Both False means neither service is installed here, so the user is sent to the computer
        ' holding the database. Example: SrServer present and SrSQL missing reaches the Else and
        ' shows "SrServer: True, SrSQL: False".
        If CFSSS = False And CFSSQL = False Then
            If CheckBox_Franzoesisch.Checked = True Then
                MsgBox("Si le problème persiste, lancez 'Check and Fix' sur l'ordinateur principal (PC avec la base de données)")
            End If
            If CheckBox_Deutsch.Checked = True Then
                MsgBox("Falls das Problem immer noch besteht, starten sie 'Check and Fix' auf dem Hauptcomputer (PC mit der Datenbank)")
            End If
        Else
            If CheckBox_Franzoesisch.Checked = True Then
                MsgBox("SrServer: " & CFSSS.ToString & ControlChars.NewLine & "SrSQL: " & CFSSQL.ToString & ControlChars.NewLine & ControlChars.NewLine & "Check and Fix completed - Essayez de redémarrer LANDANIX - Si vous continuez à rencontrer des problèmes Contactez le support")
            End If
            If CheckBox_Deutsch.Checked = True Then
                MsgBox("SrServer: " & CFSSS.ToString & ControlChars.NewLine & "SrSQL: " & CFSSQL.ToString & ControlChars.NewLine & ControlChars.NewLine & "Check and Fix abgeschlossen - Versuchen Sie LANDANIX erneut zu starten - Sollten weiterhin Probleme auftretten Kontaktieren sie den Support")
            End If
        End If
    End Sub

    Private Sub cmdProcessEinteilung_Click(sender As Object, e As EventArgs) Handles cmdProcessEinteilung.Click
        If ProcessEinteilung() = True Then
        End If
    End Sub

    Private Sub cmdZeiterfassung_Click(sender As Object, e As EventArgs) Handles cmdZeiterfassung.Click
        If Zeiterfassung() = True Then
        End If
    End Sub

    Private Function CheckFixSrSQL() As Boolean
        Try
            ' The constructor does not look the service up. Reading DisplayName below does, and it
            ' throws when no such service exists; that is how existence is tested.
            Dim SrSQL As New System.ServiceProcess.ServiceController("MSSQL$SRSQL")

            Dim SrSQLExists As Boolean

            Try
                Dim checkservice As String = SrSQL.DisplayName
                SrSQLExists = True
            Catch
                SrSQLExists = False
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") + "[CheckFIX-SRSQL]" + "Service NOT Exists" + "[/CheckFIX-SRSQL]" + ControlChars.NewLine, True)
            End Try

            If SrSQLExists = True Then
                Try
                    ' A second controller reads the current Status. Only Stopped triggers a start;
                    ' StartPending, Paused, Running and the rest are only logged.
                    Dim SrSQLStatus As New System.ServiceProcess.ServiceController("MSSQL$SRSQL")

                    If SrSQLStatus.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                        Dim p As New Process
                        Dim si As New ProcessStartInfo
                        si.WindowStyle = ProcessWindowStyle.Minimized
                        si.WindowStyle = ProcessWindowStyle.Hidden
                        si.UseShellExecute = True
                        si.CreateNoWindow = True
                        ' sc start needs administrator rights, hence cmd with the runas verb.
                        ' Runas requires UseShellExecute True, under which CreateNoWindow has no
                        ' effect, so the Hidden window style is what keeps cmd out of sight. /C ends
                        ' cmd when sc is done, so no hidden shell stays behind.
                        si.FileName = "CMD"
                        si.Arguments = "/C sc start MSSQL$SRSQL"
                        si.Verb = "runas"
                        p.StartInfo = si
                        ' Start returns once cmd is launched, without waiting for sc. "Restart" is
                        ' logged whether or not the service actually comes up.
                        p.Start()
                        My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") + "[CheckFIX-SRSQL]" + "Restart" + "[/CheckFIX-SRSQL]" + ControlChars.NewLine, True)
                    Else
                        My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") + "[CheckFIX-SRSQL]" + "Status: " + SrSQLStatus.Status.ToString + "[/CheckFIX-SRSQL]" + ControlChars.NewLine, True)
                    End If
                Catch ex As Exception
                    My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") + ControlChars.NewLine + "[CheckFIX-SRSQL]" + ControlChars.NewLine + ex.Message + ControlChars.NewLine + "[/CheckFIX-SRSQL]" + ControlChars.NewLine, True)
                End Try

                ' True only says the service exists. A failure inside the inner Try has been
                ' logged and does not change it.
                Return True

            Else
                Return False

            End If

        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") + ControlChars.NewLine + "[CheckFIX-SRSQL]" + ControlChars.NewLine + ex.Message + ControlChars.NewLine + "[/CheckFIX-SRSQL]" + ControlChars.NewLine, True)
            Return False
        End Try
    End Function

    Private Function CheckFixSrServer() As Boolean
        Try
            ' Same procedure as CheckFixSrSQL, applied to the SrServer service.
            Dim SrServerSVC As New System.ServiceProcess.ServiceController("SrServer")

            Dim SrServerExists As Boolean

            Try
                Dim checkservice As String = SrServerSVC.DisplayName
                SrServerExists = True
            Catch
                SrServerExists = False
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") + "[CheckFIX-SrServer]" + "Service NOT Exists" + "[/CheckFIX-SrServer]" + ControlChars.NewLine, True)
            End Try

            If SrServerExists = True Then

                Try
                    ' Windows service names are not case-sensitive, so "Srserver" addresses the
                    ' same service as above.
                    Dim SrServerSVC_STAT As New System.ServiceProcess.ServiceController("Srserver")

                    If SrServerSVC_STAT.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                        Dim p As New Process
                        Dim si As New ProcessStartInfo
                        si.WindowStyle = ProcessWindowStyle.Minimized
                        si.WindowStyle = ProcessWindowStyle.Hidden
                        si.UseShellExecute = True
                        si.CreateNoWindow = True
                        si.FileName = "CMD"
                        ' As in CheckFixSrSQL, cmd runs sc elevated and hidden, and /C closes it
                        ' afterwards.
                        si.Arguments = "/C sc start SrServer"
                        si.Verb = "runas"
                        p.StartInfo = si
                        p.Start()
                        My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") + "[CheckFIX-SrServer]" + "Restart" + "[/CheckFIX-SrServer]" + ControlChars.NewLine, True)
                    Else
                        My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") + "[CheckFIX-SrServer]" + "Status: " + SrServerSVC_STAT.Status.ToString + "[/CheckFIX-SrServer]" + ControlChars.NewLine, True)
                    End If
                Catch ex As Exception
                    My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") + ControlChars.NewLine + "[CheckFIX-SrServer]" + ControlChars.NewLine + ex.Message + ControlChars.NewLine + "[/CheckFIX-SrServer]" + ControlChars.NewLine, True)
                End Try

                ' Returned whenever the service exists, including when its start failed inside the
                ' inner Try.
                Return True

            Else

                Return False

            End If

        Catch ex As Exception
            ' The tag differs from the inner blocks, so the log separates failures outside the
            ' existence and status checks from those inside.
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt",
                                                DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") +
                                                ControlChars.NewLine + "[CheckFIX-Function-SrServer]" +
                                                ControlChars.NewLine + ex.Message +
                                                ControlChars.NewLine + "[/CheckFIX-Function-SrServer]" +
                                                ControlChars.NewLine, True)
            Return False
        End Try
    End Function

End Class
