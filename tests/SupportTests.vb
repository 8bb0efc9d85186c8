' The support ticket: contact data, validation, attachments, mail to the SMTP stand-in, report;
' and closing the program.
Module SupportTests
    ''' <summary>
    ''' Switching to the Support tab runs the program's tab-change handling, which copies the
    ''' contact data and checks it.
    ''' </summary>
    Private Function EnterSupport() As Form1
        Install()
        Dim form As Form1 = StartForm()
        form.Tab_Main.SelectedTab = form.Tab_Support
        Return form
    End Function

    Public Sub EnteringSupportCopiesTheContactDataAndAsksForMissingOnes()
        Dim form As Form1 = EnterSupport()
        Check(form.TextBox_SupportAlternativLic.Text = "1234" AndAlso form.TextBox_SupportAlternativFiliale.Text = "Muster Sport AG" AndAlso form.TextBox_SupportAlternativTeamviewerPW.Text = "tvpass", "contact data copied")
        ' The Zentrale list is expected to stay hidden for this sample installation.
        Check(Not form.CheckedListBox_SupportArtZentrale.Visible, "the Zentrale list stays hidden")
        ' Leaving the tab and coming back after clearing the phone number runs the contact check
        ' again.
        form.Tab_Main.SelectedTab = form.Tab_START
        form.TextBox_SupportTelefon.Text = ""
        form.Tab_Main.SelectedTab = form.Tab_Support
        ' Index 4 is where the program sends the user to complete the missing fields.
        Check(Dialogs.Said("Es fehlen: (Telefon)") AndAlso form.Tab_Main.SelectedIndex = 4, "missing contact data sends the user to CFG")
    End Sub

    Public Sub SupportButtonOpensTheSupportTabOrTheWebPage()
        Install()
        Dim form As Form1 = StartForm()
        ' The TaskbarSupport box is expected to be ticked after a fresh install, so the button
        ' opens the tab.
        form.cmdSupport.PerformClick()
        Check(form.Tab_Main.SelectedTab Is form.Tab_Support, "TaskbarSupport opens the SUPPORT tab")
        form.Tab_Main.SelectedTab = form.Tab_START
        form.TaskbarSupport_CheckBox.Checked = False
        form.cmdSupport.PerformClick()
        ' With no browser on this machine, the log line is the only trace that the web page was
        ' requested.
        Check(form.Tab_Main.SelectedTab Is form.Tab_START AndAlso ProgramLog(Variables.appPath).Contains("[SupportAnfrage]"), "otherwise the web page (no browser here: the program logs it)")
    End Sub

    Public Sub IncompleteTicketIsRefusedWithTheReasons()
        Dim form As Form1 = EnterSupport()
        form.Button_SupportSend.PerformClick()
        ' An empty ticket gives both reasons. Said matches a substring in any collected message,
        ' so each reason is checked on its own.
        Check(Dialogs.Said("Bitte selectieren Sie die Art des Supports") AndAlso Dialogs.Said("Bitte geben Sie die Ansprechsperson ein"), "both reasons: " & String.Join(";", Dialogs.Messages))
        Check(form.TextBox_SupportStatus.Text = "Anfrage nicht vollständig!", "status")
        ' Cleared so the next checks see only the messages from the second send.
        Dialogs.Messages.Clear()
        form.RichTextBox_SupportKommentar.Text = "zu kurz"
        form.TextBox_SupportAnsprechperson.Text = "Hans Meier"
        form.Button_SupportSend.PerformClick()
        ' Once a contact person is filled in, only the description length remains wrong. "zu kurz"
        ' is below the program's minimum length.
        Check(Dialogs.Said("Beschreibung zu kurz") AndAlso Not Dialogs.Said("Ansprechsperson"), "a short description alone")
    End Sub

    Public Sub AttachmentsRefuseBlockedTypesAndInvalidMailIsMarked()
        Dim form As Form1 = EnterSupport()
        File.WriteAllText(Variables.appPath & "/start.bat", "echo")
        Dialogs.FileToChoose = Variables.appPath & "/start.bat"
        form.Button_SupportAttachments.PerformClick()
        Check(Dialogs.Said("Es können keine .BAT Dateien Vesendet werden") AndAlso form.ListBox_SupportAttachemnts.Items.Count = 0, "a .bat is refused")
        Dialogs.Messages.Clear()
        ' Two quoted paths typed into the dialog's file name box select both files. The test
        ' expects the whole choice refused when any file is a .bat, leaving the list empty.
        Dialogs.FileToChoose = """" & Variables.appPath & "/Kasse.xml"" """ & Variables.appPath & "/start.bat"""
        form.Button_SupportAttachments.PerformClick()
        Check(Dialogs.Said("Es können keine .BAT Dateien Vesendet werden") AndAlso form.ListBox_SupportAttachemnts.Items.Count = 0, "a .bat chosen after an .xml is refused too")
        Dialogs.FileToChoose = Variables.appPath & "/Kasse.xml"
        form.Button_SupportAttachments.PerformClick()
        Check(form.ListBox_SupportAttachemnts.Items.Count = 1, "an .xml is added")
        form.ListBox_SupportAttachemnts.SelectedIndex = 0
        ' Only the marked attachment is removed, and with one entry this empties the list.
        form.Button_SupportAngangDelete.PerformClick()
        Check(form.ListBox_SupportAttachemnts.Items.Count = 0, "a marked attachment is removed")
        form.TextBox_SupportAlternativeEmail.Text = "kein mail"
        ' The Leave handler is called directly because the test moves no focus, and the address
        ' check runs in that handler.
        Invoke(form, "TextBox_SupportAlternativeEmail_Leave", form, EventArgs.Empty)
        Check(form.TextBox_SupportAlternativeEmail.BackColor = Drawing.Color.Red AndAlso Dialogs.Said("Bitte geben Sie eine Gültige E-Mai Addresse ein"), "invalid address marked")
    End Sub

    Public Sub SentTicketArrivesWithRtfAndZipAndIsReported()
        Dim form As Form1 = EnterSupport()
        Dim mails As String = Path.Combine(StandInData, "mail")
        ' The mail folder is shared and keeps mails from earlier tests, so arrivals are counted
        ' against this starting number.
        Dim before As Integer = Directory.GetFiles(mails).Length
        form.CheckedListBox_SupportArt.SelectedIndex = 0
        form.TextBox_SupportAnsprechperson.Text = "Hans Meier"
        form.TextBox_SupportBetreff.Text = "Kasse startet nicht"
        form.RichTextBox_SupportKommentar.Text = "Seit dem Update startet die Kasse nicht mehr."
        Dialogs.FileToChoose = Variables.appPath & "/Kasse.xml"
        form.Button_SupportAttachments.PerformClick()
        form.Button_SupportSend.PerformClick()
        Check(Dialogs.Said("Support Anfrage wurde verschickt"), "sent: " & String.Join(";", Dialogs.Messages) & ProgramLog(Variables.appPath))
        ' The last file in name order is read as the new mail.
        Dim mail As String = File.ReadAllText(Directory.GetFiles(mails).OrderBy(Function(f) f).Last())
        Check(Directory.GetFiles(mails).Length = before + 1, "one mail arrived")
        ' The subject is built as Supportanfrage(priority)[licence]<subject>.
        Check(mail.Contains("Subject: Supportanfrage(Hoch)[1234]<Kasse startet nicht>"), "subject with priority, licence and subject")
        Check(mail.Contains(".rtf") AndAlso mail.Contains(".zip") AndAlso mail.Contains("info@muster-sport.example"), "ticket, attachments zip and the customer's address")
        Check(form.RichTextBox_SupportKommentar.Text = "" AndAlso form.TextBox_SupportAnsprechperson.Text = "" AndAlso form.CheckedListBox_SupportArt.CheckedItems.Count = 0, "the form is reset")
        ' TrimEnd drops the final line feed, so the last piece of the split is the newest report
        ' and not an empty string.
        Dim report As String = Reports().TrimEnd().Split({vbLf}, StringSplitOptions.None).Last()
        Check(report.StartsWith("LOG/LOG_Ticket.php ") AndAlso report.EndsWith(";True"), "reported as sent: " & report)
        ' The report starts with a ticket number of 8 digits, an underscore and 6 digits, followed
        ' by licence 1234. The first support type then appears in its report form.
        Check(System.Text.RegularExpressions.Regex.IsMatch(report, "^LOG/LOG_Ticket\.php \d{8}_\d{6};1234;") AndAlso report.Contains(";Hans Meier;") AndAlso report.Contains(";Kasse startet nicht;LANDANIX funktioniert nicht mehr//;"), "the report has the ticket's number, contact, subject and type: " & report)
        Check(Directory.GetFiles(Variables.appPath & "/LANDANIX-CH-Taskbar/Ticket", "Ticket_*.rtf").Length = 1, "the ticket is kept")
    End Sub

    Public Sub AWrongMailPortIsShownAndTheTicketReportedAsNotSent()
        Dim form As Form1 = EnterSupport()
        ' An empty port makes the send fail, and the test expects exactly one message and a report
        ' ending ;False.
        form.TextBox_MailPort.Text = ""
        form.TextBox_SupportAnsprechperson.Text = "Hans Meier"
        form.RichTextBox_SupportKommentar.Text = "Der Drucker druckt keine Belege mehr."
        form.Button_SupportSend.PerformClick()
        Check(ProgramLog(Variables.appPath).Contains("[SendTicket]") AndAlso Dialogs.Messages.Count = 1 AndAlso Not Dialogs.Said("verschickt"), "the error is logged and shown: " & String.Join(";", Dialogs.Messages))
        ' A failed send keeps the entered fields so the user can try again.
        Check(Reports().TrimEnd().EndsWith(";False") AndAlso form.TextBox_SupportAnsprechperson.Text = "Hans Meier", "reported as not sent, and the form is kept")
    End Sub

    Public Sub WithoutTheServerTheTicketSaysSo()
        Dim form As Form1 = EnterSupport()
        ' Points ServerURL at a local address where the test expects no server to answer, so the
        ' connection check fails before any mail is sent.
        Variables.ServerURL = "http://127.0.0.1:9/SR/SR-CH-Taskbar/"
        form.Button_SupportSend.PerformClick()
        Check(Dialogs.Said("Bitte überprüfen Sie ihre Internetverbindung") AndAlso form.TextBox_SupportStatus.Text = "Kein Internet", "no-server message and status")
    End Sub

    Public Sub ClosingAsksAndNoKeepsTheProgramOpen()
        Dim app As String = Install()
        Dim form As Form1 = StartForm()
        form.RichTextBox_SupportKommentar.Text = "angefangen"
        ' Closing asks first, and No cancels the close.
        Dialogs.Answer = DialogResult.No
        form.Close()
        Check(Dialogs.Said("Automatische Backups werden nicht mehr Ausgeführt") AndAlso form.Visible, "asked, No keeps it open")
        Dialogs.Answer = DialogResult.Yes
        form.Close()
        ' The second close also warns about the unsent comment entered above, and Yes lets the
        ' form close and log it.
        Check(Dialogs.Said("Supportticket auszufüllen") AndAlso ProgramLog(app).Contains("[BeendenTicket] TRUE") AndAlso Not form.Visible, "unsent ticket warned, Yes closes")
    End Sub
End Module
