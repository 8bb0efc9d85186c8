' Backup: databases by the All and Standard rules, the copy rules, the zip and the report.
Imports System.IO.Compression

Module BackupTests
    ''' <summary>
    ''' Clicks the backup handler through reflection, then runs the message loop for up to 120
    ''' seconds until TextBox_LastBackup is filled. It then opens the zip named after licence 1234
    ''' in the installation's Backup folder. Entry names come back with backslashes turned into
    ''' slashes, so the checks work with either separator. A caller that reuses a form must first
    ''' clear TextBox_LastBackup, or the wait ends at once on the earlier run's text.
    ''' </summary>
    Private Function RunBackup(form As Form1) As String()
        Click(form, "BackUpNow_Button_Click")
        Check(Pump(Function() form.TextBox_LastBackup.Text <> "", 120), "the backup finishes")
        Dim zip As String = Variables.appPath & "/LANDANIX-CH-Taskbar/Backup/1234.zip"
        Using archive As ZipArchive = ZipFile.OpenRead(zip)
            Return archive.Entries.Select(Function(entry) entry.FullName.Replace("\"c, "/"c)).ToArray()
        End Using
    End Function

    Public Sub BackupAllSavesUserDatabasesAndInstallationByTheRulesAndReports()
        Dim app As String = Install()
        Dim form As Form1 = StartForm()
        ' An administrator starts it on TOOLS, where Backup_TextBox shows the progress. The
        ' workers must leave the form's controls to the UI thread, and the check for that stays
        ' on: a shown control set from a worker throws and breaks the backup.
        form.Admin_TextBox.Text = "<admin-password>"
        form.Tab_Main.SelectedTab = form.Tab_TOOLS
        ' The flag is switched on and read back after the run, so code that turns it off to hide
        ' cross-thread access still fails the check below.
        Control.CheckForIllegalCrossThreadCalls = True
        Dim entries As String(), checkStaysOn As Boolean
        Try
            entries = RunBackup(form)
            checkStaysOn = Control.CheckForIllegalCrossThreadCalls
        Finally
            ' Reset in Finally so a failing backup does not leave the flag on for the tests that
            ' run later on this thread.
            Control.CheckForIllegalCrossThreadCalls = False
        End Try
        Check(checkStaysOn AndAlso Not ProgramLog(app).Contains("Cross-thread") AndAlso form.Backup_TextBox.Text.StartsWith("Backup2Zip Finish"), "no cross-thread access: " & ProgramLog(app))
        Dim has = Function(name As String) entries.Contains(name)
        Dim listing As String = String.Join(", ", entries)
        Check(has("BackupDBs/sr.db.BAKCH") AndAlso has("BackupDBs/mk.dx.BAKCH") AndAlso has("BackupDBs/MKBASE.BAKCH") AndAlso has("BackupDBs/SrStat.db.BAKCH"), "user databases backed up: " & listing)
        ' The All rule still leaves out SrBig.db, RepGlobalData and any entry containing "master".
        Check(Not has("BackupDBs/SrBig.db.BAKCH") AndAlso Not has("BackupDBs/RepGlobalData.BAKCH") AndAlso Not entries.Any(Function(e) e.Contains("master")), "excluded and system databases left out")
        Check(has("LANDANIX.ini") AndAlso has("Kasse.xml") AndAlso has("sr.cfg"), "installation files copied")
        Check(Not has("Protokoll.txt") AndAlso Not has("LANDANIX.exe") AndAlso Not has("MailKit.dll") AndAlso Not entries.Any(Function(e) e.StartsWith("SrControl/") OrElse e.StartsWith("LANDANIX-CH-Taskbar/")), "excluded files left out")
        Check(has("BackDir/Mandant.cfg") AndAlso Not has("BackDir/mkdx/0/alt.dat"), "the BackupDir folder by its rules")
        ' After zipping, the All run removes the working copy folder named 1234. The Standard test
        ' below keeps it by answering No.
        Check(Not Directory.Exists(app & "/LANDANIX-CH-Taskbar/Backup/1234"), "the copy folder is deleted")
        Check(form.TextBox_LastBackup.Text.EndsWith("Abgeschlossen: 1121"), "last backup: " & form.TextBox_LastBackup.Text)
        ' Each line of the report log is the report path, a space and the decoded info value, so
        ' the expected prefix is licence;host name;.
        Check(Reports().Contains("Backup/Log_Backup.php 1234;" & Net.Dns.GetHostName() & ";"), "reported to the server")
    End Sub

    Public Sub BackupStandardKeepsTheOldZipAndAsksBeforeDeleting()
        Dim app As String = Install()
        Dim form As Form1 = StartForm()
        ' The first run leaves a zip behind, so the second run has one to rename to _OLD.
        RunBackup(form)
        form.BackupStandard_CheckBox.Checked = True
        form.AskDelete_CheckBox.Checked = True
        ' Cleared so RunBackup waits for the second run's result and not the first run's text.
        form.TextBox_LastBackup.Text = ""
        ' The answer to the delete prompt, which AskDelete_CheckBox enables.
        Dialogs.Answer = DialogResult.No
        Dim entries As String() = RunBackup(form)
        Dim listing As String = String.Join(", ", entries)
        ' Exactly three BackupDBs entries are allowed under Standard, with SrStat.db excluded
        ' although All takes it.
        Check(entries.Count(Function(e) e.StartsWith("BackupDBs/")) = 3 AndAlso entries.Contains("BackupDBs/sr.db.BAKCH") AndAlso Not entries.Contains("BackupDBs/SrStat.db.BAKCH"), "Standard backs up sr.db, mk.dx and MKBASE: " & listing)
        Check(entries.Contains("LANDANIX.ini") AndAlso entries.Contains("SR.lic") AndAlso entries.Contains("BackDir/Mandant.cfg") AndAlso Not entries.Contains("BackDir/mkdx/0/alt.dat"), "Standard whitelist: " & listing)
        Check(File.Exists(app & "/LANDANIX-CH-Taskbar/Backup/1234.zip_OLD"), "the old zip is kept as _OLD")
        Check(Dialogs.Said("Delete Backup Folder?") AndAlso Directory.Exists(app & "/LANDANIX-CH-Taskbar/Backup/1234"), "asked, and No keeps the folder")
    End Sub

    Public Sub AutoSaveSkipsATerminalServerClient()
        Dim app As String = Install()
        ' A second line with a /SERVER/ path, together with TS_CheckBox below, is the setup for
        ' which the test expects a terminal server client.
        File.WriteAllText(app & "/sr.cfg", "LANDANIX" & vbCrLf & "/SERVER/LANDANIX" & vbCrLf)
        Dim form As Form1 = StartForm()
        form.TS_CheckBox.Checked = True
        Invoke(form, "AutoSave_Timer_Tick", form, EventArgs.Empty)
        Check(ProgramLog(app).Contains("[NoBackup4TsClient] True") AndAlso Not ProgramLog(app).Contains("[BackUpSqlStart]"), "no backup on a TS client")
        ' 21600000 ms is 6 × 60 × 60 × 1000, so a skipped run retries after 6 hours.
        Check(form.AutoSave_Timer.Interval = 21600000, "next try in 6 hours")
    End Sub
End Module
