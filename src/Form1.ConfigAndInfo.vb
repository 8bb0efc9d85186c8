' Loads and saves the form's settings in a tagged text file under appPath\LANDANIX-CH-Taskbar, and
' fills labels with machine facts: a licence line, the host name, an IPv4 address and the OS
' version. LoadCFG pulls each value out of the file with one regular expression per tag and sets
' the matching control. Save_CFG writes the controls back in the same tag format, so the form's
' controls are the state the two share. GetLic reads SR_EXE_TextBox and picks its error messages
' from the language boxes, so it depends on LoadCFG having run first. Every method catches its own
' exceptions, appends a success or error entry to the log file in the same folder, and reports the
' outcome as True or False.
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.Data.OleDb
Imports System.Net

Partial Public Class Form1
    Inherits Form



#Region "LoadCFG"

    ''' <summary>
    ''' Reads the config file once and pushes each tagged value into its control. It returns True
    ''' only when every step ran without an exception. On a failure, controls set before it keep
    ''' their new values, later ones keep their previous contents, and the function returns False.
    ''' </summary>
    Private Function LoadCFG() As Boolean
        Try
            ' The file is appPath\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-CFG.txt. If it is missing or
            ' unreadable, nothing below runs: the Catch logs the error and the function returns
            ' False.
            Dim str As String = File.ReadAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-CFG.txt")

            ' These three are fixed on every load. The AutoSave, BackupAll and BackupStandard tags
            ' that Save_CFG writes are not read back, so their stored values have no effect here.
            AutoSave_CheckBox.Checked = True

            BackupStandard_CheckBox.Checked = False
            BackupAll_CheckBox.Checked = True

            ' Every lookup works the same way. The pattern finds the first opening tag with
            ' exactly that name: \b stops "<TS" from matching a longer name such as "<TSX>", and
            ' [^>]* skips any attributes. It then captures lazily up to the first matching closing
            ' tag. Because "." does not match a line break, a value must sit on one line between
            ' its tags.
            Dim BackupCheckTime_Tag = Regex.Match(str, "<BackupCheckTime\b[^>]*>(.*?)</BackupCheckTime>")
            ' Groups.Count comes from the groups in the pattern, not from whether a match was
            ' found, so it is 2 here either way. When the tag is absent, Groups(1).Value is the
            ' empty string, and that empty text is what gets assigned.
            If BackupCheckTime_Tag.Groups.Count = 2 Then
                TextBox_LastCheckTime.Text = BackupCheckTime_Tag.Groups(1).Value
            Else
                TextBox_LastCheckTime.Text = ""
            End If

            Dim BackupCheckMount10_Tag = Regex.Match(str, "<BackupCheckMount10\b[^>]*>(.*?)</BackupCheckMount10>")
            If BackupCheckMount10_Tag.Groups.Count = 2 Then
                TextBox_LastCheckMount10.Text = BackupCheckMount10_Tag.Groups(1).Value
            Else
                TextBox_LastCheckMount10.Text = ""
            End If

            Dim BackupCheckMSG_Tag = Regex.Match(str, "<BackupCheckMSG\b[^>]*>(.*?)</BackupCheckMSG>")
            If BackupCheckMSG_Tag.Groups.Count = 2 Then
                TextBox_LastCheckMSG.Text = BackupCheckMSG_Tag.Groups(1).Value
            Else
                TextBox_LastCheckMSG.Text = ""
            End If

            Dim Process_Mitarbeiter_Alle_Tag = Regex.Match(str, "<Process_Mitarbeiter_Alle\b[^>]*>(.*?)</Process_Mitarbeiter_Alle>")
            If Process_Mitarbeiter_Alle_Tag.Groups.Count = 2 Then
                ' CBool parses the "True"/"False" text that Save_CFG writes through
                ' Checked.ToString. A numeric string such as "1" also converts, with any non-zero
                ' value giving True. An empty or other text makes CBool throw, and the outer Catch
                ' then ends the load with False.
                Nur_Eigene_Filiale_CheckBox.Checked = CBool(Process_Mitarbeiter_Alle_Tag.Groups(1).Value)
            Else
                Nur_Eigene_Filiale_CheckBox.Checked = False
            End If

            Dim Process_Mitarbeiter_Light_Tag = Regex.Match(str, "<Process_Mitarbeiter_Light\b[^>]*>(.*?)</Process_Mitarbeiter_Light>")
            If Process_Mitarbeiter_Light_Tag.Groups.Count = 2 Then
                Light_CheckBox.Checked = CBool(Process_Mitarbeiter_Light_Tag.Groups(1).Value)
            Else
                Light_CheckBox.Checked = False
            End If

            Dim Zeiterfassungs_Model_ID_Tag = Regex.Match(str, "<Zeiterfassung_Model_ID\b[^>]*>(.*?)</Zeiterfassung_Model_ID>")
            If Zeiterfassungs_Model_ID_Tag.Groups.Count = 2 Then
                Zeiterfassungs_Model_ID_TextBox.Text = Zeiterfassungs_Model_ID_Tag.Groups(1).Value
            Else
                Zeiterfassungs_Model_ID_TextBox.Text = ""
            End If

            Dim SQLinstance_Tag = Regex.Match(str, "<SQL_Instance\b[^>]*>(.*?)</SQL_Instance>")
            If SQLinstance_Tag.Groups.Count = 2 Then
                SQLinstance_TextBox.Text = SQLinstance_Tag.Groups(1).Value
            Else
                SQLinstance_TextBox.Text = ""
            End If

            Dim SQL_Version2014_Tag = Regex.Match(str, "<SQL_Version2014\b[^>]*>(.*?)</SQL_Version2014>")
            If SQL_Version2014_Tag.Groups.Count = 2 Then
                SQL_Version2014_CheckBox.Checked = CBool(SQL_Version2014_Tag.Groups(1).Value)
            Else
                SQL_Version2014_CheckBox.Checked = False
            End If

            Dim TS_Tag = Regex.Match(str, "<TS\b[^>]*>(.*?)</TS>")
            If TS_Tag.Groups.Count = 2 Then
                TS_CheckBox.Checked = CBool(TS_Tag.Groups(1).Value)
            Else
                TS_CheckBox.Checked = False
            End If

            Dim Admin_Tag = Regex.Match(str, "<Admin\b[^>]*>(.*?)</Admin>")
            If Admin_Tag.Groups.Count = 2 Then
                Admin_CheckBox.Checked = CBool(Admin_Tag.Groups(1).Value)
            Else
                Admin_CheckBox.Checked = False
            End If

            Dim Franzoesisch_Tag = Regex.Match(str, "<Franzoesisch\b[^>]*>(.*?)</Franzoesisch>")
            If Franzoesisch_Tag.Groups.Count = 2 Then
                CheckBox_Franzoesisch.Checked = CBool(Franzoesisch_Tag.Groups(1).Value)
            Else
                CheckBox_Franzoesisch.Checked = False
            End If

            Dim Deutsch_Tag = Regex.Match(str, "<Deutsch\b[^>]*>(.*?)</Deutsch>")
            If Deutsch_Tag.Groups.Count = 2 Then
                CheckBox_Deutsch.Checked = CBool(Deutsch_Tag.Groups(1).Value)
            Else
                CheckBox_Deutsch.Checked = False
            End If
            ' If the French box ends up unchecked, German is forced on, so after this point at
            ' least one language box is checked. Both stay checked when both tags read True.
            If CheckBox_Franzoesisch.Checked = False Then
                CheckBox_Deutsch.Checked = True
            End If

            Dim LowPriority_Tag = Regex.Match(str, "<LowPriority\b[^>]*>(.*?)</LowPriority>")
            If LowPriority_Tag.Groups.Count = 2 Then
                CheckBox_LowPriority.Checked = CBool(LowPriority_Tag.Groups(1).Value)
            Else
                CheckBox_LowPriority.Checked = False
            End If

            Dim SR_EXE_Tag = Regex.Match(str, "<SR_EXE\b[^>]*>(.*?)</SR_EXE>")
            ' A stored path must be longer than one character to be used. An empty or
            ' one-character value falls back to LANDANIX.exe in appPath. Teamviewer_EXE follows the same
            ' rule.
            If SR_EXE_Tag.Groups.Count = 2 And SR_EXE_Tag.Groups(1).Value.Length > 1 Then
                SR_EXE_TextBox.Text = SR_EXE_Tag.Groups(1).Value
            Else
                SR_EXE_TextBox.Text = appPath & "\LANDANIX.exe"
            End If

            Dim Teamviewer_EXE_Tag = Regex.Match(str, "<Teamviewer_EXE\b[^>]*>(.*?)</Teamviewer_EXE>")
            If Teamviewer_EXE_Tag.Groups.Count = 2 And Teamviewer_EXE_Tag.Groups(1).Value.Length > 1 Then
                Teamviewer_EXE_TextBox.Text = Teamviewer_EXE_Tag.Groups(1).Value
            Else
                Teamviewer_EXE_TextBox.Text = appPath & "\SrSupportCH.exe"
            End If

            Dim Reporter_EXE_Tag = Regex.Match(str, "<Reporter_EXE\b[^>]*>(.*?)</Reporter_EXE>")
            If Reporter_EXE_Tag.Groups.Count = 2 Then
                ' Unlike SR_EXE and Teamviewer_EXE, there is no length test here, so an empty
                ' capture is assigned as is instead of being replaced by the appPath default.
                ' Inspector_EXE below behaves the same way.
                Reporter_EXE_TextBox.Text = Reporter_EXE_Tag.Groups(1).Value
            Else
                Reporter_EXE_TextBox.Text = appPath & "\SrReporter.exe"
            End If

            Dim Inspector_EXE_Tag = Regex.Match(str, "<Inspector_EXE\b[^>]*>(.*?)</Inspector_EXE>")
            If Inspector_EXE_Tag.Groups.Count = 2 Then
                Inspector_EXE_TextBox.Text = Inspector_EXE_Tag.Groups(1).Value
            Else
                Inspector_EXE_TextBox.Text = appPath & "\SrInspector.exe"
            End If

            Dim Pfad_FTP_Upload_Tag = Regex.Match(str, "<Pfad_FTP_Upload\b[^>]*>(.*?)</Pfad_FTP_Upload>")
            If Pfad_FTP_Upload_Tag.Groups.Count = 2 Then
                Pfad_FTP_Upload_TextBox.Text = Pfad_FTP_Upload_Tag.Groups(1).Value
            Else
                Pfad_FTP_Upload_TextBox.Text = ""
            End If

            Dim User_FTP_Upload_Tag = Regex.Match(str, "<User_FTP_Upload\b[^>]*>(.*?)</User_FTP_Upload>")
            If User_FTP_Upload_Tag.Groups.Count = 2 Then
                User_FTP_Upload_TextBox.Text = User_FTP_Upload_Tag.Groups(1).Value
            Else
                User_FTP_Upload_TextBox.Text = ""
            End If

            ' Save_CFG writes this password straight from its textbox, and it comes back the same
            ' way. Only SMTPPASS passes through Encrypt and Decrypt. Pass_IFTP and the support
            ' password tags follow the plain pattern too.
            Dim Pass_FTP_Upload_Tag = Regex.Match(str, "<Pass_FTP_Upload\b[^>]*>(.*?)</Pass_FTP_Upload>")
            If Pass_FTP_Upload_Tag.Groups.Count = 2 Then
                Pass_FTP_Upload_TextBox.Text = Pass_FTP_Upload_Tag.Groups(1).Value
            Else
                Pass_FTP_Upload_TextBox.Text = ""
            End If


            Dim Pfad_IFTP_Tag = Regex.Match(str, "<Pfad_IFTP\b[^>]*>(.*?)</Pfad_IFTP>")
            If Pfad_IFTP_Tag.Groups.Count = 2 Then
                Pfad_IFTP_TextBox.Text = Pfad_IFTP_Tag.Groups(1).Value
            Else
                Pfad_IFTP_TextBox.Text = ""
                ' Only in this branch does Label_PriretroFLEX stay visible while the other three
                ' controls are hidden.
                cmdPriretroFlex.Visible = False
                Label_PriretroFLEX.Visible = True
                TextBox_PriretroFlex.Visible = False
                IFTP_DETAIL_LOG_CheckBox.Visible = False
            End If
            ' The prefix test runs on whatever the box now holds. A path longer than 22 characters
            ' shows or hides all four PriretroFlex controls together, depending on whether it
            ' starts with the fixed 22-character FTP prefix. A path of 22 characters or fewer
            ' keeps the visibility set earlier, either by the branch above or by the form. For
            ' example, the bare 22-character prefix alone is not longer than 22, so it does not
            ' show the controls.
            If Pfad_IFTP_TextBox.Text.Length > 22 Then
                Try
                    If Pfad_IFTP_TextBox.Text.Substring(0, 22) = "ftp://b1.flexs.example" Then
                        cmdPriretroFlex.Visible = True
                        Label_PriretroFLEX.Visible = True
                        TextBox_PriretroFlex.Visible = True
                        IFTP_DETAIL_LOG_CheckBox.Visible = True
                    Else
                        cmdPriretroFlex.Visible = False
                        Label_PriretroFLEX.Visible = False
                        TextBox_PriretroFlex.Visible = False
                        IFTP_DETAIL_LOG_CheckBox.Visible = False
                    End If
                Catch ex As Exception
                    ' This inner Catch logs under [IFTP] and lets loading continue. An exception
                    ' caught by the outer Catch, by contrast, ends the load.
                    My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[IFTP]" & vbNewLine & ex.Message & vbNewLine & "[/IFTP]" & vbNewLine, True)
                End Try
            End If


            Dim Pdf2SrFlex_EXE_Tag = Regex.Match(str, "<Pdf2SrFlex_EXE\b[^>]*>(.*?)</Pdf2SrFlex_EXE>")
            If Pdf2SrFlex_EXE_Tag.Groups.Count = 2 Then
                Pdf2SrFlex_TextBox.Text = Pdf2SrFlex_EXE_Tag.Groups(1).Value
            Else
                Pdf2SrFlex_TextBox.Text = ""
            End If

            Dim User_IFTP_Tag = Regex.Match(str, "<User_IFTP\b[^>]*>(.*?)</User_IFTP>")
            If User_IFTP_Tag.Groups.Count = 2 Then
                User_IFTP_TextBox.Text = User_IFTP_Tag.Groups(1).Value
            Else
                User_IFTP_TextBox.Text = ""
            End If

            Dim Pass_IFTP_Tag = Regex.Match(str, "<Pass_IFTP\b[^>]*>(.*?)</Pass_IFTP>")
            If Pass_IFTP_Tag.Groups.Count = 2 Then
                Pass_IFTP_TextBox.Text = Pass_IFTP_Tag.Groups(1).Value
            Else
                Pass_IFTP_TextBox.Text = ""
            End If

            Dim MSG_Version_Tag = Regex.Match(str, "<MSG_Version\b[^>]*>(.*?)</MSG_Version>")
            If MSG_Version_Tag.Groups.Count = 2 Then
                ' This label has no fallback text of its own. It takes the captured text, which is
                ' empty when the tag is absent or empty.
                Label_MSG_Version.Text = MSG_Version_Tag.Groups(1).Value
            End If

            Dim TaskbarSupport_Tag = Regex.Match(str, "<TaskbarSupport\b[^>]*>(.*?)</TaskbarSupport>")
            If TaskbarSupport_Tag.Groups.Count = 2 Then
                TaskbarSupport_CheckBox.Checked = CBool(TaskbarSupport_Tag.Groups(1).Value)
            Else
                TaskbarSupport_CheckBox.Checked = False
            End If

            Dim TaskbarSupportZentrale_Tag = Regex.Match(str, "<TaskbarSupportZentrale\b[^>]*>(.*?)</TaskbarSupportZentrale>")
            If TaskbarSupportZentrale_Tag.Groups.Count = 2 Then
                TaskbarSupportZentale_CheckBox.Checked = CBool(TaskbarSupportZentrale_Tag.Groups(1).Value)
            Else
                TaskbarSupportZentale_CheckBox.Checked = False
            End If

            Dim Firma_Tag = Regex.Match(str, "<Firma\b[^>]*>(.*?)</Firma>")
            If Firma_Tag.Groups.Count = 2 Then
                TextBox_SupportFirma.Text = Firma_Tag.Groups(1).Value
            Else
                TextBox_SupportFirma.Text = ""
            End If

            Dim EMail_Tag = Regex.Match(str, "<EMail\b[^>]*>(.*?)</EMail>")
            If EMail_Tag.Groups.Count = 2 Then
                TextBox_SupportEMail.Text = EMail_Tag.Groups(1).Value
            Else
                TextBox_SupportEMail.Text = ""
            End If

            Dim Telefon_Tag = Regex.Match(str, "<Telefon\b[^>]*>(.*?)</Telefon>")
            If Telefon_Tag.Groups.Count = 2 Then
                TextBox_SupportTelefon.Text = Telefon_Tag.Groups(1).Value
            Else
                TextBox_SupportTelefon.Text = ""
            End If

            Dim TeamviewerID_Tag = Regex.Match(str, "<TeamviewerID\b[^>]*>(.*?)</TeamviewerID>")
            If TeamviewerID_Tag.Groups.Count = 2 Then
                TextBox_SupportTeamviewerID.Text = TeamviewerID_Tag.Groups(1).Value
            Else
                TextBox_SupportTeamviewerID.Text = ""

            End If

            Dim TeamviewerPW_Tag = Regex.Match(str, "<TeamviewerPW\b[^>]*>(.*?)</TeamviewerPW>")
            If TeamviewerPW_Tag.Groups.Count = 2 Then
                TextBox_SupportTeamviewerPW.Text = TeamviewerPW_Tag.Groups(1).Value
            Else
                TextBox_SupportTeamviewerPW.Text = ""
            End If

            Dim MailOverTeamwox_Tag = Regex.Match(str, "<MailOverTeamwox\b[^>]*>(.*?)</MailOverTeamwox>")
            If MailOverTeamwox_Tag.Groups.Count = 2 Then
                CheckBox_MailTeamwox.Checked = CBool(MailOverTeamwox_Tag.Groups(1).Value)
            Else
                ' In its Else branch the first mail-route box defaults to checked, and the other
                ' two default to unchecked. Nothing here ensures that only one of the three is
                ' checked.
                CheckBox_MailTeamwox.Checked = True
            End If

            Dim MailOverGoogle_Tag = Regex.Match(str, "<MailOverGoogle\b[^>]*>(.*?)</MailOverGoogle>")
            If MailOverGoogle_Tag.Groups.Count = 2 Then
                CheckBox_MailGoogle.Checked = CBool(MailOverGoogle_Tag.Groups(1).Value)
            Else
                CheckBox_MailGoogle.Checked = False
            End If

            Dim MailOverOwn_Tag = Regex.Match(str, "<MailOverOwn\b[^>]*>(.*?)</MailOverOwn>")
            If MailOverOwn_Tag.Groups.Count = 2 Then
                CheckBox_MailOwn.Checked = CBool(MailOverOwn_Tag.Groups(1).Value)
            Else
                CheckBox_MailOwn.Checked = False
            End If

            ' The SMTP host, port and user are kept as plain text, and nothing here checks that
            ' the port is a number.
            Dim MailHOST_Tag = Regex.Match(str, "<SMTPHOST\b[^>]*>(.*?)</SMTPHOST>")
            If MailHOST_Tag.Groups.Count = 2 Then
                TextBox_MailHost.Text = MailHOST_Tag.Groups(1).Value
            Else
                TextBox_MailHost.Text = ""
            End If

            Dim MailPORT_Tag = Regex.Match(str, "<SMTPPORT\b[^>]*>(.*?)</SMTPPORT>")
            If MailPORT_Tag.Groups.Count = 2 Then
                TextBox_MailPort.Text = MailPORT_Tag.Groups(1).Value
            Else
                TextBox_MailPort.Text = ""
            End If

            Dim MailSSL_Tag = Regex.Match(str, "<SMTPSSL\b[^>]*>(.*?)</SMTPSSL>")
            If MailSSL_Tag.Groups.Count = 2 Then
                ' Save_CFG writes ComboBox_MailSSL.Text, so the value is restored through Text
                ' rather than through an index. The Else branch selects index 0, which needs the
                ' list to hold at least one item.
                ComboBox_MailSSL.Text = MailSSL_Tag.Groups(1).Value
            Else
                ComboBox_MailSSL.SelectedIndex = 0
            End If

            Dim MailUSER_Tag = Regex.Match(str, "<SMTPUSER\b[^>]*>(.*?)</SMTPUSER>")
            If MailUSER_Tag.Groups.Count = 2 Then
                TextBox_MailUser.Text = MailUSER_Tag.Groups(1).Value
            Else
                TextBox_MailUser.Text = ""
            End If

            Dim MailPASS_Tag = Regex.Match(str, "<SMTPPASS\b[^>]*>(.*?)</SMTPPASS>")
            If MailPASS_Tag.Groups.Count = 2 Then
                ' Save_CFG stores this field through Encrypt, so it is read back through Decrypt.
                ' An exception from Decrypt ends the load in the Catch, and the controls after
                ' this point are then left unset.
                TextBox_MailPASS.Text = Decrypt(MailPASS_Tag.Groups(1).Value)
            Else
                TextBox_MailPASS.Text = ""
            End If

            Dim MailFrom_Tag = Regex.Match(str, "<SMTPFROM\b[^>]*>(.*?)</SMTPFROM>")
            If MailFrom_Tag.Groups.Count = 2 Then
                TextBox_MailFrom.Text = MailFrom_Tag.Groups(1).Value
            Else
                TextBox_MailFrom.Text = ""
            End If

            ' Every log write appends (True) to LANDANIX-CH-Taskbar-LOG.txt. The "/" in the timestamp
            ' format is the culture's date separator, so it can appear as another character on
            ' non-English settings.
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[LoadCFG] TRUE [/LoadCFG]" & vbNewLine, True)
            ' Assigning to the function name sets the return value. The success log line is
            ' written first, so an exception while writing it makes the function return False
            ' through the Catch instead.
            LoadCFG = True
        Catch ex As Exception
            ' The Catch writes to the same log file. If that write throws as well, the exception
            ' leaves LoadCFG instead of producing a False result.
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[LoadCFG]" & vbNewLine & ex.Message & vbNewLine & "[/LoadCFG]" & vbNewLine, True)
            LoadCFG = False
        End Try
    End Function
#End Region

#Region "SAVE_CFG"

    ''' <summary>
    ''' Rebuilds the whole config from the current control values and overwrites the file (append
    ''' False). Any tag missing from this list, and any text outside tags, is lost on save. Tag
    ''' order is free, because LoadCFG searches the whole text separately for each tag.
    ''' </summary>
    Private Function Save_CFG() As Boolean
        Try

            ' Values are inserted raw. To be read back, a value must not contain a line break or
            ' its own closing tag, because LoadCFG's capture stops at either. Booleans are written
            ' as "True"/"False", which CBool accepts. LoadCFG does not read the Backup tag or the
            ' trailing ENDE line.
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-CFG.txt", "<Process_Mitarbeiter_Alle>" & Nur_Eigene_Filiale_CheckBox.Checked.ToString & "</Process_Mitarbeiter_Alle>" & vbNewLine & "<AutoSave>" & AutoSave_CheckBox.Checked.ToString & "</AutoSave>" & vbNewLine & "<BackupCheckTime>" & TextBox_LastCheckTime.Text & "</BackupCheckTime>" & vbNewLine & "<BackupCheckMount10>" & TextBox_LastCheckMount10.Text & "</BackupCheckMount10>" & vbNewLine & "<BackupCheckMSG>" & TextBox_LastCheckMSG.Text & "</BackupCheckMSG>" & vbNewLine & "<BackupAll>" & BackupAll_CheckBox.Checked.ToString & "</BackupAll>" & vbNewLine & "<BackupStandard>" & BackupStandard_CheckBox.Checked.ToString & "</BackupStandard>" & vbNewLine & "<Process_Mitarbeiter_Light>" & Light_CheckBox.Checked.ToString & "</Process_Mitarbeiter_Light>" & vbNewLine & "<Zeiterfassung_Model_ID>" & Zeiterfassungs_Model_ID_TextBox.Text & "</Zeiterfassung_Model_ID>" & vbNewLine & "<SQL_Instance>" & SQLinstance_TextBox.Text & "</SQL_Instance>" & vbNewLine & "<SQL_Version2014>" & SQL_Version2014_CheckBox.Checked.ToString & "</SQL_Version2014>" & vbNewLine & "<Admin>" & Admin_CheckBox.Checked.ToString & "</Admin>" & vbNewLine & "<TS>" & TS_CheckBox.Checked.ToString & "</TS>" & vbNewLine & "<SR_EXE>" & SR_EXE_TextBox.Text & "</SR_EXE>" & vbNewLine & "<Teamviewer_EXE>" & Teamviewer_EXE_TextBox.Text & "</Teamviewer_EXE>" & vbNewLine & "<Reporter_EXE>" & Reporter_EXE_TextBox.Text & "</Reporter_EXE>" & vbNewLine & "<Inspector_EXE>" & Inspector_EXE_TextBox.Text & "</Inspector_EXE>" & vbNewLine & "<Pdf2SrFlex_EXE>" & Pdf2SrFlex_TextBox.Text & "</Pdf2SrFlex_EXE>" & vbNewLine & "<Pfad_IFTP>" & Pfad_IFTP_TextBox.Text & "</Pfad_IFTP>" & vbNewLine & "<User_IFTP>" & User_IFTP_TextBox.Text & "</User_IFTP>" & vbNewLine & "<Pass_IFTP>" & Pass_IFTP_TextBox.Text & "</Pass_IFTP>" & vbNewLine & "<MSG_Version>" & Label_MSG_Version.Text & "</MSG_Version>" & vbNewLine & "<Backup>" & PfadBackup_TextBox.Text & "</Backup>" & vbNewLine & "<TaskbarSupport>" & TaskbarSupport_CheckBox.Checked.ToString & "</TaskbarSupport>" & vbNewLine & "<TaskbarSupportZentrale>" & TaskbarSupportZentale_CheckBox.Checked.ToString & "</TaskbarSupportZentrale>" & vbNewLine & "<Firma>" & TextBox_SupportFirma.Text & "</Firma>" & vbNewLine & "<EMail>" & TextBox_SupportEMail.Text & "</EMail>" & vbNewLine & "<Telefon>" & TextBox_SupportTelefon.Text & "</Telefon>" & vbNewLine & "<TeamviewerID>" & TextBox_SupportTeamviewerID.Text & "</TeamviewerID>" & vbNewLine & "<TeamviewerPW>" & TextBox_SupportTeamviewerPW.Text & "</TeamviewerPW>" & vbNewLine & "<Deutsch>" & CheckBox_Deutsch.Checked.ToString & "</Deutsch>" & vbNewLine & "<Franzoesisch>" & CheckBox_Franzoesisch.Checked.ToString & "</Franzoesisch>" & vbNewLine & "<LowPriority>" & CheckBox_LowPriority.Checked.ToString & "</LowPriority>" & vbNewLine & "<MailOverTeamwox>" & CheckBox_MailTeamwox.Checked.ToString & "</MailOverTeamwox>" & vbNewLine & "<MailOverGoogle>" & CheckBox_MailGoogle.Checked.ToString & "</MailOverGoogle>" & vbNewLine & "<MailOverOwn>" & CheckBox_MailOwn.Checked.ToString & "</MailOverOwn>" & vbNewLine & "<SMTPHOST>" & TextBox_MailHost.Text & "</SMTPHOST>" & vbNewLine & "<SMTPPORT>" & TextBox_MailPort.Text & "</SMTPPORT>" & vbNewLine & "<SMTPSSL>" & ComboBox_MailSSL.Text & "</SMTPSSL>" & vbNewLine & "<SMTPUSER>" & TextBox_MailUser.Text & "</SMTPUSER>" & vbNewLine & "<SMTPPASS>" & Encrypt(TextBox_MailPASS.Text) & "</SMTPPASS>" & vbNewLine & "<SMTPFROM>" & TextBox_MailFrom.Text & "</SMTPFROM>" & vbNewLine & "<Pfad_FTP_Upload>" & Pfad_FTP_Upload_TextBox.Text & "</Pfad_FTP_Upload>" & vbNewLine & "<User_FTP_Upload>" & User_FTP_Upload_TextBox.Text & "</User_FTP_Upload>" & vbNewLine & "<Pass_FTP_Upload>" & Pass_FTP_Upload_TextBox.Text & "</Pass_FTP_Upload>" _
            & vbNewLine & "ENDE", False)

            ' The log entry is written after the config. If writing it throws, the settings are
            ' already saved but the method returns False.
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[Save_CFG] TRUE [/Save_CFG]" & vbNewLine, True)
            ' Uebersetzung runs only when AppStart is True. An exception from it is caught below,
            ' so Save_CFG can return False even though the file was fully written.
            If AppStart = True Then
                Uebersetzung()
            End If
            Return True

        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[Save_CFG]" & vbNewLine & ex.Message & vbNewLine & "[/Save_CFG]" & vbNewLine, True)
            Return False
        End Try

    End Function
#End Region

#Region "GetLic"

    ''' <summary>
    ''' Finds the folder of the program named in SR_EXE_TextBox and reads a directory from the
    ''' second line of that folder's sr.cfg. It then shows the third line of SR.lic from that
    ''' directory in Label_GetLic. It depends on LoadCFG having filled SR_EXE_TextBox and the
    ''' language boxes.
    ''' </summary>
    Private Function GetLic() As Boolean
        Try
            ' This takes the text from the last backslash to the end, upper-cased. For example,
            ' "C:\SR\LANDANIX.exe" gives "\LANDANIX.EXE", and the next line turns the upper-cased path into
            ' "C:\SR\sr.cfg". A path with no backslash makes LastIndexOf return -1, Substring
            ' throws, and the method ends in the Catch.
            Dim configgrep As String = SR_EXE_TextBox.Text.Substring(SR_EXE_TextBox.Text.LastIndexOf(Global.Microsoft.VisualBasic.ChrW(92))).ToUpper
            ' Replace changes every occurrence of the upper-cased file-name part, and the whole
            ' resulting path is upper-cased except "\sr.cfg". That file is found as long as the
            ' file system ignores case.
            Dim config As String = SR_EXE_TextBox.Text.ToUpper.Replace(configgrep, Global.Microsoft.VisualBasic.ChrW(92) & "sr.cfg")

            ' Index 1 is the second line of sr.cfg, which is used as the SR directory. A file with
            ' fewer than two lines throws IndexOutOfRangeException, and the Catch runs.
            Dim strAll As String = System.IO.File.ReadAllLines(config)(1)

            ' A backslash is added only when the directory line lacks one, so "C:\SR" and "C:\SR\"
            ' both lead to "C:\SR\SR.lic". An empty second line makes the index -1, which throws
            ' into the Catch.
            If strAll(strAll.Length - 1) <> Global.Microsoft.VisualBasic.ChrW(92) Then
                ' Index 2 is the third line of SR.lic, which is shown unchanged. A file with fewer
                ' than three lines throws into the Catch.
                Dim strAllLic As String = System.IO.File.ReadAllLines(strAll + "\" + "SR.lic")(2)
                Label_GetLic.Text = strAllLic


            Else
                Dim strAllLic As String = System.IO.File.ReadAllLines(strAll + "SR.lic")(2)
                Label_GetLic.Text = strAllLic



            End If
            My.Computer.FileSystem.WriteAllText(appPath & Global.Microsoft.VisualBasic.ChrW(92) & "LANDANIX-CH-Taskbar" & Global.Microsoft.VisualBasic.ChrW(92) & "LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[GetLic] TRUE [/GetLic]" & vbNewLine, True)
            GetLic = True
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(appPath & Global.Microsoft.VisualBasic.ChrW(92) & "LANDANIX-CH-Taskbar" & Global.Microsoft.VisualBasic.ChrW(92) & "LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[GetLic]" & vbNewLine & ex.Message & vbNewLine & "[/GetLic]" & vbNewLine, True)
            ' A message is shown for each checked language box. With both checked the user sees
            ' two message boxes, and with neither checked none. The log entry is written first
            ' either way.
            If CheckBox_Franzoesisch.Checked = True Then
                MsgBox("LIC n'a pas pu être trouvé" & vbNewLine & "vérifier le chemin de SR dans le CFG" & vbNewLine & "et le fichier sr.cfg dans le répertoire SR spécifié")
            End If
            If CheckBox_Deutsch.Checked = True Then
                MsgBox("LIC Konnte nicht gefunden werden" & vbNewLine & "übprüfen sie den Pfad von SR im CFG" & vbNewLine & "sowie das sr.cfg file im angegeben SR Verzeichnis")
            End If
            GetLic = False
        End Try
    End Function
#End Region

#Region "GET PC NAME"
    ''' <summary>
    ''' Puts the host name both in the label and in Backup_PCName. GetHostName is called once for
    ''' each, so the two values come from separate calls.
    ''' </summary>
    Private Function GetPcName() As Boolean
        Try
            Label_GetPcName.Text = Dns.GetHostName()
            Backup_PCName = Dns.GetHostName()
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[GetPcName] TRUE [/GetPcName]" & vbNewLine, True)
            GetPcName = True
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[GetPcName]" & vbNewLine & ex.Message & vbNewLine & "[/GetPcName]" & vbNewLine, True)
            GetPcName = False
        End Try
    End Function
#End Region

#Region "GET IP Adress"
    ''' <summary>
    ''' Shows the first IPv4 address in the order GetHostEntry returns them, skipping IPv6 entries.
    ''' If there is no IPv4 address, the label is left unchanged and the method still returns True.
    ''' </summary>
    Private Function GetIp() As Boolean
        Try
            Dim strHostName As String
            Dim strIPAddress As Net.IPHostEntry
            Dim i As Net.IPAddress
            strHostName = Dns.GetHostName()
            ' GetHostEntry resolves the local name. A resolution failure throws and ends in the
            ' Catch with False.
            strIPAddress = Dns.GetHostEntry(strHostName)
            For Each i In strIPAddress.AddressList
                If i.AddressFamily = Sockets.AddressFamily.InterNetwork Then
                    Label_GetIp.Text = i.ToString
                    ' Exit For keeps the first match. Without it, the label would end up showing
                    ' the last IPv4 address in the list.
                    Exit For
                End If
            Next
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[GetIp] TRUE [/GetIp]" & vbNewLine, True)
            GetIp = True
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[GetIp]" & vbNewLine & ex.Message & vbNewLine & "[/GetIp]" & vbNewLine, True)
            GetIp = False
        End Try
    End Function
#End Region

#Region "ProcessPriority"
    ''' <summary>
    ''' With CheckBox_LowPriority this helper runs below normal, otherwise normal.
    ''' </summary>
    Private Function ProcessPriority() As Boolean
        Try
            ' The thread priority and the process priority class change together. If setting
            ' PriorityClass throws, the thread priority set just before stays changed and the
            ' method returns False.
            If CheckBox_LowPriority.Checked = True Then
                System.Threading.Thread.CurrentThread.Priority = System.Threading.ThreadPriority.BelowNormal
                System.Diagnostics.Process.GetCurrentProcess.PriorityClass = ProcessPriorityClass.BelowNormal
            Else
                System.Threading.Thread.CurrentThread.Priority = System.Threading.ThreadPriority.Normal
                System.Diagnostics.Process.GetCurrentProcess.PriorityClass = ProcessPriorityClass.Normal
            End If
            ' The log records only the current thread's priority, not the process class.
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[ProcessPriority] " & System.Threading.Thread.CurrentThread.Priority.ToString & " [/ProcessPriority]" & vbNewLine, True)
            ProcessPriority = True
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[ProcessPriority]" & vbNewLine & ex.Message & vbNewLine & "[/ProcessPriority]" & vbNewLine, True)
            ProcessPriority = False
        End Try
    End Function
#End Region

#Region "GET Win VERSION"

    ''' <summary>
    ''' The label is set before logging. A failure reading My.Computer.Info leaves the label
    ''' unchanged and returns False.
    ''' </summary>
    Private Function GetWinversion() As Boolean
        Try
            Label_GetWinversion.Text = My.Computer.Info.OSFullName & " / " & My.Computer.Info.OSVersion & " / " & My.Computer.Info.OSPlatform
            ' The log line reads the label back, so it records exactly the text the user sees: the
            ' name, version and platform joined by " / ".
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[GetWinversion] " & Label_GetWinversion.Text & " [/GetWinversion]" & vbNewLine, True)
            GetWinversion = True
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[GetWinversion]" & vbNewLine & ex.Message & vbNewLine & "[/GetWinversion]" & vbNewLine, True)
            GetWinversion = False
        End Try
    End Function
#End Region

End Class
