' Support tab of the form: it validates a support request, turns it into an RTF ticket file, mails
' that ticket with any attachments over SMTP, and reports the request as one semicolon-separated
' line to the server. The send handler runs in a fixed order: internet check, input check, build
' the RTF, save it, mail it, then log to the server, and reset the form only after a successful
' send. Changing to the SUPPORT tab copies the standard contact data from CFG into the per-ticket
' fields the send handler reads. Encrypt and Decrypt share one AES setup derived from CryptKey;
' the three mail checkbox handlers keep a single mail setup selected.
Imports System.Globalization '//Benötigt für Cultur (Datum & Zeit) - 05.04.2017
Imports System.Xml.Serialization
Imports Microsoft.Win32
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Security.Permissions
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.ServiceProcess
Imports MimeKit
Imports MailKit.Net.Smtp
Imports MailKit.Security
Imports System.Net.Mime.MediaTypeNames
Imports MimeKit.ContentType
Imports System.IO.Directory
Imports System.IO.Compression

Partial Public Class Form1
    Inherits Form


    ''' <summary>
    ''' Every status message here is chosen by the two language checkboxes; when both are checked
    ''' the German text is set last and wins, and both message boxes appear. Timer_SupportSend hides
    ''' the status box again after each outcome.
    ''' </summary>
    Private Sub Button_SupportSend_Click(sender As Object, e As EventArgs) Handles Button_SupportSend.Click

        '=======SUPPORT SEND=========

        Dim blnLogSendTicket As Boolean
        ' Plain comment text taken before the RichTextBox is rebuilt, so the server log gets only
        ' what the user typed, without the header lines added below.
        Dim strTelefonKommentar As String = ""

        'CheckInternet
        If TestInternetConnection() = True Then

            'Meldung - Ticket wird Verarbeiht
            TextBox_SupportStatus.Visible = True
            TextBox_SupportStatus.BackColor = Color.LightBlue
            If CheckBox_Franzoesisch.Checked = True Then
                TextBox_SupportStatus.Text = "La demande est traitée"
            End If
            If CheckBox_Deutsch.Checked = True Then
                TextBox_SupportStatus.Text = "Anfrage wird verarbeitet"
            End If
            ' Update repaints at once, so the message is visible while the slow mail send below
            ' blocks the UI thread.
            TextBox_SupportStatus.Update()

            'REGEX LIZENZ
            Dim sLicMatch As Match = Regex.Match(Label_GetLic.Text, "-(.*?)-")
            ' The licence is the text between the first two hyphens of the label, e.g. "AB-1234-X"
            ' gives "1234". Without two hyphens the match fails and the group value is "", so the
            ' subject gets empty brackets.
            Dim strLic As String = sLicMatch.Groups(1).Value

            Dim blnCheck As Boolean = True

            ' Both lists count, so one checked item in either one is enough even when the comment
            ' is empty.
            Dim intSupportArtCount As Integer = CheckedListBox_SupportArt.CheckedItems.Count
            intSupportArtCount = intSupportArtCount + CheckedListBox_SupportArtZentrale.CheckedItems.Count
            Dim strSupportCheckMSG As String = ""

            ' A request fails only with no type checked and a comment under 10 characters. A
            ' 9-character comment gives "too short"; an empty one asks for a type or a
            ' description, and the two messages never appear together.
            If intSupportArtCount = 0 And RichTextBox_SupportKommentar.TextLength < 10 Then
                blnCheck = False
                If RichTextBox_SupportKommentar.TextLength > 0 Then

                    If CheckBox_Franzoesisch.Checked = True Then
                        strSupportCheckMSG = "- Description trop courte" & vbNewLine
                    End If
                    If CheckBox_Deutsch.Checked = True Then
                        strSupportCheckMSG = "- Beschreibung zu kurz" & vbNewLine
                    End If
                Else
                    If CheckBox_Franzoesisch.Checked = True Then
                        strSupportCheckMSG = "- Veuillez sélectionner le type de support" & vbNewLine & "  Ou décrivez le cas de support" & vbNewLine
                    End If
                    If CheckBox_Deutsch.Checked = True Then
                        strSupportCheckMSG = "- Bitte selectieren Sie die Art des Supports" & vbNewLine & "  Oder beschreiben Sie den Supportfall" & vbNewLine
                    End If
                End If
            End If

            ' The contact check runs apart from the one above and appends to its message, so one
            ' message box lists every missing item.
            If TextBox_SupportAnsprechperson.TextLength < 2 Then
                blnCheck = False
                If CheckBox_Franzoesisch.Checked = True Then
                    strSupportCheckMSG = strSupportCheckMSG & "- Veuillez entrer la personne de contact" & vbNewLine
                End If
                If CheckBox_Deutsch.Checked = True Then
                    strSupportCheckMSG = strSupportCheckMSG & "- Bitte geben Sie die Ansprechsperson ein" & vbNewLine
                End If
            End If


            If blnCheck = False Then
                MsgBox(strSupportCheckMSG)

                TextBox_SupportStatus.BackColor = Color.Red
                If CheckBox_Franzoesisch.Checked = True Then
                    TextBox_SupportStatus.Text = "Demande non complète!"
                End If
                If CheckBox_Deutsch.Checked = True Then
                    TextBox_SupportStatus.Text = "Anfrage nicht vollständig!"
                End If
                TextBox_SupportStatus.Update()

                ' Timer_SupportSend_Tick hides the red status after 3 seconds.
                Timer_SupportSend.Interval = 3000
                Timer_SupportSend.Start()

                ' An incomplete ticket is neither sent nor reported to the server.
                Exit Sub

            Else 'Alles okai

                Dim strTicketName As String = ""
                Dim strTicketMailBody As String = ""

                'Kommentar RTF

                Try
                    ' The clipboard carries the comment, images included, past the header lines;
                    ' clearing it first keeps older clipboard content from being pasted in.
                    Clipboard.Clear()

                    strTelefonKommentar = RichTextBox_SupportKommentar.Text

                    ' Cut empties the box and puts the formatted comment on the clipboard, so the
                    ' header lines below are written first and the user's comment is pasted back
                    ' at the end by Paste.
                    RichTextBox_SupportKommentar.SelectAll()
                    RichTextBox_SupportKommentar.Cut()

                    ' The header uses the per-ticket Alternativ fields, which
                    ' Tab_Main_SelectedIndexChanged fills from CFG each time the SUPPORT tab
                    ' opens.
                    RichTextBox_SupportKommentar.AppendText("LicNr: " & TextBox_SupportAlternativLic.Text & vbNewLine)

                    RichTextBox_SupportKommentar.AppendText("Firma: " & TextBox_SupportAlternativFiliale.Text & vbNewLine)

                    RichTextBox_SupportKommentar.AppendText("Ansprechsperson: " & TextBox_SupportAnsprechperson.Text & vbNewLine)

                    RichTextBox_SupportKommentar.AppendText("EMail: " & TextBox_SupportAlternativeEmail.Text & vbNewLine)

                    RichTextBox_SupportKommentar.AppendText("Telefon: " & TextBox_SupportAlternativeTelefon.Text & vbNewLine)

                    RichTextBox_SupportKommentar.AppendText("TeamviewerID: " & TextBox_SupportAlternativTeamviewerID.Text & vbNewLine)


                    ' Only a non-empty password is encrypted; Encrypt("") would still give a
                    ' 24-character Base64 block, which would look like a password.
                    If TextBox_SupportAlternativTeamviewerPW.Text.Length > 0 Then
                        RichTextBox_SupportKommentar.AppendText("TeamviewerPW: " & Encrypt(TextBox_SupportAlternativTeamviewerPW.Text) & vbNewLine)
                    Else
                        RichTextBox_SupportKommentar.AppendText("TeamviewerPW: " & vbNewLine)
                    End If


                    RichTextBox_SupportKommentar.AppendText("Erreichbar: " & TextBox_SupportErreichbar.Text & vbNewLine)

                    RichTextBox_SupportKommentar.AppendText(vbNewLine & "Priority: " & Priority & vbNewLine)

                    RichTextBox_SupportKommentar.AppendText("Betreff: " & TextBox_SupportBetreff.Text & vbNewLine)
                    RichTextBox_SupportKommentar.AppendText(vbNewLine & "==============TYP==============" & vbNewLine)

                    For Each it In CheckedListBox_SupportArt.CheckedItems
                        RichTextBox_SupportKommentar.AppendText(it.ToString() & vbNewLine)
                    Next

                    For Each it In CheckedListBox_SupportArtZentrale.CheckedItems
                        RichTextBox_SupportKommentar.AppendText(it.ToString() & vbNewLine)
                    Next

                    RichTextBox_SupportKommentar.AppendText(vbNewLine & "=========Bereits Kontrolliert=========" & vbNewLine)
                    For Each it In CheckedListBox_SupportBereitsKontrolliert.CheckedItems
                        RichTextBox_SupportKommentar.AppendText(it.ToString() & vbNewLine)
                    Next

                    RichTextBox_SupportKommentar.AppendText(vbNewLine & "============Kommentar===========" & vbNewLine)
                    ' Puts back what Cut took above, so the RTF ends with the original comment and
                    ' any embedded images.
                    RichTextBox_SupportKommentar.Paste()

                    ' An image in RTF is written as a \pict group. The mail body below is plain
                    ' Text, which drops images, so a notice points the reader to the attached RTF.
                    If RichTextBox_SupportKommentar.Rtf.Contains("{\pict\") = True Then
                        strTicketMailBody = RichTextBox_SupportKommentar.Text & vbNewLine & "#############################" & vbNewLine & "ACHTUNG SUPPORT ANFRAGE ENTHÄlT BILDER - SIEHE ANHANG" & vbNewLine & "#############################"
                    Else
                        strTicketMailBody = RichTextBox_SupportKommentar.Text
                    End If

                Catch ex As Exception

                    MsgBox(ex.Message)
                    ' On failure nothing is saved, sent or reset, so the request does not go out as
                    ' an empty mail and the form keeps what it holds.
                    My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\" & "LANDANIX-CH-Taskbar" & "-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[TicketTyp] " & vbNewLine & ex.Message & vbNewLine & "[/TicketTyp]" & vbNewLine, True)
                    Timer_SupportSend.Interval = 3000
                    Timer_SupportSend.Start()
                    Exit Sub

                End Try

                'RichtText speichern
                Dim strCreateTicketDate As String = Date.Now.ToString("yyyyMMdd") & "_" & Date.Now.ToString("HHmmss")

                ' The stamp is eight date digits, an underscore and six time digits, so tickets
                ' sort by time and names clash only within the same second. A failed save is only
                ' logged; the mail step below still runs.
                Try

                    If Not Exists(appPath & "\LANDANIX-CH-Taskbar\Ticket\") Then
                        CreateDirectory(appPath & "\LANDANIX-CH-Taskbar\Ticket")
                    End If

                    strTicketName = "Ticket_" & strCreateTicketDate & ".rtf"
                    RichTextBox_SupportKommentar.SaveFile(appPath & "\LANDANIX-CH-Taskbar\Ticket\" & strTicketName)

                    ' LogTicketNr keeps the stamp of the first attempt until a successful send
                    ' clears it at the end, so a retry after a failed send reports the same ticket
                    ' number to the server while the RTF file gets a new name.
                    If LogTicketNr = "" Then
                        LogTicketNr = strCreateTicketDate
                    End If

                Catch ex As Exception

                    My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\" & "LANDANIX-CH-Taskbar" & "-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[CreateTicket] " & vbNewLine & ex.Message & vbNewLine & "[/CreateTicket]" & vbNewLine, True)

                End Try


                'Enviar Mail
                '-----------

                '#########MAIL SERRVER SETUP ##############
                Dim strMailHost As String = ""
                ' Port 25 without SSL and an empty host are what remains when none of the three
                ' mail setups is checked; the checkbox handlers at the end keep one of them
                ' selected.
                Dim intMailPort As Integer = 25
                Dim blnMailSSL As Boolean = False

                Dim strMailUser As String = ""
                Dim strMailPASS As String = ""

                Dim strMailFrom As String = ""

                '============GOOGLE MAIL SETUP===============
                If CheckBox_MailGoogle.Checked = True Then
                    ' Gmail preset: port 587 with SSL, which the Connect below turns into
                    ' STARTTLS.
                    strMailHost = "smtp.gmail.com"
                    intMailPort = 587
                    blnMailSSL = True

                    strMailUser = "noreply.sender@mail.example"
                    strMailPASS = "<GMAIL_SMTP_PASSWORD>"

                    strMailFrom = "noreply.sender@mail.example"
                End If
                '============TEAMWOX MAIL SETUP===============
                If CheckBox_MailTeamwox.Checked = True Then
                    ' Office 365 preset, also port 587 with STARTTLS.
                    strMailHost = "smtp.office365.com"
                    intMailPort = 587
                    blnMailSSL = True

                    strMailUser = "helpdesk@support.example"
                    strMailPASS = "<OFFICE365_SMTP_PASSWORD>"

                    strMailFrom = "helpdesk@support.example"
                End If

                Try
                    ' The own setup is read inside the Try, so a bad port or SSL value lands in
                    ' the send Catch instead of stopping the handler.
                    If CheckBox_MailOwn.Checked = True Then
                        strMailHost = TextBox_MailHost.Text
                        ' Implicit conversions. The port text must be numeric and the SSL combo
                        ' text must read True or False; otherwise the Catch below logs it and the
                        ' ticket counts as not sent.
                        intMailPort = TextBox_MailPort.Text
                        blnMailSSL = ComboBox_MailSSL.Text

                        strMailUser = TextBox_MailUser.Text
                        strMailPASS = TextBox_MailPASS.Text

                        strMailFrom = TextBox_MailFrom.Text

                    End If

                    Dim newMail As New MimeMessage

                    ' MailboxAddress.Parse throws on an address it cannot read, so an invalid
                    ' email from the form stops the send here and is logged; the red mark of the
                    ' Leave check does not block sending by itself.
                    newMail.ReplyTo.Add(MailboxAddress.Parse(TextBox_SupportAlternativeEmail.Text))
                    newMail.Cc.Add(MailboxAddress.Parse(TextBox_SupportAlternativeEmail.Text))


                    newMail.From.Add(MailboxAddress.Parse(strMailFrom))

                    newMail.To.Add(MailboxAddress.Parse("helpdesk@support.example"))

                    ' Subject layout, e.g. Priority 2, licence 1234 and subject "Printer" give
                    ' "Supportanfrage(2)[1234]<Printer>".
                    newMail.Subject = "Supportanfrage(" & Priority & ")[" & strLic & "]<" & TextBox_SupportBetreff.Text & ">"

                    Dim bodybuilder As New BodyBuilder

                    bodybuilder.TextBody = strTicketMailBody
                    ' The saved RTF is always attached, since the text body cannot carry its
                    ' images.
                    bodybuilder.Attachments.Add(appPath & "\LANDANIX-CH-Taskbar\Ticket\" & strTicketName)

                    ' Attachments are gathered in a folder named like the ticket, zipped to
                    ' Ticket_<stamp>.zip beside the RTF, and the folder is deleted, so only the
                    ' zip remains and one attachment carries all files.
                    If ListBox_SupportAttachemnts.Items.Count > 0 Then

                        Dim strAnyName As String = "Ticket_" & strCreateTicketDate
                        CreateDirectory(appPath & "\LANDANIX-CH-Taskbar\Ticket\" & strAnyName)

                        For Each objFile In ListBox_SupportAttachemnts.Items
                            ' Each list item is a full file path; only its file name is kept
                            ' inside the folder.
                            FileCopy(objFile, appPath & "\LANDANIX-CH-Taskbar\Ticket\" & strAnyName & "\" & Path.GetFileName(objFile))
                        Next

                        ' CreateFromDirectory throws when the zip already exists, which the send
                        ' Catch then reports.
                        ZipFile.CreateFromDirectory(appPath & "\LANDANIX-CH-Taskbar\Ticket\" & strAnyName & "\", appPath & "\LANDANIX-CH-Taskbar\Ticket\" & strAnyName & ".zip")
                        ' Deleted only after zipping; the zip stays in the Ticket folder after the
                        ' mail is sent.
                        Directory.Delete(appPath & "\LANDANIX-CH-Taskbar\Ticket\" & strAnyName & "\", True)

                        bodybuilder.Attachments.Add(appPath & "\LANDANIX-CH-Taskbar\Ticket\" & strAnyName & ".zip")

                    End If

                    newMail.Body = bodybuilder.ToMessageBody

                    ' SSL True asks for STARTTLS, or for TLS from the start on port 465 (implicit
                    ' SSL); False sends without encryption. Using closes the connection also when
                    ' a step throws.
                    Using client As New SmtpClient
                        client.Connect(strMailHost, intMailPort, If(blnMailSSL, If(intMailPort = 465, SecureSocketOptions.SslOnConnect, SecureSocketOptions.StartTls), SecureSocketOptions.None))
                        client.Authenticate(strMailUser, strMailPASS)
                        client.Send(newMail)
                        client.Disconnect(True)
                    End Using

                    'Mail versenden
                    TextBox_SupportStatus.BackColor = Color.LightGreen
                    TextBox_SupportStatus.Update()

                    If CheckBox_Franzoesisch.Checked = True Then
                        MsgBox("La demande de support a été envoyée")
                        TextBox_SupportStatus.Text = "L'enquête a été envoyée"
                    End If
                    If CheckBox_Deutsch.Checked = True Then
                        MsgBox("Support Anfrage wurde verschickt")
                        TextBox_SupportStatus.Text = "Anfrage wurde verschickt"
                    End If
                    Timer_SupportSend.Interval = 3000
                    Timer_SupportSend.Start()

                    My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\" & "LANDANIX-CH-Taskbar" & "-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[TicketSend] " & strTicketName & " (" & Priority & ")[" & strLic & "]<" & TextBox_SupportBetreff.Text & "> [/TicketSend]" & vbNewLine, True)

                    ' Read by the server log below, which still reads the sent ticket's fields; the
                    ' form is reset after it.
                    blnLogSendTicket = True
                Catch ex As Exception
                    blnLogSendTicket = False
                    MsgBox(ex.Message)
                    My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\" & "LANDANIX-CH-Taskbar" & "-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[SendTicket] " & vbNewLine & ex.Message & vbNewLine & "[/SendTicket]" & vbNewLine, True)
                End Try

            End If


            'LOG per Serveer
            Try


                ' The server line has fields in a fixed order separated by ";": ticket number,
                ' licence, firm, contact, email, phone, TeamviewerID, encrypted password,
                ' reachability, priority, subject, types, checked items, comment, send result. The
                ' server side reads them by position, so the order must not change.
                Dim strLogINFO1 As String = ""
                strLogINFO1 = strLogINFO1 & LogTicketNr & ";"
                strLogINFO1 = strLogINFO1 & TextBox_SupportAlternativLic.Text & ";"
                strLogINFO1 = strLogINFO1 & TextBox_SupportAlternativFiliale.Text & ";"
                strLogINFO1 = strLogINFO1 & TextBox_SupportAnsprechperson.Text & ";"
                strLogINFO1 = strLogINFO1 & TextBox_SupportAlternativeEmail.Text & ";"
                strLogINFO1 = strLogINFO1 & TextBox_SupportAlternativeTelefon.Text & ";"
                strLogINFO1 = strLogINFO1 & TextBox_SupportAlternativTeamviewerID.Text & ";"

                If TextBox_SupportAlternativTeamviewerPW.Text.Length > 0 Then
                    strLogINFO1 = strLogINFO1 & Encrypt(TextBox_SupportAlternativTeamviewerPW.Text) & ";"
                Else
                    strLogINFO1 = strLogINFO1 & ";"
                End If

                strLogINFO1 = strLogINFO1 & TextBox_SupportErreichbar.Text & ";"
                strLogINFO1 = strLogINFO1 & Priority & ";"
                strLogINFO1 = strLogINFO1 & TextBox_SupportBetreff.Text & ";"


                Dim strSupportTyp As String = ""
                ' Each checked item is followed by "//", e.g. "Net" and "Mail" give
                ' "Net//Mail//;", and none checked gives an empty field.
                For Each it In CheckedListBox_SupportArt.CheckedItems
                    strSupportTyp = strSupportTyp & it.ToString() & "//"
                Next
                For Each it In CheckedListBox_SupportArtZentrale.CheckedItems
                    strSupportTyp = strSupportTyp & it.ToString() & "//"
                Next

                strLogINFO1 = strLogINFO1 & strSupportTyp & ";"

                Dim strKontrolliert As String = ""
                For Each it In CheckedListBox_SupportBereitsKontrolliert.CheckedItems
                    strKontrolliert = strKontrolliert & it.ToString() & "//"
                Next

                strLogINFO1 = strLogINFO1 & strKontrolliert & ";"
                strLogINFO1 = strLogINFO1 & strTelefonKommentar & ";"
                ' The last field is "True" or "False" from the send step and has no trailing ";".
                ' It also runs when the send failed, so failed requests are reported too.
                strLogINFO1 = strLogINFO1 & blnLogSendTicket.ToString

                ' Removing line feeds keeps the record in one line; the carriage returns of
                ' vbNewLine remain and are encoded with the rest.
                strLogINFO1 = strLogINFO1.Replace(vbLf, "")

                ' EscapeDataString encodes the whole record, so ";", "/" and spaces travel as one
                ' info value in the query; the response is not read.
                web.DownloadString(ServerURL & "LOG/" & "LOG_Ticket.php" & "?info=" & Uri.EscapeDataString(strLogINFO1))
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\" & "LANDANIX-CH-Taskbar" & "-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[TicketSendLog] " & "TRUE [/TicketSend]" & vbNewLine, True)

            Catch ex As Exception
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\" & "LANDANIX-CH-Taskbar" & "-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[SendTicketLog] " & vbNewLine & ex.Message & vbNewLine & "[/SendTicketLog]" & vbNewLine, True)
            End Try

            'Zurücksetzten, once the sent ticket is reported
            If blnLogSendTicket = True Then
                ' Reset runs only after a successful send, so after a failure the user can press
                ' Send again with everything still in place. The Alternativ contact fields stay,
                ' since they are copied from CFG.
                RichTextBox_SupportKommentar.Clear()
                ListBox_SupportAttachemnts.Items.Clear()

                For i = 0 To CheckedListBox_SupportArt.Items.Count - 1
                    CheckedListBox_SupportArt.SetItemChecked(i, False)
                Next
                For i = 0 To CheckedListBox_SupportArtZentrale.Items.Count - 1
                    CheckedListBox_SupportArtZentrale.SetItemChecked(i, False)
                Next
                For i = 0 To CheckedListBox_SupportBereitsKontrolliert.Items.Count - 1
                    CheckedListBox_SupportBereitsKontrolliert.SetItemChecked(i, False)
                Next

                TextBox_SupportAnsprechperson.Clear()
                TextBox_SupportErreichbar.Clear()
                TextBox_SupportBetreff.Clear()

                ' Cleared so the next request starts a new ticket number at its first save.
                LogTicketNr = ""
            End If


        Else

            'Kein Internet!
            TextBox_SupportStatus.Visible = True
            TextBox_SupportStatus.BackColor = Color.Red
            If CheckBox_Franzoesisch.Checked = True Then
                MsgBox("S'il vous plaît vérifier votre connexion internet")
                TextBox_SupportStatus.Text = "pas d'internet"
            End If
            If CheckBox_Deutsch.Checked = True Then
                MsgBox("Bitte überprüfen Sie ihre Internetverbindung")
                TextBox_SupportStatus.Text = "Kein Internet"
            End If
            TextBox_SupportStatus.Update()
            ' This status stays longer, 9 seconds, than the 3 seconds of the other outcomes.
            Timer_SupportSend.Interval = 9000
            Timer_SupportSend.Start()

        End If

    End Sub

    ''' <summary>
    ''' The internet warning shows on every tab change. On the SUPPORT tab it checks the CFG contact
    ''' fields, sends the user to CFG when any is empty, and then copies licence and CFG data into
    ''' the per-ticket fields in any case, overwriting what was typed there earlier.
    ''' </summary>
    Private Sub Tab_Main_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Tab_Main.SelectedIndexChanged

        'CheckInternet
        If TestInternetConnection() = False Then
            'Meldung fehlendes Internet
            If CheckBox_Franzoesisch.Checked = True Then
                MsgBox("S'il vous plaît vérifier votre connexion internet")
            End If
            If CheckBox_Deutsch.Checked = True Then
                MsgBox("Bitte überprüfen Sie ihre Internetverbindung")
            End If
        End If

        'Support info übergeben
        If Tab_Main.SelectedTab.Text = "SUPPORT" Then

            'check Standartdaten
            If CheckBox_Franzoesisch.Checked = True Then
                Dim strStandardError As String = ""

                If TextBox_SupportFirma.Text = "" Then
                    strStandardError = strStandardError & "(Société / Branche)"
                End If
                If TextBox_SupportEMail.Text = "" Then
                    strStandardError = strStandardError & "(EMail)"
                End If
                If TextBox_SupportTelefon.Text = "" Then
                    strStandardError = strStandardError & "(Téléphone)"
                End If
                If TextBox_SupportTeamviewerID.Text = "" Then
                    strStandardError = strStandardError & "(Teamviewer ID)"
                End If

                If strStandardError <> "" Then
                    MsgBox("Veuillez remplir vos informations de contact standard sous CFG, de sorte qu'il sera automatiquement inclus dans chaque demande de soutien. Il manque: " & strStandardError)
                    ' SelectTab raises this event again for the CFG tab, which shows the internet
                    ' warning a second time when offline; the copy below still runs afterwards.
                    Tab_Main.SelectTab(Tab_CFG)
                End If

            End If


            If CheckBox_Deutsch.Checked = True Then
                Dim strStandardError As String = ""

                If TextBox_SupportFirma.Text = "" Then
                    strStandardError = strStandardError & "(Firma/Filiale)"
                End If
                If TextBox_SupportEMail.Text = "" Then
                    strStandardError = strStandardError & "(EMail)"
                End If
                If TextBox_SupportTelefon.Text = "" Then
                    strStandardError = strStandardError & "(Telefon)"
                End If
                If TextBox_SupportTeamviewerID.Text = "" Then
                    strStandardError = strStandardError & "(Teamviewer ID)"
                End If

                If strStandardError <> "" Then
                    MsgBox("Bitte füllen Sie unter CFG Ihre Standard Kontaktdaten einmal aus - damit diese bei jeder Supportanfrage Automatisch mit übernommen werden. Es fehlen: " & strStandardError)
                    Tab_Main.SelectTab(Tab_CFG)
                End If

            End If


            'REGEX LIZENZ
            Dim sLicMatch As Match = Regex.Match(Label_GetLic.Text, "-(.*?)-")
            ' Same hyphen rule as in the send handler, so the licence shown and the one in the
            ' mail subject match.
            Dim strLic As String = sLicMatch.Groups(1).Value

            ' Runs on each visit to the tab, so edits to these fields last only until the next tab
            ' change.
            TextBox_SupportAlternativLic.Text = strLic
            TextBox_SupportAlternativFiliale.Text = TextBox_SupportFirma.Text
            TextBox_SupportAlternativeEmail.Text = TextBox_SupportEMail.Text
            TextBox_SupportAlternativeTelefon.Text = TextBox_SupportTelefon.Text
            TextBox_SupportAlternativTeamviewerID.Text = TextBox_SupportTeamviewerID.Text
            TextBox_SupportAlternativTeamviewerPW.Text = TextBox_SupportTeamviewerPW.Text

            ' The second type list is shown only with this CFG option; hidden items that are still
            ' checked count in the send validation and appear in the ticket.
            If TaskbarSupportZentale_CheckBox.Checked = True Then
                CheckedListBox_SupportArtZentrale.Visible = True
                Label_SupportArtZentrale.Visible = True
            Else
                CheckedListBox_SupportArtZentrale.Visible = False
                Label_SupportArtZentrale.Visible = False
            End If

        End If

    End Sub

    ''' <summary>
    ''' With nothing selected SelectedItem is Nothing and Remove leaves the list as it is.
    ''' </summary>
    Private Sub Button_SupportAngangDelete_Click(sender As Object, e As EventArgs) Handles Button_SupportAngangDelete.Click

        ListBox_SupportAttachemnts.Items.Remove(ListBox_SupportAttachemnts.SelectedItem)

    End Sub

    ''' <summary>
    ''' Spaces are removed and the address is checked on leaving the box; a failure only colours it
    ''' red and warns, nothing is blocked.
    ''' </summary>
    Private Sub TextBox_SupportAlternativeEmail_Leave(sender As Object, e As EventArgs) Handles TextBox_SupportAlternativeEmail.Leave

        'CheckEmail
        Try
            TextBox_SupportAlternativeEmail.Text = TextBox_SupportAlternativeEmail.Text.Replace(" ", "")

            Dim pattern As String = "^[a-zA-Z][\w\.-]*[a-zA-Z0-9]@[a-zA-Z0-9][\w\.-]*[a-zA-Z0-9]\.[a-zA-Z][a-zA-Z\.]*[a-zA-Z]$"
            Dim mailMatch As Match = Regex.Match(TextBox_SupportAlternativeEmail.Text, pattern)

            If mailMatch.Success Then
                TextBox_SupportAlternativeEmail.BackColor = Color.White
            Else
                TextBox_SupportAlternativeEmail.BackColor = Color.Red
                If CheckBox_Franzoesisch.Checked = True Then
                    MsgBox("Veuillez entrer une adresse e-mail valide")
                End If
                If CheckBox_Deutsch.Checked = True Then
                    MsgBox("Bitte geben Sie eine Gültige E-Mai Addresse ein")
                End If

            End If

        Catch ex As Exception

            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\" & "LANDANIX-CH-Taskbar" & "-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[ValidEmail] " & vbNewLine & ex.Message & vbNewLine & "[/ValidEMail]" & vbNewLine, True)

        End Try

    End Sub

    ''' <summary>
    ''' Same check for the standard CFG address, which Tab_Main_SelectedIndexChanged copies into the
    ''' ticket email field.
    ''' </summary>
    Private Sub TextBox_SupportEmail_Leave(sender As Object, e As EventArgs) Handles TextBox_SupportEMail.Leave

        'CheckEmail
        Try
            TextBox_SupportEMail.Text = TextBox_SupportEMail.Text.Replace(" ", "")

            Dim pattern As String = "^[a-zA-Z][\w\.-]*[a-zA-Z0-9]@[a-zA-Z0-9][\w\.-]*[a-zA-Z0-9]\.[a-zA-Z][a-zA-Z\.]*[a-zA-Z]$"
            Dim mailMatch As Match = Regex.Match(TextBox_SupportEMail.Text, pattern)

            If mailMatch.Success Then
                TextBox_SupportEMail.BackColor = Color.White
            Else
                TextBox_SupportEMail.BackColor = Color.Red
                If CheckBox_Franzoesisch.Checked = True Then
                    MsgBox("Veuillez entrer une adresse e-mail valide")
                End If
                If CheckBox_Deutsch.Checked = True Then
                    MsgBox("Bitte geben Sie eine Gültige E-Mai Addresse ein")
                End If


            End If

        Catch ex As Exception

            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\" & "LANDANIX-CH-Taskbar" & "-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[ValidEmail] " & vbNewLine & ex.Message & vbNewLine & "[/ValidEMail]" & vbNewLine, True)

        End Try

    End Sub

    ''' <summary>
    ''' Runs once after the interval set by the send handler, hiding the status box and restoring
    ''' its placeholder text.
    ''' </summary>
    Private Sub Timer_SupportSend_Tick(sender As Object, e As EventArgs) Handles Timer_SupportSend.Tick

        TextBox_SupportStatus.BackColor = Color.White
        TextBox_SupportStatus.Text = "Status Anzeige"
        TextBox_SupportStatus.Visible = False

        ' Stopping here makes each Start show one reset, not a repeating one.
        Timer_SupportSend.Stop()

    End Sub

    ''' <summary>
    ''' The key of Encrypt and Decrypt. What was stored or sent with it reads back only with the
    ''' same key.
    ''' </summary>
    Private Const CryptKey As String = "LANDANIX-CH-Taskbar"

    ''' <summary>
    ''' Key and IV are both derived from CryptKey, so every call gives the same setup and Decrypt
    ''' reverses Encrypt across runs and machines. Aes.Create uses CBC with PKCS7 padding by
    ''' default.
    ''' </summary>
    Private Function CryptAlgorithm() As Aes
        Dim algorithm As Aes = Aes.Create()
        Using sha As SHA256 = SHA256.Create(), md5Hash As MD5 = MD5.Create()
            ' SHA-256 gives 32 bytes, so AES runs with a 256-bit key.
            algorithm.Key = sha.ComputeHash(System.Text.Encoding.UTF8.GetBytes(CryptKey))
            ' MD5 gives 16 bytes, the AES block size the IV must have.
            algorithm.IV = md5Hash.ComputeHash(System.Text.Encoding.UTF8.GetBytes(CryptKey))
        End Using
        Return algorithm
    End Function

    ''' <summary>
    ''' AES over the UTF-8 text, written as Base64, so it fits in the CFG and in a ticket.
    ''' </summary>
    Private Function Encrypt(text As String) As String
        ' The caller disposes nothing; Using frees the AES object made by CryptAlgorithm.
        Using algorithm As Aes = CryptAlgorithm()
            Dim data As Byte() = System.Text.Encoding.UTF8.GetBytes(text)
            ' PKCS7 pads to whole 16-byte blocks, so a 5-character ASCII text gives 16 bytes and
            ' 24 Base64 characters, and a 16-character one gives 32 bytes and 44 characters.
            Return Convert.ToBase64String(algorithm.CreateEncryptor().TransformFinalBlock(data, 0, data.Length))
        End Using
    End Function

    ''' <summary>
    ''' The reverse of Encrypt. An empty text stays empty; a text that Encrypt did not make is
    ''' logged and gives "".
    ''' </summary>
    Private Function Decrypt(text As String) As String
        ' Handled first because the send handler writes an empty field for an empty password, and
        ' that must give "" without an error in the log.
        If text = "" Then Return ""
        Try
            Using algorithm As Aes = CryptAlgorithm()
                Dim data As Byte() = Convert.FromBase64String(text)
                Return System.Text.Encoding.UTF8.GetString(algorithm.CreateDecryptor().TransformFinalBlock(data, 0, data.Length))
            End Using
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\" & "LANDANIX-CH-Taskbar" & "-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[Decrypt] " & vbNewLine & ex.Message & vbNewLine & "[/Decrypt]" & vbNewLine, True)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' TOOLS: the encrypted password (such as the TeamViewer password of a ticket) as plain text.
    ''' </summary>
    Private Sub Button_Decrypt_Click(sender As Object, e As EventArgs) Handles Button_Decrypt.Click
        TextBox_Decrypt.Text = Decrypt(TextBox_Encrypt.Text)
    End Sub

    ''' <summary>
    ''' The reverse of the button above: plain text in TextBox_Decrypt becomes Base64 in
    ''' TextBox_Encrypt, so both boxes can be checked against each other.
    ''' </summary>
    Private Sub Button_Encrypt_Click(sender As Object, e As EventArgs) Handles Button_Encrypt.Click
        TextBox_Encrypt.Text = Encrypt(TextBox_Decrypt.Text)
    End Sub

    ''' <summary>
    ''' The three mail handlers share one rule: checking one unchecks the other two, and unchecking
    ''' the last checked one checks it again. Setting the others False re-enters their handlers,
    ''' which do nothing while this one is checked.
    ''' </summary>
    Private Sub CheckBox_MailTeamwox_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_MailTeamwox.CheckedChanged

        If CheckBox_MailTeamwox.Checked = True Then
            CheckBox_MailGoogle.Checked = False
            CheckBox_MailOwn.Checked = False
        Else
            ' The first condition is always true in this branch; the test comes down to whether
            ' the other two are unchecked as well.
            If CheckBox_MailTeamwox.Checked = False And CheckBox_MailGoogle.Checked = False And CheckBox_MailOwn.Checked = False Then
                CheckBox_MailTeamwox.Checked = True
            End If
        End If

    End Sub

    Private Sub CheckBox_MailGoogle_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_MailGoogle.CheckedChanged

        If CheckBox_MailGoogle.Checked = True Then
            CheckBox_MailTeamwox.Checked = False
            CheckBox_MailOwn.Checked = False
        Else
            If CheckBox_MailTeamwox.Checked = False And CheckBox_MailGoogle.Checked = False And CheckBox_MailOwn.Checked = False Then
                CheckBox_MailGoogle.Checked = True
            End If
        End If

    End Sub

    Private Sub CheckBoxMailOwn_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_MailOwn.CheckedChanged

        If CheckBox_MailOwn.Checked = True Then
            CheckBox_MailTeamwox.Checked = False
            CheckBox_MailGoogle.Checked = False
        Else
            If CheckBox_MailTeamwox.Checked = False And CheckBox_MailGoogle.Checked = False And CheckBox_MailOwn.Checked = False Then
                CheckBox_MailOwn.Checked = True
            End If
        End If

    End Sub


End Class
