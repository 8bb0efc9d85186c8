Imports System.ComponentModel
Imports System.IO
Imports System.Text.RegularExpressions

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Closing asks for confirmation through up to two Yes/No prompts and cancels the close on any
    ''' No. The prompt text comes from whichever language box is checked; German is checked second,
    ''' so it wins if both are checked. Each accepted step appends a tagged line to the log in the
    ''' app's subfolder.
    ''' </summary>
    Private Sub Form1_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing

        Dim TextInput As String = ""
        Dim value As Integer = 0

        ' value adds both checked-item counts and the comment length, so any non-zero total means
        ' a support request was started. For example, one checked support type plus a 12-character
        ' comment gives 13, which triggers the unsent-ticket warning.
        value = CheckedListBox_SupportArt.CheckedItems.Count
        value = value + CheckedListBox_SupportArtZentrale.CheckedItems.Count
        value = value + RichTextBox_SupportKommentar.Text.Length

        ' With auto-backup on, the backup warning comes first and the ticket warning is only asked
        ' after a Yes to it, so a No at either prompt keeps the form open.
        If AutoSave_CheckBox.Checked Then

            If CheckBox_Franzoesisch.Checked Then TextInput = "Vraiment fermer l'application ? - Les sauvegardes automatiques ne fonctionnent plus!"
            If CheckBox_Deutsch.Checked Then TextInput = "Anwendung wirklich beenden? - Automatische Backups werden nicht mehr Ausgeführt!"

            If MsgBox(TextInput, MsgBoxStyle.YesNo) = vbNo Then

                ' Setting Cancel here stops the form from closing, and the later ticket prompt is
                ' skipped because it sits in the Else branch.
                e.Cancel = True
            Else
                ' The "/" in the custom date format is the culture's date separator, so on a
                ' culture that uses dots the stamp shows dots instead of slashes. The final True
                ' appends to the log instead of overwriting it.
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[BeendenBackup]" & " " & "TRUE" & " " & "[/BeendenBackup]" & vbCrLf, True)

                If value > 0 Then

                    If CheckBox_Franzoesisch.Checked Then TextInput = "Vraiment fermer l'application? - Vous avez commencé à remplir un ticket d’assistance, qui n’a pas encore été envoyé!"
                    If CheckBox_Deutsch.Checked Then TextInput = "Anwendung wirklich beenden? - Sie haben noch begonnen ein Supportticket auszufüllen, welches noch nicht versendet wurde!"

                    If MsgBox(TextInput, MsgBoxStyle.YesNo) = vbNo Then

                        e.Cancel = True
                    Else
                        ' This line is only reached after two Yes answers, so a log holding both
                        ' BeendenBackup and BeendenTicket lines records that the user confirmed
                        ' both warnings.
                        My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[BeendenTicket]" & " " & "TRUE" & " " & "[/BeendenTicket]" & vbCrLf, True)

                    End If
                End If
            End If
        Else

            ' Without auto-backup there is only one prompt: the ticket warning if anything was
            ' entered, otherwise a plain exit confirmation.
            If value > 0 Then

                If CheckBox_Franzoesisch.Checked Then TextInput = "Arrête vraiment l'application? - Vous avez commencé à remplir un ticket d’assistance, qui n’a pas encore été envoyé!"
                If CheckBox_Deutsch.Checked Then TextInput = "Anwendung wirklich beenden? - Sie haben noch begonnen ein Supportticket auszufüllen, welches noch nicht versendet wurde!"

                If MsgBox(TextInput, MsgBoxStyle.YesNo) = vbNo Then
                    e.Cancel = True
                Else
                    My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[BeendenTicket]" & " " & "TRUE" & " " & "[/BeendenTicket]" & vbCrLf, True)
                End If
            Else
                If CheckBox_Franzoesisch.Checked Then TextInput = "Arrêtez l'application vraiment?"
                If CheckBox_Deutsch.Checked Then TextInput = "Anwendung wirklich beenden?"

                If MsgBox(TextInput, MsgBoxStyle.YesNo) = vbNo Then
                    e.Cancel = True
                Else
                    ' This tag differs from the ticket case, so the log shows whether the close
                    ' happened with or without a started request.
                    My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[Beenden]" & " " & "TRUE" & ": " & " " & "[/Beenden]" & vbCrLf, True)
                End If
            End If
        End If

        ' The closing banner is written only when no branch set Cancel, so a declined close leaves
        ' no end marker in the log.
        If e.Cancel = False Then My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", "========================" & DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "LANDANIX-CH-Taskbar Closed========================" & vbCrLf, True)

    End Sub

    ''' <summary>
    ''' Resolves assemblies the runtime can't find by itself; Form1_Load registers it. Only the
    ''' simple name is compared: for a request like "MailKit, Version=..., Culture=neutral,
    ''' PublicKeyToken=...", the text before the first comma plus ".dll" gives "MailKit.dll", which
    ''' is matched against the file names in the DLL folder, so version and key are ignored. When no
    ''' file matches, Nothing is returned and the load failure is left to the runtime.
    ''' </summary>
    Public Shared Function CurrentDomain_AssemblyResolve(sender As Object, args As ResolveEventArgs) As System.Reflection.Assembly
        Dim assemblyToResolve As String = args.Name 'The string of the assembly to be resolved

        ' The folder beside the exe that Form1_Load fills, whatever the working directory is.
        For Each dll As FileInfo In New DirectoryInfo(appPath & "\LANDANIX-CH-Taskbar\DLL").GetFiles()

            ' This is ordinal, case-sensitive string equality, so a file named "mailkit.dll" would
            ' not match a request for "MailKit".
            If dll.Name = assemblyToResolve.Split(","c)(0) & ".dll" Then

                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[AssemblyLoad]" & " " & dll.FullName & " " & "[/AssemblyLoad]" & vbCrLf, True)
                ' LoadFrom loads the assembly from that exact path. The log line before it records
                ' which file satisfied the request.
                Return System.Reflection.Assembly.LoadFrom(dll.FullName)

            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Startup runs in a fixed order: ensure the log folder, hook assembly resolution, fetch
    ''' missing libraries, check connectivity, read the server's URL list, load or create the
    ''' configuration, then apply the chosen language. Every later step writes to the log inside
    ''' that folder, so the folder check has to come first.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The start banner is written only if the subfolder exists or could be created, because
        ' the log file lives inside it.
        If SubFolderSRCHTaskbarExists() = True Then My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", vbCrLf & "========================" & DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "Starting LANDANIX-CH-Taskbar" & "========================" & vbCrLf, True)

        'ASSEMBLY Section DLL
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CurrentDomain_AssemblyResolve

        ' The resolver is registered before the downloads. All the downloads share one Try, so the
        ' first failure skips the remaining files and the GET_DLL TRUE line, and the catch logs
        ' the exception message instead.
        Try
            ' The DLL folder has to exist both for the downloads below and for the resolver, which
            ' lists the files in this folder.
            If Not Directory.Exists(appPath & "\" & "LANDANIX-CH-Taskbar\DLL\") Then
                Directory.CreateDirectory(appPath & "\" & "LANDANIX-CH-Taskbar\DLL\")
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[CreateDirectorDLL]" & " " & "TRUE" & " " & "[/CreateDirectorDLL]" & vbCrLf, True)
            End If

            If Not File.Exists(appPath & "\LANDANIX-CH-Taskbar\DLL\License.txt") Then
                ' Each file is fetched only when it is missing, so an existing copy is never
                ' refreshed here. The arguments pass no credentials, show no progress UI, set a
                ' 10000 ms connection timeout and allow overwriting.
                My.Computer.Network.DownloadFile(ServerURL & "/DLL/License.txt", appPath & "\LANDANIX-CH-Taskbar\DLL\License.txt", Nothing, Nothing, False, 10000, True)
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[DownloadDLL]" & " " & "License.txt" & " " & "[/DownloadDLL]" & vbCrLf, True)
            End If

            If Not File.Exists(appPath & "\LANDANIX-CH-Taskbar\DLL\MailKit.dll") Then
                My.Computer.Network.DownloadFile(ServerURL & "/DLL/MailKit.dll", appPath & "\LANDANIX-CH-Taskbar\DLL\MailKit.dll", Nothing, Nothing, False, 10000, True)
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[DownloadDLL]" & " " & "MailKit.dll" & " " & "[/DownloadDLL]" & vbCrLf, True)
            End If

            If Not File.Exists(appPath & "\LANDANIX-CH-Taskbar\DLL\MimeKit.dll") Then
                My.Computer.Network.DownloadFile(ServerURL & "/DLL/MimeKit.dll", appPath & "\LANDANIX-CH-Taskbar\DLL\MimeKit.dll", Nothing, Nothing, False, 10000, True)
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[DownloadDLL]" & " " & "MimeKit.dll" & " " & "[/DownloadDLL]" & vbCrLf, True)
            End If

            If Not File.Exists(appPath & "\LANDANIX-CH-Taskbar\DLL\System.Buffers.dll") Then
                My.Computer.Network.DownloadFile(ServerURL & "/DLL/System.Buffers.dll", appPath & "\LANDANIX-CH-Taskbar\DLL\System.Buffers.dll", Nothing, Nothing, False, 10000, True)
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[DownloadDLL]" & " " & "System.Buffers.dll" & " " & "[/DownloadDLL]" & vbCrLf, True)
            End If

            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[GET_DLL]" & " " & "TRUE" & " " & "[/GET_DLL]" & vbCrLf, True)

        Catch ex As Exception
            ' The message is logged on its own lines between the tags, unlike the one-line success
            ' entries, so failures stand out when reading the log.
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbCrLf & "[GET_DLL]" & vbCrLf & ex.Message & vbCrLf & "[/GET_DLL]" & vbCrLf, True)
        End Try
        'ENDE ASSEMBLY Section DLL

        If TestInternetConnection() = False Then
            ' A failed connectivity check only shows a message. Loading continues, and the URL
            ' list download below falls back to defaults if it fails.
            If CheckBox_Franzoesisch.Checked Then MsgBox("S'il vous plaît vérifier votre connexion internet")
            If CheckBox_Deutsch.Checked Then MsgBox("Bitte überprüfen Sie ihre Internetverbindung")
        End If

        Try
            ' The list is tagged text with one element per key; for example,
            ' "<SUPPORT_DE>x</SUPPORT_DE>" yields "x" for URL_SUPPORT_DE.
            Dim str As String = web.DownloadString(ServerURL & "URL/URL_List.txt")

            ' \b stops a tag such as SUPPORT_DE from also matching a longer name like SUPPORT_DEX,
            ' [^>]* allows attributes, and the lazy group stops at the first closing tag. Because
            ' "." excludes newlines, a value must sit on one line. A missing tag gives an empty
            ' string rather than an exception, so only a failed download or other thrown error
            ' reaches the fallback.
            URL_SRD_SETUP = Regex.Match(str, "<SRD_SETUP\b[^>]*>(.*?)</SRD_SETUP>").Groups(1).Value
            URL_SRCH_TOOLS = Regex.Match(str, "<SRCH_TOOLS\b[^>]*>(.*?)</SRCH_TOOLS>").Groups(1).Value
            URL_SUPPORT_DE = Regex.Match(str, "<SUPPORT_DE\b[^>]*>(.*?)</SUPPORT_DE>").Groups(1).Value
            URL_SUPPORT_FR = Regex.Match(str, "<SUPPORT_FR\b[^>]*>(.*?)</SUPPORT_FR>").Groups(1).Value
            URL_BESTELLUNG_DE = Regex.Match(str, "<BESTELLUNG_DE\b[^>]*>(.*?)</BESTELLUNG_DE>").Groups(1).Value
            URL_BESTELLUNG_FR = Regex.Match(str, "<BESTELLUNG_FR\b[^>]*>(.*?)</BESTELLUNG_FR>").Groups(1).Value
            URL_FEATURE_DE = Regex.Match(str, "<FEATURE_DE\b[^>]*>(.*?)</FEATURE_DE>").Groups(1).Value
            URL_FEATURE_FR = Regex.Match(str, "<FEATURE_FR\b[^>]*>(.*?)</FEATURE_FR>").Groups(1).Value
            URL_KONTAKT_DE = Regex.Match(str, "<KONTAKT_DE\b[^>]*>(.*?)</KONTAKT_DE>").Groups(1).Value
            URL_KONTAKT_FR = Regex.Match(str, "<KONTAKT_FR\b[^>]*>(.*?)</KONTAKT_FR>").Groups(1).Value
            URL_ANLEITUNG_DE = Regex.Match(str, "<ANLEITUNG_DE\b[^>]*>(.*?)</ANLEITUNG_DE>").Groups(1).Value
            URL_ANLEITUNG_FR = Regex.Match(str, "<ANLEITUNG_FR\b[^>]*>(.*?)</ANLEITUNG_FR>").Groups(1).Value

        Catch ex As Exception

            ' Any exception in the Try resets all twelve addresses to the same fallback, so none
            ' is left empty or half-filled from a partly processed list.
            URL_SRD_SETUP = "https://vendor.example/"
            URL_SRCH_TOOLS = "https://vendor.example/"
            URL_SUPPORT_DE = "https://vendor.example/"
            URL_SUPPORT_FR = "https://vendor.example/"
            URL_BESTELLUNG_DE = "https://vendor.example/"
            URL_BESTELLUNG_FR = "https://vendor.example/"
            URL_FEATURE_DE = "https://vendor.example/"
            URL_FEATURE_FR = "https://vendor.example/"
            URL_KONTAKT_DE = "https://vendor.example/"
            URL_KONTAKT_FR = "https://vendor.example/"
            URL_ANLEITUNG_DE = "https://vendor.example/"
            URL_ANLEITUNG_FR = "https://vendor.example/"

            ' The fallback case is logged with the exception message, and that log entry is the
            ' only trace of it, since no message box is shown.
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbCrLf & "[URL_LIST]" & vbCrLf & ex.Message & vbCrLf & "[/URL_LIST]" & vbCrLf, True)

        End Try

        ' A missing config file means a first run: defaults are put in place and saved, then the
        ' normal load sequence follows. An existing file goes straight to loading.
        If Not File.Exists(appPath & "\" & "LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-CFG.txt") Then
            ' The result of CreateCFG is not checked, so Save_CFG runs even after CreateCFG has
            ' logged a failure.
            If CreateCFG() = True Then

            End If

            ' Saving right after the defaults are set means LoadCFG below finds an existing file.
            If Save_CFG() = True Then
                If LoadCFG() = True Then
                    ' Each step's Boolean result is ignored, so a False from one step does not
                    ' stop the next. The final Save_CFG stores the state after all of them have
                    ' run.
                    If GetLic() = True Then
                    End If
                    If GetPcName() = True Then
                    End If

                    If GetIp() = True Then
                    End If

                    If GetWinversion() = True Then
                    End If

                    If ProcessPriority() = True Then
                    End If

                    If Save_CFG() = True Then
                    End If

                End If
            End If
        Else
            ' This is the same sequence as the first-run path, without the creation and the
            ' initial save.
            If LoadCFG() = True Then
                If GetLic() = True Then
                End If
                If GetPcName() = True Then
                End If

                If GetIp() = True Then
                End If

                If GetWinversion() = True Then
                End If

                If ProcessPriority() = True Then
                End If

                If Save_CFG() = True Then
                End If

            End If
        End If

        ' AppStart is set only after configuration loading, just before the language texts are
        ' applied.
        AppStart = True
        Uebersetzung()

    End Sub

    ''' <summary>
    ''' Relabels the support form for the checked language by overwriting list items by index, so
    ''' the three lists must already hold at least 7, 8 and 7 items. A shorter list throws; the
    ''' catch then logs the message and returns False, and any texts set before the failure stay
    ''' changed. German runs second, so it wins if both boxes are checked.
    ''' </summary>
    Private Function Uebersetzung() As Boolean

        Try

            If CheckBox_Franzoesisch.Checked = True Then
                Label_SuportBereitsKontrolliert.Text = "Déjà vérifié:"

                ' Both language blocks write the same positions, so index n has to describe the
                ' same option in each language.
                CheckedListBox_SupportBereitsKontrolliert.Items(0) = "Redémarrage du PC"
                CheckedListBox_SupportBereitsKontrolliert.Items(1) = "Redémarrage des outils Périphériques"
                CheckedListBox_SupportBereitsKontrolliert.Items(2) = "Mises à jour Windows"
                CheckedListBox_SupportBereitsKontrolliert.Items(3) = "Câble / source de courant"
                CheckedListBox_SupportBereitsKontrolliert.Items(4) = "Paramètres antivirus"
                CheckedListBox_SupportBereitsKontrolliert.Items(5) = "Autorisations"
                CheckedListBox_SupportBereitsKontrolliert.Items(6) = "Démarré en tant qu’administrateur"

                Label_SupportArt.Text = "Quel aide de support avez-vous besoin:"

                CheckedListBox_SupportArt.Items(0) = "LANDANIX ne fonctionne plus"
                CheckedListBox_SupportArt.Items(1) = "LANDANIX ne fonctionne que partiellement"
                CheckedListBox_SupportArt.Items(2) = "Questions sur l’utilisation de LANDANIX"
                CheckedListBox_SupportArt.Items(3) = "Périphériques"
                CheckedListBox_SupportArt.Items(4) = "Évaluations (Reporter)"
                CheckedListBox_SupportArt.Items(5) = "L’ordinateur ne fonctionne plus"
                CheckedListBox_SupportArt.Items(6) = "L’ordinateur ne fonctionne que partiellement"
                CheckedListBox_SupportArt.Items(7) = "Installations"

                Label_SupportArtZentrale.Text = "Demande de support Central:"

                CheckedListBox_SupportArtZentrale.Items(0) = "Entrepôt central"
                CheckedListBox_SupportArtZentrale.Items(1) = "Evaluations (Basse)"
                CheckedListBox_SupportArtZentrale.Items(2) = "Evaluations (Moyenne)"
                CheckedListBox_SupportArtZentrale.Items(3) = "Évaluations (élevé)"
                CheckedListBox_SupportArtZentrale.Items(4) = "Projet (Basse)"
                CheckedListBox_SupportArtZentrale.Items(5) = "Projet (Moyenne)"
                CheckedListBox_SupportArtZentrale.Items(6) = "Projet (Urgente)"

                Label_DSGVO.Text = "Afin que les exigences de documentation de RGPD et le placement des commandes puissent " & vbCrLf &
                    "être satisfaites, nous avons besoin de votre part une demande clairement définie." & vbCrLf &
                    "Veuillez décrire votre demande assez détaillée que possible avec une commande clairement définie."

                Label_SupportBetreff.Text = "Sujet:"

                Label_SupportAttachments.Text = "Pièces jointes:"
                Button_SupportAttachments.Text = "Attacher un fichier"
                Button_SupportAngangDelete.Text = "Supprimer les pièces jointes marquées"

                Label_SupportAnsprechsperson.Text = "Personne de contact:"
                Label_Erreichbar.Text = "Meilleur disponible:"
                Label_SupportAlternativeTelefon.Text = "Téléphone:"
                Label_SupportAlternativFiliale.Text = "Société / Branche:"
                Label_SupportAlternativLic.Text = "Nombre du LIC:"
                Label_SupportAlternativTeamviewerPW.Text = "Teamviewer mot de passe:"

                Label_Firma.Text = "Société / Branche:"
                Label_Telefon.Text = "Téléphone:"
                Label_TeamviewerPW.Text = "Teamviewer mot de passe:"

                lblSupportanfrage.Text = "Demande de support"
                lblBestellung.Text = "Commandes d’achat"
                lblFeatureAnfrage.Text = "Demande developement"
                lblKontakt.Text = "Contact"
                lblAnleitung.Text = "Instructions"

                Button_SupportSend.Text = "Envoyer la demande"

                ' The applied language is logged, so the log shows which text set the session
                ' used.
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[Sprache]" & " " & "Französisch" & " " & "[/Sprache]" & vbCrLf, True)
            End If

            If CheckBox_Deutsch.Checked = True Then
                Label_SuportBereitsKontrolliert.Text = "Bereits kontrolliert:"

                CheckedListBox_SupportBereitsKontrolliert.Items(0) = "PC neu starten"
                CheckedListBox_SupportBereitsKontrolliert.Items(1) = "Peripheriegeraete neu starten"
                CheckedListBox_SupportBereitsKontrolliert.Items(2) = "Windows Updates"
                CheckedListBox_SupportBereitsKontrolliert.Items(3) = "Kabel / Stromzufuhr"
                CheckedListBox_SupportBereitsKontrolliert.Items(4) = "Antivirus Einstellungen"
                CheckedListBox_SupportBereitsKontrolliert.Items(5) = "Windows Berechtigungen"
                CheckedListBox_SupportBereitsKontrolliert.Items(6) = "Programm als Administrator gestartet"

                Label_SupportArt.Text = "Welche Art von Support benötigen Sie:"

                CheckedListBox_SupportArt.Items(0) = "LANDANIX funktioniert nicht mehr"
                CheckedListBox_SupportArt.Items(1) = "LANDANIX funktioniert nur teilweise"
                CheckedListBox_SupportArt.Items(2) = "Frage zur Anwendung von LANDANIX"
                CheckedListBox_SupportArt.Items(3) = "Peripheriegeraete (Scanner, Drucker etc.)"
                CheckedListBox_SupportArt.Items(4) = "Auswertungen(Reporter)"
                CheckedListBox_SupportArt.Items(5) = "PC funktioniert nicht mehr"
                CheckedListBox_SupportArt.Items(6) = "PC funktioniert nur teilweise"
                CheckedListBox_SupportArt.Items(7) = "Installationen"

                Label_SupportArtZentrale.Text = "Support Anfrage Zentrale:"

                CheckedListBox_SupportArtZentrale.Items(0) = "Zentral Lager"
                CheckedListBox_SupportArtZentrale.Items(1) = "Auswertungen (Niedrig)"
                CheckedListBox_SupportArtZentrale.Items(2) = "Auswertungen (Mittel)"
                CheckedListBox_SupportArtZentrale.Items(3) = "Auswertungen (Hoch)"
                CheckedListBox_SupportArtZentrale.Items(4) = "Projekt (Niedrig)"
                CheckedListBox_SupportArtZentrale.Items(5) = "Projekt (Mittel)"
                CheckedListBox_SupportArtZentrale.Items(6) = "Projekt (Hoch)"

                Label_DSGVO.Text = "Damit die DSGVO-Dokumentationspflicht und Auftragserteilung erfüllt werden kann," & vbCrLf &
                    "benötigen wir von Ihnen eine klar definierte Supportanfrage!" & vbCrLf &
                    "Bitte beschreiben Sie Ihr Anliegen daher möglichst detalliert mit klar definiertem Auftrag:"

                Label_SupportBetreff.Text = "Betreff:"

                Label_SupportAttachments.Text = "Anhänge:"
                Button_SupportAttachments.Text = "Datei anhängen"
                Button_SupportAngangDelete.Text = "Markierte Anhänge entfernen"

                Label_SupportAnsprechsperson.Text = "Ansprechperson:"
                Label_Erreichbar.Text = "Am besten erreichbar:"
                Label_SupportAlternativeTelefon.Text = "Telefon:"
                Label_SupportAlternativFiliale.Text = "Firma / Filiale:"
                Label_SupportAlternativLic.Text = "Lic Nummer:"
                Label_SupportAlternativTeamviewerPW.Text = "Teamviewer Passwort:"

                Label_Firma.Text = "Firma / Filiale:"
                Label_Telefon.Text = "Telefon:"
                Label_TeamviewerPW.Text = "Teamviewer Passwort:"

                lblSupportanfrage.Text = "Support Anfrage"
                lblBestellung.Text = "Bestellung"
                lblFeatureAnfrage.Text = "Feature Anfrage"
                lblKontakt.Text = "Kontakt"
                lblAnleitung.Text = "Anleitung"

                Button_SupportSend.Text = "Anfrage senden"
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[Sprache]" & " " & "Deutsch" & " " & "[/Sprache]" & vbCrLf, True)
            End If

            ' Returns True even when neither box is checked, in which case no text is changed.
            Return True
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbCrLf & "[Sprache]" & vbCrLf & ex.Message & vbCrLf & "[/Sprache]" & vbCrLf, True)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The two language boxes work as a pair: checking one unchecks the other, and unchecking one
    ''' checks the other. The nested event stops after one round because setting Checked to its
    ''' current value raises no CheckedChanged. For example, checking German unchecks French, whose
    ''' handler then sets German to True, which it already is. These handlers do not call
    ''' Uebersetzung themselves.
    ''' </summary>
    Private Sub CheckBox_Deutsch_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Deutsch.CheckedChanged

        If CheckBox_Deutsch.Checked Then

            CheckBox_Franzoesisch.Checked = False
        Else

            CheckBox_Franzoesisch.Checked = True
        End If

    End Sub

    Private Sub CheckBox_Franzoesisch_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Franzoesisch.CheckedChanged

        If CheckBox_Franzoesisch.Checked Then

            CheckBox_Deutsch.Checked = False
        Else

            CheckBox_Deutsch.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Makes sure the app subfolder holding the log exists, creating it if needed, and returns True
    ''' either way. The log line is written only after the folder is created, because the log file
    ''' lives in it. If creation throws, the user is told in the checked language and False is
    ''' returned.
    ''' </summary>
    Private Function SubFolderSRCHTaskbarExists() As Boolean

        Try

            If Not Directory.Exists(appPath & "\" & "LANDANIX-CH-Taskbar\") Then
                Directory.CreateDirectory(appPath & "\" & "LANDANIX-CH-Taskbar\")
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[SubFolderSRCHTaskbarExists]" & " " & "FALSE" & " " & "[/SubFolderSRCHTaskbarExists]" & vbCrLf, True)
            End If

            Return True

        Catch ex As Exception

            ' No log line is attempted here, since the folder the log belongs in could not be
            ' created.
            If CheckBox_Franzoesisch.Checked Then MsgBox("Aucun sous-répertoire n'a pu être créé, veuillez contacter le support")
            If CheckBox_Deutsch.Checked Then MsgBox("Es konnte kein Subverzeichnis Angelegt werden bitte Kontaktieren sie den Support")

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Puts first-run defaults into the form's controls: program paths under appPath, and both
    ''' backup options checked. Nothing is written to a config file here; Form1_Load calls Save_CFG
    ''' next. Checking AutoSave_CheckBox also makes the closing handler show its backup warning.
    ''' </summary>
    Private Function CreateCFG() As Boolean

        Try

            ' The paths are built by appending a file name to appPath, so the defaults assume the
            ' programs sit directly beside this one.
            SR_EXE_TextBox.Text = appPath & "\LANDANIX.exe"
            Teamviewer_EXE_TextBox.Text = appPath & "\SrSupportCH.exe"
            Reporter_EXE_TextBox.Text = appPath & "\SrReporter.exe"
            Inspector_EXE_TextBox.Text = appPath & "\SrInspector.exe"

            AutoSave_CheckBox.Checked = True
            BackupAll_CheckBox.Checked = True

            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[CreateCFG]" & " " & "TRUE" & " " & "[/CreateCFG]" & vbCrLf, True)

            Return True
        Catch ex As Exception

            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbCrLf & "[CreateCFG]" & vbCrLf & ex.Message & vbCrLf & "[/CreateCFG]" & vbCrLf, True)

            Return False

        End Try

    End Function

End Class
