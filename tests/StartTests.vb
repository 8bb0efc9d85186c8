' Start, settings and language.
Module StartTests
    Public Sub FirstStartWritesCfgAndNextStartReadsItBack()
        Dim app As String = Install(withCfg:=False)
        Dim form As Form1 = StartForm()
        Dim cfg As String = app & "/LANDANIX-CH-Taskbar/LANDANIX-CH-Taskbar-CFG.txt"
        Check(File.Exists(cfg) AndAlso ProgramLog(app).Contains("[CreateCFG] TRUE"), "the first start creates the CFG")
        Check(form.SR_EXE_TextBox.Text = app & "\LANDANIX.exe", "CreateCFG points at LANDANIX.exe: " & form.SR_EXE_TextBox.Text)
        form.Tab_Main.SelectedTab = form.Tab_CFG
        form.TextBox_SupportFirma.Text = "Sport Beispiel GmbH"
        form.TextBox_MailPASS.Text = "geheim"
        form.CheckBox_Franzoesisch.Checked = True
        form.cmdSave.PerformClick()
        Check(Not File.ReadAllText(cfg).Contains("geheim"), "the SMTP password is stored encrypted")
        form.Dispose()

        Dim again As Form1 = StartForm()
        Check(again.TextBox_SupportFirma.Text = "Sport Beispiel GmbH", "a saved setting returns")
        Check(again.TextBox_MailPASS.Text = "geheim", "the SMTP password reads back: " & again.TextBox_MailPASS.Text)
        Check(again.CheckBox_Franzoesisch.Checked AndAlso Not again.CheckBox_Deutsch.Checked, "French returns")
        Check(ProgramLog(app).Contains("[LoadCFG] TRUE"), "the next start loads the CFG")
    End Sub

    Public Sub LanguageSwitchTranslatesTheSupportTab()
        Install()
        Dim form As Form1 = StartForm()
        Check(form.Label_SupportBetreff.Text = "Betreff:", "German at start")
        form.Tab_Main.SelectedTab = form.Tab_CFG
        form.CheckBox_Franzoesisch.Checked = True
        form.cmdSave.PerformClick()
        Check(form.Label_SupportBetreff.Text = "Sujet:" AndAlso form.Button_SupportSend.Text = "Envoyer la demande", "French after the save")
        Check(CStr(form.CheckedListBox_SupportArt.Items(0)) = "LANDANIX ne fonctionne plus", "the support types are French")
        form.CheckBox_Deutsch.Checked = True
        form.cmdSave.PerformClick()
        Check(form.Label_SupportBetreff.Text = "Betreff:", "German again")
    End Sub
End Module
