' Start, settings and language.
Module StartTests
    Public Sub FirstStartWritesCfgAndNextStartReadsItBack()
        ' withCfg False deletes the CFG file, so Form1_Load takes the first-start path and writes
        ' a new one.
        Dim app As String = Install(withCfg:=False)
        Dim form As Form1 = StartForm()
        Dim cfg As String = app & "/LANDANIX-CH-Taskbar/LANDANIX-CH-Taskbar-CFG.txt"
        Check(File.Exists(cfg) AndAlso ProgramLog(app).Contains("[CreateCFG] TRUE"), "the first start creates the CFG")
        ' The expected path uses a backslash before LANDANIX.exe because CreateCFG builds a
        ' Windows-style path on top of appPath.
        Check(form.SR_EXE_TextBox.Text = app & "\LANDANIX.exe", "CreateCFG points at LANDANIX.exe: " & form.SR_EXE_TextBox.Text)
        form.Tab_Main.SelectedTab = form.Tab_CFG
        form.TextBox_SupportFirma.Text = "Sport Beispiel GmbH"
        ' The plain password is set here and then searched for in the saved file, so any readable
        ' copy of it fails the next check.
        form.TextBox_MailPASS.Text = "geheim"
        form.CheckBox_Franzoesisch.Checked = True
        form.cmdSave.PerformClick()
        Check(Not File.ReadAllText(cfg).Contains("geheim"), "the SMTP password is stored encrypted")
        ' The first form is disposed before the second start. Install is not called again, so
        ' appPath still names the same installation and its saved CFG.
        form.Dispose()

        Dim again As Form1 = StartForm()
        Check(again.TextBox_SupportFirma.Text = "Sport Beispiel GmbH", "a saved setting returns")
        Check(again.TextBox_MailPASS.Text = "geheim", "the SMTP password reads back: " & again.TextBox_MailPASS.Text)
        ' The French and German boxes act as a pair: the saved choice must come back with the
        ' other box unchecked.
        Check(again.CheckBox_Franzoesisch.Checked AndAlso Not again.CheckBox_Deutsch.Checked, "French returns")
        Check(ProgramLog(app).Contains("[LoadCFG] TRUE"), "the next start loads the CFG")
    End Sub

    Public Sub LanguageSwitchTranslatesTheSupportTab()
        Install()
        Dim form As Form1 = StartForm()
        ' The labels show German at start.
        Check(form.Label_SupportBetreff.Text = "Betreff:", "German at start")
        form.Tab_Main.SelectedTab = form.Tab_CFG
        form.CheckBox_Franzoesisch.Checked = True
        ' The language is applied on save, not when the box is ticked, so the check comes after
        ' the click.
        form.cmdSave.PerformClick()
        Check(form.Label_SupportBetreff.Text = "Sujet:" AndAlso form.Button_SupportSend.Text = "Envoyer la demande", "French after the save")
        ' The support type list is rebuilt in French too, not only the labels.
        Check(CStr(form.CheckedListBox_SupportArt.Items(0)) = "LANDANIX ne fonctionne plus", "the support types are French")
        ' Ticking German is expected to untick French, and the next save switches the labels back.
        form.CheckBox_Deutsch.Checked = True
        form.cmdSave.PerformClick()
        Check(form.Label_SupportBetreff.Text = "Betreff:", "German again")
    End Sub
End Module

' The INFO tab, the message of the day and the update check, against the update server stand-in.
Module ServerTests
    Public Sub StartFetchesTheDllsAndUrlListAndShowsLicencePcAndWindows()
        Dim app As String = Install()
        Dim form As Form1 = StartForm()
        ' The server maps only names under DLL/ that end in .dll to the built program's DLLs.
        ' License.txt is therefore served from the server folder while the three .dll files come
        ' from the build.
        For Each dll In {"License.txt", "MailKit.dll", "MimeKit.dll", "System.Buffers.dll"}
            Check(File.Exists(app & "/LANDANIX-CH-Taskbar/DLL/" & dll), dll & " fetched")
        Next
        ' The working directory here is the tests' folder, not the installation.
        Check(Form1.CurrentDomain_AssemblyResolve(Nothing, New ResolveEventArgs("MimeKit, Version=4.18.0.0, Culture=neutral")) IsNot Nothing AndAlso ProgramLog(app).Contains("[AssemblyLoad]"), "a missing assembly is loaded from the fetched DLLs")
        Check(Variables.URL_SUPPORT_FR = "https://vendor.example/fr/support", "URL list read: " & Variables.URL_SUPPORT_FR)
        Check(form.Label_GetLic.Text = "CH-1234-AB", "licence: " & form.Label_GetLic.Text)
        Check(form.Label_GetPcName.Text = Net.Dns.GetHostName(), "PC name")
        ' Only whether the label parses as an IP address matters, so the parsed value is
        ' discarded.
        Check(Net.IPAddress.TryParse(form.Label_GetIp.Text, Nothing), "IP: " & form.Label_GetIp.Text)
        Check(form.Label_GetWinversion.Text.Contains(" / "), "Windows version: " & form.Label_GetWinversion.Text)
        ' Dialogs records every message box the program opens, so an empty list means none
        ' appeared.
        Check(Dialogs.Messages.Count = 0, "no message at a good start: " & String.Join(";", Dialogs.Messages))
    End Sub

    Public Sub NewMessageIsFetchedAndShownOnceAndKeptInTheCfg()
        Dim app As String = Install()
        ' Writes version 7 into the server's message folder, which the program reads back by HTTP
        ' on the timer tick.
        File.WriteAllText(Path.Combine(StandInData, "server/MSG/MSG_Version.txt"), "7")
        Dim form As Form1 = StartForm()
        Invoke(form, "CheckMessage_Timer_Tick", form, EventArgs.Empty)
        Check(form.Label_MSG_Version.Text = "7", "version taken: " & form.Label_MSG_Version.Text)
        Check(form.MSGTextBox.Text.Contains("Wartung am Montag"), "message shown: " & form.MSGTextBox.Text)
        Check(File.ReadAllText(app & "/LANDANIX-CH-Taskbar/LANDANIX-CH-Taskbar-CFG.txt").Contains("<MSG_Version>7</MSG_Version>"), "version kept in the CFG")
        Invoke(form, "CheckMessage_Timer_Tick", form, EventArgs.Empty)
        ' Splitting on the marker gives one more piece than it has occurrences, so a length of 2
        ' means the second tick downloaded nothing.
        Check(ProgramLog(app).Split({"[DownloadMSG] TRUE"}, StringSplitOptions.None).Length = 2, "the same version is not fetched again")
    End Sub

    Public Sub NewerVersionOnTheServerStartsTheUpdateAndTheSameDoesNot()
        Dim app As String = Install()
        Dim form As Form1 = StartForm()
        Invoke(form, "CheckUpdate_Timer_Tick", form, EventArgs.Empty)
        Check(ProgramLog(app).Contains("[CheckUpdate] 2.0.1.8") AndAlso Not ProgramLog(app).Contains("[StartNewVersion]"), "same version: no update")
        File.WriteAllText(Path.Combine(StandInData, "server/Version/Version.txt"), "2.0.1.10")
        Try
            Invoke(form, "CheckUpdate_Timer_Tick", form, EventArgs.Empty)
        Finally
            ' Restored in Finally because the server folder is shared by all later tests.
            File.WriteAllText(Path.Combine(StandInData, "server/Version/Version.txt"), "2.0.1.8")
        End Try
        Check(File.Exists(app & "/LANDANIX-CH-Taskbar/Update-SR-CH-Taskbar.bat"), "update script fetched")
        Check(ProgramLog(app).Contains("[StartNewVersion] TRUE [/StartNewVersion]"), "StartNewVersion ran")
        ' 3600000 ms is 60 × 60 × 1000, one hour.
        Check(form.CheckUpdate_Timer.Interval = 3600000, "next check in an hour")
    End Sub
End Module
