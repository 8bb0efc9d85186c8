' The TOOLS and CFG jobs: admin password, Encrypt/Decrypt, host programs, IFTP, FTP upload, Check and Fix.
Module ToolsTests
    Public Sub AdminPasswordShowsTheAdminControlsAndAWrongOneDoesNot()
        Install()
        Dim form As Form1 = StartForm()
        form.Tab_Main.SelectedTab = form.Tab_CFG
        ' The admin controls react as text is typed, with no button to press.
        form.Admin_TextBox.Text = "falsch"
        Check(Not form.Button_Decrypt.Visible AndAlso Not form.TextBox_MailHost.Visible, "a wrong password shows nothing")
        form.Admin_TextBox.Text = "<admin-password>"
        Check(form.TextBox_MailHost.Visible AndAlso form.Reporter_EXE_TextBox.Visible, "CFG admin controls shown")
        ' The TOOLS controls are checked separately after switching tab.
        form.Tab_Main.SelectedTab = form.Tab_TOOLS
        Check(form.Button_Decrypt.Visible AndAlso form.BackUpNow_Button.Visible AndAlso form.cmdReporter.Visible, "TOOLS admin controls shown")
        Check(form.Admin_Timer.Enabled, "Admin_Timer runs")
        ' The tick is invoked directly instead of waiting out the timer's interval.
        Invoke(form, "Admin_Timer_Tick", form, EventArgs.Empty)
        ' The tick clears the password box and stops the timer, but the controls it revealed stay
        ' visible.
        Check(form.Admin_TextBox.Text = "" AndAlso Not form.Admin_Timer.Enabled AndAlso form.Button_Decrypt.Visible, "the tick clears the box, the controls stay")
    End Sub

    Public Sub EncryptThenDecryptOnToolsGivesTheTextBack()
        Install()
        Dim form As Form1 = StartForm()
        form.TextBox_Decrypt.Text = "TeamViewer-Passwort 42"
        ' Click calls the private handler through reflection, as the button would.
        Click(form, "Button_Encrypt_Click")
        Check(form.TextBox_Encrypt.Text <> "" AndAlso Not form.TextBox_Encrypt.Text.Contains("42"), "encrypted: " & form.TextBox_Encrypt.Text)
        ' The source box is cleared, so the text that comes back must be decrypted from
        ' TextBox_Encrypt.
        form.TextBox_Decrypt.Text = ""
        Click(form, "Button_Decrypt_Click")
        Check(form.TextBox_Decrypt.Text = "TeamViewer-Passwort 42", "decrypted: " & form.TextBox_Decrypt.Text)
    End Sub

    Public Sub HostProgramsAreStartedFromTheirPaths()
        Dim app As String = Install()
        Dim form As Form1 = StartForm()
        form.cmdSRStart.PerformClick()
        Click(form, "cmdTeamViewer_Click")
        Click(form, "cmdInspector_Click")
        Click(form, "cmdReporter_Click")
        Dim log As String = app & "/HostPrograms.log"
        ' The programs start asynchronously and each appends a line to HostPrograms.log, so the
        ' test waits up to 15 seconds for four lines.
        Check(Pump(Function() File.Exists(log) AndAlso File.ReadAllLines(log).Length >= 4, 15), "four starts recorded")
        Dim started As String = File.ReadAllText(log)
        For Each name In {"LANDANIX.exe", "SrSupportCH.exe", "SrInspector.exe", "SrReporter.exe"}
            Check(started.Contains(name), name & " started: " & started)
        Next
        Check(ProgramLog(app).Contains("[cmdReporter] TRUE"), "Reporter start logged")
    End Sub

    Public Sub MissingLandanixGivesTheMessageAndALogLine()
        Dim app As String = Install()
        Dim form As Form1 = StartForm()
        ' A backslash path into a folder that does not exist, so the start finds no file.
        form.SR_EXE_TextBox.Text = app & "\fehlt\LANDANIX.exe"
        form.cmdSRStart.PerformClick()
        Check(Dialogs.Said("LANDANIX konnte nicht gefunden werden"), "message")
        Check(ProgramLog(app).Contains("[SrStart] File not found"), "log line")
    End Sub

    Public Sub IftpFetchesNewTxtFilesSkipsKnownOnesAndStartsTheConverter()
        ' A space in the installation's path must not split the converter's command line.
        Dim app As String = Install(suffix:=" IFTP")
        ' Creates the local Processed and Error folders, which are where the program records files
        ' it already knows.
        Directory.CreateDirectory(app & "/LANDANIX-CH-Taskbar/IFTP/Processed/Error")
        File.WriteAllText(app & "/LANDANIX-CH-Taskbar/IFTP/Processed/Auftrag_1002.txt", "schon verarbeitet")
        ' A file in Error with a different name does not make Auftrag_1001.txt known, so it is
        ' still fetched.
        File.WriteAllText(app & "/LANDANIX-CH-Taskbar/IFTP/Processed/Error/Alt_Auftrag_1001.txt", "ein anderer Auftrag")
        Dim form As Form1 = StartForm()
        form.Tab_Main.SelectedTab = form.Tab_TOOLS
        Check(form.cmdPriretroFlex.Visible, "IFTP shown for the flexs server")
        form.cmdPriretroFlex.PerformClick()
        Dim log As String = ProgramLog(app)
        Check(log.Contains("Downloaded: Auftrag_1001.txt"), "new file fetched: " & log)
        ' Auftrag_1002.txt already sits in Processed, and Liste.pdf is not a .txt, so neither is
        ' downloaded.
        Check(Not log.Contains("Downloaded: Auftrag_1002.txt") AndAlso Not log.Contains("Liste.pdf"), "known and non-.txt files skipped")
        Check(Pump(Function() File.Exists(app & "/HostPrograms.log") AndAlso File.ReadAllText(app & "/HostPrograms.log").Contains("Pdf2SrFlex.exe"), 15), "Pdf2SrFlex started")
        ' The converter is expected to place the fetched file in Processed once it has run.
        Check(Pump(Function() File.Exists(app & "/LANDANIX-CH-Taskbar/IFTP/Processed/Auftrag_1001.txt"), 15), "converter took the new file")
        ' The known file must stay untouched by the fetch and the converter.
        Check(File.ReadAllText(app & "/LANDANIX-CH-Taskbar/IFTP/Processed/Auftrag_1002.txt") = "schon verarbeitet", "the known file stays as it was")
        ' Adds a second folder on the FTP server for the address test below.
        Directory.CreateDirectory(Path.Combine(StandInData, "ftp/ftp.Neu"))
        File.WriteAllText(Path.Combine(StandInData, "ftp/ftp.Neu/Auftrag_2001.txt"), "Auftrag 3")
        ' The address carries port 2121 and a folder whose name begins with ftp., and the program
        ' must keep the folder as part of the path.
        form.Pfad_IFTP_TextBox.Text = "ftp://b1.flexs.example:2121/ftp.Neu/"
        form.cmdPriretroFlex.PerformClick()
        Check(ProgramLog(app).Contains("Downloaded: Auftrag_2001.txt"), "a folder named ftp.* keeps its address: " & ProgramLog(app))
    End Sub

    Public Sub FtpUploadSendsTheChosenFile()
        Dim app As String = Install()
        Dim form As Form1 = StartForm()
        File.WriteAllText(app & "/Upload_Test.txt", "Inventur 2026")
        ' The upload's file dialog is answered with this path by the Dialogs ticker.
        Dialogs.FileToChoose = app & "/Upload_Test.txt"
        form.Tab_Main.SelectedTab = form.Tab_TOOLS
        form.FTP_Upload_Button.PerformClick()
        Dim arrived As String = Path.Combine(StandInData, "ftp/Upload/Upload_Test.txt")
        Check(File.Exists(arrived) AndAlso File.ReadAllText(arrived) = "Inventur 2026", "the file arrived on the FTP server: " & ProgramLog(app))
        ' The status box counts the uploaded files.
        Check(form.FTP_Upload_TextBox.Text = "1 Files Uploaded", "state: " & form.FTP_Upload_TextBox.Text)
    End Sub

    Public Sub CheckAndFixReportsServicesNotFound()
        Dim app As String = Install()
        Dim form As Form1 = StartForm()
        form.Tab_Main.SelectedTab = form.Tab_TOOLS
        form.cmdCheckFix.PerformClick()
        ' Both services are checked and reported as missing on this machine, each with its own log
        ' line.
        Check(ProgramLog(app).Contains("[CheckFIX-SrServer]Service NOT Exists") AndAlso ProgramLog(app).Contains("[CheckFIX-SRSQL]Service NOT Exists"), "both services checked")
        ' When the services are missing, the program points the user to the main computer.
        Check(Dialogs.Said("starten sie 'Check and Fix' auf dem Hauptcomputer"), "hint to run on the main computer")
    End Sub
End Module
