' Handles the backup and support parts of the main form. Manual and timed backups run a disk-space
' check and then start the SQL background worker. When the ZIP worker finishes, the license-named
' backup folder is deleted (optionally after asking), and a semicolon-separated summary is sent to
' the server and added to the local log. Backup_Start is set just before the SQL worker starts and
' Backup_Stop when the ZIP worker completes, so their difference is the reported duration. The
' support section leaves one category checked across two lists, maps it to Priority, and collects
' attachment paths while rejecting executable-type extensions.
Imports System.IO
Imports MailKit.Net.Smtp
Imports MimeKit
Imports MimeKit.Text
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.IO.Compression

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub BackgroundWorker_Backup_Completed(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker_BackupZIP.RunWorkerCompleted
        ' The non-greedy pattern takes the text between the first two hyphens of the label, e.g.
        ' "ABC-1234-X" gives "1234".
        Dim LicMatch As Match = Regex.Match(Label_GetLic.Text, "-(.*?)-")
        Dim LIC As String = LicMatch.Groups(1).Value

        ' The folder removed below is the per-license subfolder of the configured backup path, not
        ' the backup root itself.
        Dim BackupPath As String = PfadBackup_TextBox.Text & "\" & LIC

        'Backup Folder löschen ?
        If AskDelete_CheckBox.Checked = True Then
            If MsgBox("Delete Backup Folder?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Try
                    ' The delete is recursive. A failure, such as a missing folder or a locked
                    ' file, is only logged, so the summary below is still built and sent.
                    Directory.Delete(BackupPath, True)
                    My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[DeleteOldBackup] TRUE [/DeleteOldBackup]" & vbCrLf, True)
                Catch ex As Exception
                    My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbCrLf & "[DeleteOldBackup] " & vbCrLf & ex.Message & vbCrLf & "[/DeleteOldBackup]" & vbCrLf, True)
                End Try
            End If
        Else
            ' Without the ask option the folder is deleted with no confirmation.
            Try
                Directory.Delete(BackupPath, True)
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[DeleteOldBackup] TRUE [/DeleteOldBackup]" & vbCrLf, True)
            Catch ex As Exception
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbCrLf & "[DeleteOldBackup] " & vbCrLf & ex.Message & vbCrLf & "[/DeleteOldBackup]" & vbCrLf, True)
            End Try
        End If

        ' The stop time is taken after the deletion, so the duration also counts the deletion and
        ' any time the Yes/No dialog stayed open.
        Backup_Stop = Now

        Try
            ' If both boxes were checked STANDARD would win and if neither were checked NONE would
            ' stay, though the two checkbox handlers keep exactly one checked.
            Dim BackupMode As String = "NONE"
            If BackupAll_CheckBox.Checked = True Then BackupMode = "ALL"
            If BackupStandard_CheckBox.Checked = True Then BackupMode = "STANDARD"
            Dim tt As TimeSpan = Backup_Stop.Subtract(Backup_Start)
            ' Only the components are shown, not totals: a span of 1 day 2 h 3 min 4 s gives "D:1
            ' H:2 M:3 S:4".
            Dim Backup_DauerStunden As String = "D:" & tt.Days.ToString & " H:" & tt.Hours.ToString & " M:" & tt.Minutes.ToString & " S:" & tt.Seconds.ToString

            ' Joins the integer parts of the four Backup_* values into one code string, which also
            ' appears in the status text below.
            Dim BackupSets As String = Int(Backup_SQL).ToString & CInt(Int(Backup_Copy)).ToString & Int(Backup_CopyInkl).ToString & CInt(Int(Backup_ZIP)).ToString

            ' The server receives the fields in this order: license, PC name, disk, size, copied
            ' files, zipped files, duration, mode/sets, then the last manual check time, message
            ' and YES/NO flag.
            Dim LogTXT As String = LIC & ";" & Backup_PCName & ";" & Backup_Disk & ";" & Backup_Size & ";" & Backup_CopyFiles & ";" & Backup_ZipFiles & ";" & Backup_DauerStunden & ";" & BackupMode & "/" & BackupSets & ";" & TextBox_LastCheckTime.Text & ";" & TextBox_LastCheckMSG.Text & ";" & TextBox_LastCheckMount10.Text
            ' The summary goes out as a query string over a GET. If the request throws, the catch
            ' logs it and TextBox_LastBackup keeps its old value.
            web.DownloadString(ServerURL & "Backup/Log_Backup.php?info=" & LogTXT)
            ' This status text is what cmdBackupCheck_Click later shows to the user and copies
            ' into the check fields.
            TextBox_LastBackup.Text = Backup_Stop.ToString & " Abgeschlossen: " & BackupSets

            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[BackUpLog] " & LogTXT & " [/BackUpLog]" & vbCrLf, True)
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbCrLf & "[BackUpLog] " & vbCrLf & ex.Message & vbCrLf & "[/BackUpLog]" & vbCrLf, True)
        End Try

    End Sub

    Private Sub AutoSave_CheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles AutoSave_CheckBox.CheckedChanged
        Save_CFG()
    End Sub

    ''' <summary>
    ''' Checking one box unchecks the other, and unchecking one checks the other. Checking All sets
    ''' Standard to False, and that handler sets All to True again (no change, no event), so
    ''' Save_CFG runs twice.
    ''' </summary>
    Private Sub BackupAll_CheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles BackupAll_CheckBox.CheckedChanged
        If BackupAll_CheckBox.Checked = True Then
            BackupStandard_CheckBox.Checked = False
        Else
            BackupStandard_CheckBox.Checked = True
        End If
        Save_CFG()
    End Sub

    ''' <summary>
    ''' This mirrors the All handler, so the pair behaves like two radio buttons.
    ''' </summary>
    Private Sub BackupStandard_CheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles BackupStandard_CheckBox.CheckedChanged
        If BackupStandard_CheckBox.Checked = True Then
            BackupAll_CheckBox.Checked = False
        Else
            BackupAll_CheckBox.Checked = True
        End If
        Save_CFG()
    End Sub

    ''' <summary>
    ''' The manual button does nothing unless automatic backup is enabled.
    ''' </summary>
    Private Sub BackUpNow_Button_Click(sender As Object, e As EventArgs) Handles BackUpNow_Button.Click
        If AutoSave_CheckBox.Checked = True Then
            ' A new run starts only when neither the SQL worker nor the ZIP worker is busy, so two
            ' backups never overlap.
            If (BackgroundWorker_BackupSQL.IsBusy() = True) Or (BackgroundWorker_BackupZIP.IsBusy() = True) Then
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[AutoSave] Allready Running [/AutoSave]" & vbCrLf, True)
            Else
                ' A backup starts only when CheckDiskSpace4Backup returns True. Backup_Start is
                ' set right before, and the completion handler measures the duration from it.
                If CheckDiskSpace4Backup() = True Then
                    Backup_Start = Now
                    BackgroundWorker_BackupSQL.RunWorkerAsync()
                End If
            End If
            ' The interval is set to 6 hours, which is 21,600,000 ms and fits in an Integer.
            AutoSave_Timer.Interval = CInt(System.TimeSpan.FromHours(6).TotalMilliseconds)
        End If
    End Sub

    ''' <summary>
    ''' Skips the timed backup when TS_CheckBox is checked and the path in sr.cfg differs from this
    ''' program's appPath; otherwise it follows the same start rules as the manual button.
    ''' </summary>
    Private Sub AutoSave_Timer_Tick(sender As Object, e As EventArgs) Handles AutoSave_Timer.Tick
        Dim bN4T As Boolean = False
        Try
            ' Reads the second line of sr.cfg next to LANDANIX.EXE. The path is upper-cased first
            ' because Replace is case-sensitive. If the file is missing or has fewer than two
            ' lines, the catch below leaves bN4T False and the backup still runs.
            Dim appPath4tsClient As String = System.IO.File.ReadAllLines(SR_EXE_TextBox.Text.ToUpper.Replace("\LANDANIX.EXE", "\sr.cfg"))(1).TrimEnd("\"c)
            ' The comparison ignores case, but trailing backslashes are trimmed only from the
            ' sr.cfg value.
            If appPath4tsClient.ToUpper <> appPath.ToUpper Then
                If TS_CheckBox.Checked = True Then
                    bN4T = True
                End If
            End If
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[NoBackup4TsClient] " & bN4T.ToString & " [/NoBackup4TsClient]" & vbCrLf, True)
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbCrLf & "[NoBackup4TsClient]" & vbCrLf & ex.Message & vbCrLf & "[/NoBackup4TsClient]" & vbCrLf, True)
        End Try

        ' The interval is reset below even when the backup is skipped or already running.
        If bN4T = False Then
            If AutoSave_CheckBox.Checked = True Then
                If (BackgroundWorker_BackupSQL.IsBusy() = True) Or (BackgroundWorker_BackupZIP.IsBusy() = True) Then
                    My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[AutoSave] Allready Running [/AutoSave]" & vbCrLf, True)
                Else
                    If CheckDiskSpace4Backup() = True Then
                        Backup_Start = Now
                        BackgroundWorker_BackupSQL.RunWorkerAsync()
                    End If
                End If
            End If
        End If
        AutoSave_Timer.Interval = CInt(System.TimeSpan.FromHours(6).TotalMilliseconds)

    End Sub

    Private Sub cmdBackupCheck_Click(sender As Object, e As EventArgs) Handles cmdBackupCheck.Click
        ' With no status yet only a hint is shown; if neither language box is checked, nothing
        ' appears.
        If TextBox_LastBackup.Text = "" Then
            If CheckBox_Franzoesisch.Checked Then MsgBox("Aucune entrée de sauvegarde pour le moment, réessayez dans 5 minutes")
            If CheckBox_Deutsch.Checked Then MsgBox("Noch kein Backup Eintrag, versuchen Sie es in 5 Minuten nochmals")
        Else
            ' Frage stays empty if neither language box is checked, so the dialog then shows only
            ' the status.
            Dim Frage As String = ""
            If CheckBox_Franzoesisch.Checked Then Frage = "Avez-vous également vérifié la sauvegarde Mount10?"
            If CheckBox_Deutsch.Checked Then Frage = "Haben sie auch das Mount10 Backup überprüft?"
            ' Either answer records the shown status and the current time; only the YES/NO flag
            ' differs.
            Dim antw As Integer = MsgBox(TextBox_LastBackup.Text & vbCrLf & Frage, MsgBoxStyle.YesNo)
            If antw = vbYes Then
                TextBox_LastCheckMount10.Text = "YES"
                TextBox_LastCheckMSG.Text = TextBox_LastBackup.Text
                ' Assigning Now turns the date into a string using the current culture. Because
                ' this text is set last, its TextChanged save happens after the flag and message
                ' are already filled in.
                TextBox_LastCheckTime.Text = Now
            Else
                TextBox_LastCheckMount10.Text = "NO"
                TextBox_LastCheckMSG.Text = TextBox_LastBackup.Text
                TextBox_LastCheckTime.Text = Now
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the time box triggers a save, so changing the flag or message alone is not saved here.
    ''' </summary>
    Private Sub TextBox_LastCheck_TextChanged(sender As Object, e As EventArgs) Handles TextBox_LastCheckTime.TextChanged
        Save_CFG()
    End Sub

    ''' <summary>
    ''' Makes the two lists act as one single-choice group. Every item in both lists is unchecked,
    ''' then only the selected item here is checked.
    ''' </summary>
    Private Sub CheckedListBox_SupportArt_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CheckedListBox_SupportArt.SelectedIndexChanged
        'alle anderen deaktivieren
        For c = 0 To (CheckedListBox_SupportArt.Items.Count - 1)
            CheckedListBox_SupportArt.SetItemCheckState(c, CheckState.Unchecked)
        Next
        For d = 0 To (CheckedListBox_SupportArtZentrale.Items.Count - 1)
            CheckedListBox_SupportArtZentrale.SetItemCheckState(d, CheckState.Unchecked)
        Next
        CheckedListBox_SupportArt.SetItemCheckState(CheckedListBox_SupportArt.SelectedIndex, CheckState.Checked)
        ' The priority comes from the selected position alone, e.g. index 5 gives "Hoch"; an index
        ' above 6 leaves Priority unchanged.
        If CheckedListBox_SupportArt.SelectedIndex = 0 Then Priority = "Hoch"
        If CheckedListBox_SupportArt.SelectedIndex = 1 Then Priority = "Mittel"
        If CheckedListBox_SupportArt.SelectedIndex = 2 Then Priority = "Niedrig"
        If CheckedListBox_SupportArt.SelectedIndex = 3 Then Priority = "Mittel"
        If CheckedListBox_SupportArt.SelectedIndex = 4 Then Priority = "Niedrig"
        If CheckedListBox_SupportArt.SelectedIndex = 5 Then Priority = "Hoch"
        If CheckedListBox_SupportArt.SelectedIndex = 6 Then Priority = "Mittel"
    End Sub

    ''' <summary>
    ''' This is the same single-choice logic for the second list, with its own mapping, e.g. index 1
    ''' gives "Niedrig".
    ''' </summary>
    Private Sub CheckedListBox_SupportArtZentrale_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CheckedListBox_SupportArtZentrale.SelectedIndexChanged
        'alle anderen deaktivieren
        For c = 0 To (CheckedListBox_SupportArtZentrale.Items.Count - 1)
            CheckedListBox_SupportArtZentrale.SetItemCheckState(c, CheckState.Unchecked)
        Next
        For d = 0 To (CheckedListBox_SupportArt.Items.Count - 1)
            CheckedListBox_SupportArt.SetItemCheckState(d, CheckState.Unchecked)
        Next
        CheckedListBox_SupportArtZentrale.SetItemCheckState(CheckedListBox_SupportArtZentrale.SelectedIndex, CheckState.Checked)
        If CheckedListBox_SupportArtZentrale.SelectedIndex = 0 Then Priority = "Hoch"
        If CheckedListBox_SupportArtZentrale.SelectedIndex = 1 Then Priority = "Niedrig"
        If CheckedListBox_SupportArtZentrale.SelectedIndex = 2 Then Priority = "Mittel"
        If CheckedListBox_SupportArtZentrale.SelectedIndex = 3 Then Priority = "Hoch"
        If CheckedListBox_SupportArtZentrale.SelectedIndex = 4 Then Priority = "Niedrig"
        If CheckedListBox_SupportArtZentrale.SelectedIndex = 5 Then Priority = "Mittel"
        If CheckedListBox_SupportArtZentrale.SelectedIndex = 6 Then Priority = "Hoch"
    End Sub


    Private Sub Button_SupportDateiAnhängen_Click(sender As Object, e As EventArgs) Handles Button_SupportAttachments.Click
        OpenFileDialog1.InitialDirectory = Application.StartupPath
        OpenFileDialog1.Multiselect = True
        Dim SUBAntwort = OpenFileDialog1.ShowDialog()
        'my antwort beinhaltet nun OK oder CANCEL(Abbrechen)
        If SUBAntwort = Windows.Forms.DialogResult.OK Then ' Wenn OK geklickt wurde
            ' Selected files whose extension is in this list are refused.
            Dim definedExtensions As String() = New String() _
{".ADE", ".ADP", ".BAT", ".CHM", ".CMD", ".COM", ".CPL", ".DLL", ".DMG", ".EXE", ".HTA", ".INS", ".ISP", ".JAR", ".JS", _
 ".JSE", ".LIB", ".LNK", ".MDE", ".MSC", ".MSI", ".MSP", ".MST", ".NSH", ".PIF", ".SCR", ".SCT", ".SHB", ".SYS", ".VB" _
, ".VBE", ".VBS", ".VXD", ".WSC", ".WSF", ".WSH", ".CAB"}

            ' Every chosen file is checked. The comparison is case-insensitive because both sides
            ' are upper-cased.
            Dim reservedExtension As String = System.Array.Find(Of String)(definedExtensions, Function(x) OpenFileDialog1.FileNames.Any(Function(f) x.ToUpper = System.IO.Path.GetExtension(f).ToUpper))
            ' One blocked file rejects the whole selection and nothing is added. The message names
            ' the first blocked extension in list order, not in file order.
            If reservedExtension IsNot Nothing = True Then
                If CheckBox_Franzoesisch.Checked Then MsgBox("Il ne peut pas envoyer aucun Fichiers y avoir aucun " & reservedExtension & " Fichiers à envoyer")
                If CheckBox_Deutsch.Checked Then MsgBox("Es können keine " & reservedExtension & " Dateien Vesendet werden")
                Exit Sub
            End If
            Dim objArray As String() = OpenFileDialog1.FileNames
            Dim objItem As String
            For Each objItem In objArray
                ' Paths are appended with no duplicate check, so choosing the same file twice
                ' lists it twice.
                ListBox_SupportAttachemnts.Items.Add(Path.GetFullPath(objItem))
            Next
        End If

    End Sub

End Class
