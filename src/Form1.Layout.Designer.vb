Partial Class Form1
    Inherits System.Windows.Forms.Form

    'WICHTIG: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.lblAnleitung = New System.Windows.Forms.Label()
        Me.lblSRStart = New System.Windows.Forms.Label()
        Me.lblKontakt = New System.Windows.Forms.Label()
        Me.lblFeatureAnfrage = New System.Windows.Forms.Label()
        Me.lblBestellung = New System.Windows.Forms.Label()
        Me.lblSupportanfrage = New System.Windows.Forms.Label()
        Me.lblTeamViewer = New System.Windows.Forms.Label()
        Me.Label_Version = New System.Windows.Forms.Label()
        Me.CheckUpdate_Timer = New System.Windows.Forms.Timer(Me.components)
        Me.Tab_Main = New System.Windows.Forms.TabControl()
        Me.Tab_START = New System.Windows.Forms.TabPage()
        Me.MSGTextBox = New System.Windows.Forms.RichTextBox()
        Me.cmdKontakt = New System.Windows.Forms.Button()
        Me.cmdAnleitung = New System.Windows.Forms.Button()
        Me.cmdSRStart = New System.Windows.Forms.Button()
        Me.cmdTeamViewer = New System.Windows.Forms.Button()
        Me.cmdSupport = New System.Windows.Forms.Button()
        Me.cmdBestellung = New System.Windows.Forms.Button()
        Me.cmdFeature = New System.Windows.Forms.Button()
        Me.Tab_TOOLS = New System.Windows.Forms.TabPage()
        Me.FTP_Upload_TextBox = New System.Windows.Forms.TextBox()
        Me.FTP_Upload_Label = New System.Windows.Forms.Label()
        Me.FTP_Upload_Button = New System.Windows.Forms.Button()
        Me.Button_Encrypt = New System.Windows.Forms.Button()
        Me.Button_Decrypt = New System.Windows.Forms.Button()
        Me.Label_Decrypt = New System.Windows.Forms.Label()
        Me.TextBox_Decrypt = New System.Windows.Forms.TextBox()
        Me.Label_Encrypt = New System.Windows.Forms.Label()
        Me.TextBox_Encrypt = New System.Windows.Forms.TextBox()
        Me.BackupDebug_CheckBox = New System.Windows.Forms.CheckBox()
        Me.BackupStandard_CheckBox = New System.Windows.Forms.CheckBox()
        Me.Button_SRCH_TOOLS = New System.Windows.Forms.Button()
        Me.TextBox_LastCheckMSG = New System.Windows.Forms.TextBox()
        Me.Label_LastCheckMSG = New System.Windows.Forms.Label()
        Me.TextBox_LastCheckMount10 = New System.Windows.Forms.TextBox()
        Me.Label_LastCheckMount10 = New System.Windows.Forms.Label()
        Me.TextBox_LastCheckTime = New System.Windows.Forms.TextBox()
        Me.Label_LastCheckTime = New System.Windows.Forms.Label()
        Me.Label_LastBackup = New System.Windows.Forms.Label()
        Me.TextBox_LastBackup = New System.Windows.Forms.TextBox()
        Me.Label_BackupCheck = New System.Windows.Forms.Label()
        Me.cmdBackupCheck = New System.Windows.Forms.Button()
        Me.Button_SRD_Setup = New System.Windows.Forms.Button()
        Me.AskDelete_CheckBox = New System.Windows.Forms.CheckBox()
        Me.BackupAll_CheckBox = New System.Windows.Forms.CheckBox()
        Me.BackUpNow_Button = New System.Windows.Forms.Button()
        Me.AutoSave_CheckBox = New System.Windows.Forms.CheckBox()
        Me.Backup_TextBox = New System.Windows.Forms.TextBox()
        Me.IFTP_DETAIL_LOG_CheckBox = New System.Windows.Forms.CheckBox()
        Me.Nur_Eigene_Filiale_CheckBox = New System.Windows.Forms.CheckBox()
        Me.Light_CheckBox = New System.Windows.Forms.CheckBox()
        Me.TextBox_Zeiterfassung = New System.Windows.Forms.TextBox()
        Me.Label_Zeiterfassung = New System.Windows.Forms.Label()
        Me.cmdZeiterfassung = New System.Windows.Forms.Button()
        Me.TextBox_ProcessEinteilung = New System.Windows.Forms.TextBox()
        Me.Label_ProcessEinteilung = New System.Windows.Forms.Label()
        Me.cmdProcessEinteilung = New System.Windows.Forms.Button()
        Me.Check_Fix_Label = New System.Windows.Forms.Label()
        Me.cmdCheckFix = New System.Windows.Forms.Button()
        Me.TextBox_PriretroFlex = New System.Windows.Forms.TextBox()
        Me.Label_PriretroFLEX = New System.Windows.Forms.Label()
        Me.cmdPriretroFlex = New System.Windows.Forms.Button()
        Me.Label_Inspector = New System.Windows.Forms.Label()
        Me.cmdInspector = New System.Windows.Forms.Button()
        Me.Label_Reporter = New System.Windows.Forms.Label()
        Me.cmdReporter = New System.Windows.Forms.Button()
        Me.Tab_INFO = New System.Windows.Forms.TabPage()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label_Line = New System.Windows.Forms.Label()
        Me.Label_GetWinversion = New System.Windows.Forms.Label()
        Me.Label_Text_WinVersion = New System.Windows.Forms.Label()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.Label_GetIp = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label_IP = New System.Windows.Forms.Label()
        Me.Label_MSG_Version = New System.Windows.Forms.Label()
        Me.Label_GetPcName = New System.Windows.Forms.Label()
        Me.Label_PCNAME = New System.Windows.Forms.Label()
        Me.Label_GetLic = New System.Windows.Forms.Label()
        Me.Label_Lic = New System.Windows.Forms.Label()
        Me.Tab_Support = New System.Windows.Forms.TabPage()
        Me.TextBox_SupportAlternativTeamviewerPW = New System.Windows.Forms.TextBox()
        Me.Label_SupportAlternativTeamviewerPW = New System.Windows.Forms.Label()
        Me.TextBox_SupportStatus = New System.Windows.Forms.TextBox()
        Me.TextBox_SupportAlternativLic = New System.Windows.Forms.TextBox()
        Me.Label_SupportAlternativLic = New System.Windows.Forms.Label()
        Me.TextBox_SupportAlternativFiliale = New System.Windows.Forms.TextBox()
        Me.Label_SupportAlternativFiliale = New System.Windows.Forms.Label()
        Me.TextBox_SupportAlternativTeamviewerID = New System.Windows.Forms.TextBox()
        Me.Label_SupportAlternativTeamviewerID = New System.Windows.Forms.Label()
        Me.TextBox_SupportAlternativeTelefon = New System.Windows.Forms.TextBox()
        Me.Label_SupportAlternativeTelefon = New System.Windows.Forms.Label()
        Me.TextBox_SupportAlternativeEmail = New System.Windows.Forms.TextBox()
        Me.Label_SupportAlternativeEmail = New System.Windows.Forms.Label()
        Me.CheckedListBox_SupportBereitsKontrolliert = New System.Windows.Forms.CheckedListBox()
        Me.Label_SuportBereitsKontrolliert = New System.Windows.Forms.Label()
        Me.CheckedListBox_SupportArtZentrale = New System.Windows.Forms.CheckedListBox()
        Me.Label_SupportArtZentrale = New System.Windows.Forms.Label()
        Me.Button_SupportAngangDelete = New System.Windows.Forms.Button()
        Me.TextBox_SupportBetreff = New System.Windows.Forms.TextBox()
        Me.Label_SupportBetreff = New System.Windows.Forms.Label()
        Me.Label_SupportAttachments = New System.Windows.Forms.Label()
        Me.ListBox_SupportAttachemnts = New System.Windows.Forms.ListBox()
        Me.Button_SupportAttachments = New System.Windows.Forms.Button()
        Me.TextBox_SupportErreichbar = New System.Windows.Forms.TextBox()
        Me.Label_Erreichbar = New System.Windows.Forms.Label()
        Me.Button_SupportSend = New System.Windows.Forms.Button()
        Me.TextBox_SupportAnsprechperson = New System.Windows.Forms.TextBox()
        Me.Label_SupportAnsprechsperson = New System.Windows.Forms.Label()
        Me.RichTextBox_SupportKommentar = New System.Windows.Forms.RichTextBox()
        Me.Label_DSGVO = New System.Windows.Forms.Label()
        Me.CheckedListBox_SupportArt = New System.Windows.Forms.CheckedListBox()
        Me.Label_SupportArt = New System.Windows.Forms.Label()
        Me.Tab_CFG = New System.Windows.Forms.TabPage()
        Me.Pass_FTP_Upload_TextBox = New System.Windows.Forms.TextBox()
        Me.Label_Pass_FTP_Upload = New System.Windows.Forms.Label()
        Me.User_FTP_Upload_TextBox = New System.Windows.Forms.TextBox()
        Me.Label_User_FTP_Upload = New System.Windows.Forms.Label()
        Me.Pfad_FTP_Upload_TextBox = New System.Windows.Forms.TextBox()
        Me.Label_Pfad_FTP_Upload = New System.Windows.Forms.Label()
        Me.CheckBox_LowPriority = New System.Windows.Forms.CheckBox()
        Me.ComboBox_MailSSL = New System.Windows.Forms.ComboBox()
        Me.TextBox_MailFrom = New System.Windows.Forms.TextBox()
        Me.Label_MailFrom = New System.Windows.Forms.Label()
        Me.TextBox_MailPASS = New System.Windows.Forms.TextBox()
        Me.Label_MailPass = New System.Windows.Forms.Label()
        Me.TextBox_MailUser = New System.Windows.Forms.TextBox()
        Me.Label_MailUser = New System.Windows.Forms.Label()
        Me.Label_MailSSL = New System.Windows.Forms.Label()
        Me.TextBox_MailPort = New System.Windows.Forms.TextBox()
        Me.Label_MailPort = New System.Windows.Forms.Label()
        Me.TextBox_MailHost = New System.Windows.Forms.TextBox()
        Me.Label_MailHost = New System.Windows.Forms.Label()
        Me.CheckBox_MailOwn = New System.Windows.Forms.CheckBox()
        Me.CheckBox_MailGoogle = New System.Windows.Forms.CheckBox()
        Me.CheckBox_MailTeamwox = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Franzoesisch = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Deutsch = New System.Windows.Forms.CheckBox()
        Me.TextBox_SupportTeamviewerPW = New System.Windows.Forms.TextBox()
        Me.Label_TeamviewerPW = New System.Windows.Forms.Label()
        Me.TaskbarSupportZentale_CheckBox = New System.Windows.Forms.CheckBox()
        Me.TaskbarSupport_CheckBox = New System.Windows.Forms.CheckBox()
        Me.TextBox_SupportTeamviewerID = New System.Windows.Forms.TextBox()
        Me.Label_TeamviewerID = New System.Windows.Forms.Label()
        Me.TextBox_SupportTelefon = New System.Windows.Forms.TextBox()
        Me.Label_Telefon = New System.Windows.Forms.Label()
        Me.TextBox_SupportEMail = New System.Windows.Forms.TextBox()
        Me.Label_EMail = New System.Windows.Forms.Label()
        Me.TextBox_SupportFirma = New System.Windows.Forms.TextBox()
        Me.Label_Firma = New System.Windows.Forms.Label()
        Me.PfadBackup_TextBox = New System.Windows.Forms.TextBox()
        Me.Label_PfadBackup = New System.Windows.Forms.Label()
        Me.AdminPW_Label = New System.Windows.Forms.Label()
        Me.Admin_TextBox = New System.Windows.Forms.TextBox()
        Me.Zeiterfassungs_Model_ID_TextBox = New System.Windows.Forms.TextBox()
        Me.Label_Zeiterfassungs_Model_ID = New System.Windows.Forms.Label()
        Me.SQLinstance_TextBox = New System.Windows.Forms.TextBox()
        Me.Label_SQLinstance = New System.Windows.Forms.Label()
        Me.SQL_Version2014_CheckBox = New System.Windows.Forms.CheckBox()
        Me.Admin_CheckBox = New System.Windows.Forms.CheckBox()
        Me.TS_CheckBox = New System.Windows.Forms.CheckBox()
        Me.Pdf2SrFlex_TextBox = New System.Windows.Forms.TextBox()
        Me.Label_Pdf2SrFlex = New System.Windows.Forms.Label()
        Me.Pass_IFTP_TextBox = New System.Windows.Forms.TextBox()
        Me.PassIFTP = New System.Windows.Forms.Label()
        Me.User_IFTP_TextBox = New System.Windows.Forms.TextBox()
        Me.UserIFTP = New System.Windows.Forms.Label()
        Me.Pfad_IFTP_TextBox = New System.Windows.Forms.TextBox()
        Me.PfadIFTP = New System.Windows.Forms.Label()
        Me.Inspector_EXE_TextBox = New System.Windows.Forms.TextBox()
        Me.PfadInspectorExe = New System.Windows.Forms.Label()
        Me.Reporter_EXE_TextBox = New System.Windows.Forms.TextBox()
        Me.Lalbel_PfadReporterExe = New System.Windows.Forms.Label()
        Me.Teamviewer_EXE_TextBox = New System.Windows.Forms.TextBox()
        Me.PfadTeamviewerExe = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.SR_EXE_TextBox = New System.Windows.Forms.TextBox()
        Me.PfadSREXE = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.CheckMessage_Timer = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.BackgroundWorker_BackupZIP = New System.ComponentModel.BackgroundWorker()
        Me.AutoSave_Timer = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorker_BackupSQL = New System.ComponentModel.BackgroundWorker()
        Me.Admin_Timer = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Timer_SupportSend = New System.Windows.Forms.Timer(Me.components)
        Me.Tab_Main.SuspendLayout()
        Me.Tab_START.SuspendLayout()
        Me.Tab_TOOLS.SuspendLayout()
        Me.Tab_INFO.SuspendLayout()
        Me.Tab_Support.SuspendLayout()
        Me.Tab_CFG.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblAnleitung
        '
        Me.lblAnleitung.AutoSize = True
        Me.lblAnleitung.Location = New System.Drawing.Point(700, 47)
        Me.lblAnleitung.MinimumSize = New System.Drawing.Size(110, 0)
        Me.lblAnleitung.Name = "lblAnleitung"
        Me.lblAnleitung.Size = New System.Drawing.Size(110, 13)
        Me.lblAnleitung.TabIndex = 26
        Me.lblAnleitung.Text = "Anleitung"
        Me.lblAnleitung.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblSRStart
        '
        Me.lblSRStart.AutoSize = True
        Me.lblSRStart.Location = New System.Drawing.Point(3, 48)
        Me.lblSRStart.MinimumSize = New System.Drawing.Size(110, 0)
        Me.lblSRStart.Name = "lblSRStart"
        Me.lblSRStart.Size = New System.Drawing.Size(110, 13)
        Me.lblSRStart.TabIndex = 22
        Me.lblSRStart.Text = "SR"
        Me.lblSRStart.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblKontakt
        '
        Me.lblKontakt.AutoSize = True
        Me.lblKontakt.Location = New System.Drawing.Point(584, 48)
        Me.lblKontakt.MinimumSize = New System.Drawing.Size(110, 0)
        Me.lblKontakt.Name = "lblKontakt"
        Me.lblKontakt.Size = New System.Drawing.Size(110, 13)
        Me.lblKontakt.TabIndex = 13
        Me.lblKontakt.Text = "Kontakt"
        Me.lblKontakt.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblFeatureAnfrage
        '
        Me.lblFeatureAnfrage.AutoSize = True
        Me.lblFeatureAnfrage.Location = New System.Drawing.Point(468, 47)
        Me.lblFeatureAnfrage.MinimumSize = New System.Drawing.Size(110, 0)
        Me.lblFeatureAnfrage.Name = "lblFeatureAnfrage"
        Me.lblFeatureAnfrage.Size = New System.Drawing.Size(110, 13)
        Me.lblFeatureAnfrage.TabIndex = 12
        Me.lblFeatureAnfrage.Text = "Feature Anfrage"
        Me.lblFeatureAnfrage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblBestellung
        '
        Me.lblBestellung.AutoSize = True
        Me.lblBestellung.Location = New System.Drawing.Point(352, 48)
        Me.lblBestellung.MinimumSize = New System.Drawing.Size(110, 0)
        Me.lblBestellung.Name = "lblBestellung"
        Me.lblBestellung.Size = New System.Drawing.Size(110, 13)
        Me.lblBestellung.TabIndex = 11
        Me.lblBestellung.Text = "Bestellung"
        Me.lblBestellung.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblSupportanfrage
        '
        Me.lblSupportanfrage.AutoSize = True
        Me.lblSupportanfrage.Location = New System.Drawing.Point(236, 47)
        Me.lblSupportanfrage.MinimumSize = New System.Drawing.Size(110, 0)
        Me.lblSupportanfrage.Name = "lblSupportanfrage"
        Me.lblSupportanfrage.Size = New System.Drawing.Size(110, 13)
        Me.lblSupportanfrage.TabIndex = 14
        Me.lblSupportanfrage.Text = "Support Anfrage"
        Me.lblSupportanfrage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTeamViewer
        '
        Me.lblTeamViewer.AutoSize = True
        Me.lblTeamViewer.Location = New System.Drawing.Point(120, 48)
        Me.lblTeamViewer.MinimumSize = New System.Drawing.Size(110, 0)
        Me.lblTeamViewer.Name = "lblTeamViewer"
        Me.lblTeamViewer.Size = New System.Drawing.Size(110, 13)
        Me.lblTeamViewer.TabIndex = 15
        Me.lblTeamViewer.Text = "TeamViewer"
        Me.lblTeamViewer.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label_Version
        '
        Me.Label_Version.AutoSize = True
        Me.Label_Version.Location = New System.Drawing.Point(98, 85)
        Me.Label_Version.Name = "Label_Version"
        Me.Label_Version.Size = New System.Drawing.Size(40, 13)
        Me.Label_Version.TabIndex = 28
        Me.Label_Version.Text = "2.0.1.8"
        '
        'CheckUpdate_Timer
        '
        Me.CheckUpdate_Timer.Enabled = True
        Me.CheckUpdate_Timer.Interval = 1000
        '
        'Tab_Main
        '
        Me.Tab_Main.Controls.Add(Me.Tab_START)
        Me.Tab_Main.Controls.Add(Me.Tab_TOOLS)
        Me.Tab_Main.Controls.Add(Me.Tab_INFO)
        Me.Tab_Main.Controls.Add(Me.Tab_Support)
        Me.Tab_Main.Controls.Add(Me.Tab_CFG)
        Me.Tab_Main.Location = New System.Drawing.Point(-2, -1)
        Me.Tab_Main.Name = "Tab_Main"
        Me.Tab_Main.SelectedIndex = 0
        Me.Tab_Main.Size = New System.Drawing.Size(832, 611)
        Me.Tab_Main.TabIndex = 29
        '
        'Tab_START
        '
        Me.Tab_START.BackColor = System.Drawing.Color.Transparent
        Me.Tab_START.Controls.Add(Me.MSGTextBox)
        Me.Tab_START.Controls.Add(Me.cmdKontakt)
        Me.Tab_START.Controls.Add(Me.lblTeamViewer)
        Me.Tab_START.Controls.Add(Me.lblSupportanfrage)
        Me.Tab_START.Controls.Add(Me.lblAnleitung)
        Me.Tab_START.Controls.Add(Me.lblBestellung)
        Me.Tab_START.Controls.Add(Me.cmdAnleitung)
        Me.Tab_START.Controls.Add(Me.lblFeatureAnfrage)
        Me.Tab_START.Controls.Add(Me.lblKontakt)
        Me.Tab_START.Controls.Add(Me.cmdSRStart)
        Me.Tab_START.Controls.Add(Me.cmdTeamViewer)
        Me.Tab_START.Controls.Add(Me.lblSRStart)
        Me.Tab_START.Controls.Add(Me.cmdSupport)
        Me.Tab_START.Controls.Add(Me.cmdBestellung)
        Me.Tab_START.Controls.Add(Me.cmdFeature)
        Me.Tab_START.Location = New System.Drawing.Point(4, 22)
        Me.Tab_START.Name = "Tab_START"
        Me.Tab_START.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_START.Size = New System.Drawing.Size(824, 585)
        Me.Tab_START.TabIndex = 0
        Me.Tab_START.Text = "START"
        '
        'MSGTextBox
        '
        Me.MSGTextBox.Location = New System.Drawing.Point(7, 63)
        Me.MSGTextBox.Name = "MSGTextBox"
        Me.MSGTextBox.ReadOnly = True
        Me.MSGTextBox.Size = New System.Drawing.Size(811, 482)
        Me.MSGTextBox.TabIndex = 30
        Me.MSGTextBox.Text = ""
        '
        'cmdKontakt
        '
        Me.cmdKontakt.BackColor = System.Drawing.SystemColors.Control
        Me.cmdKontakt.Image = CType(resources.GetObject("cmdKontakt.Image"), System.Drawing.Image)
        Me.cmdKontakt.Location = New System.Drawing.Point(587, 3)
        Me.cmdKontakt.Name = "cmdKontakt"
        Me.cmdKontakt.Size = New System.Drawing.Size(110, 42)
        Me.cmdKontakt.TabIndex = 20
        Me.cmdKontakt.TabStop = False
        Me.cmdKontakt.UseVisualStyleBackColor = True
        '
        'cmdAnleitung
        '
        Me.cmdAnleitung.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAnleitung.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmdAnleitung.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdAnleitung.Image = CType(resources.GetObject("cmdAnleitung.Image"), System.Drawing.Image)
        Me.cmdAnleitung.Location = New System.Drawing.Point(703, 3)
        Me.cmdAnleitung.Name = "cmdAnleitung"
        Me.cmdAnleitung.Size = New System.Drawing.Size(110, 42)
        Me.cmdAnleitung.TabIndex = 25
        Me.cmdAnleitung.TabStop = False
        Me.cmdAnleitung.UseVisualStyleBackColor = True
        '
        'cmdSRStart
        '
        Me.cmdSRStart.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSRStart.Image = CType(resources.GetObject("cmdSRStart.Image"), System.Drawing.Image)
        Me.cmdSRStart.Location = New System.Drawing.Point(7, 3)
        Me.cmdSRStart.Name = "cmdSRStart"
        Me.cmdSRStart.Size = New System.Drawing.Size(110, 42)
        Me.cmdSRStart.TabIndex = 23
        Me.cmdSRStart.TabStop = False
        Me.cmdSRStart.UseVisualStyleBackColor = True
        '
        'cmdTeamViewer
        '
        Me.cmdTeamViewer.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTeamViewer.Image = CType(resources.GetObject("cmdTeamViewer.Image"), System.Drawing.Image)
        Me.cmdTeamViewer.Location = New System.Drawing.Point(123, 3)
        Me.cmdTeamViewer.Name = "cmdTeamViewer"
        Me.cmdTeamViewer.Size = New System.Drawing.Size(110, 42)
        Me.cmdTeamViewer.TabIndex = 19
        Me.cmdTeamViewer.TabStop = False
        Me.cmdTeamViewer.UseVisualStyleBackColor = True
        '
        'cmdSupport
        '
        Me.cmdSupport.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSupport.Image = CType(resources.GetObject("cmdSupport.Image"), System.Drawing.Image)
        Me.cmdSupport.Location = New System.Drawing.Point(239, 3)
        Me.cmdSupport.Name = "cmdSupport"
        Me.cmdSupport.Size = New System.Drawing.Size(110, 42)
        Me.cmdSupport.TabIndex = 18
        Me.cmdSupport.TabStop = False
        Me.cmdSupport.UseVisualStyleBackColor = True
        '
        'cmdBestellung
        '
        Me.cmdBestellung.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBestellung.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdBestellung.Image = CType(resources.GetObject("cmdBestellung.Image"), System.Drawing.Image)
        Me.cmdBestellung.Location = New System.Drawing.Point(355, 3)
        Me.cmdBestellung.Name = "cmdBestellung"
        Me.cmdBestellung.Size = New System.Drawing.Size(110, 42)
        Me.cmdBestellung.TabIndex = 17
        Me.cmdBestellung.TabStop = False
        Me.cmdBestellung.UseVisualStyleBackColor = True
        '
        'cmdFeature
        '
        Me.cmdFeature.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFeature.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdFeature.Image = CType(resources.GetObject("cmdFeature.Image"), System.Drawing.Image)
        Me.cmdFeature.Location = New System.Drawing.Point(471, 3)
        Me.cmdFeature.Name = "cmdFeature"
        Me.cmdFeature.Size = New System.Drawing.Size(110, 42)
        Me.cmdFeature.TabIndex = 16
        Me.cmdFeature.TabStop = False
        Me.cmdFeature.UseVisualStyleBackColor = True
        '
        'Tab_TOOLS
        '
        Me.Tab_TOOLS.Controls.Add(Me.FTP_Upload_TextBox)
        Me.Tab_TOOLS.Controls.Add(Me.FTP_Upload_Label)
        Me.Tab_TOOLS.Controls.Add(Me.FTP_Upload_Button)
        Me.Tab_TOOLS.Controls.Add(Me.Button_Encrypt)
        Me.Tab_TOOLS.Controls.Add(Me.Button_Decrypt)
        Me.Tab_TOOLS.Controls.Add(Me.Label_Decrypt)
        Me.Tab_TOOLS.Controls.Add(Me.TextBox_Decrypt)
        Me.Tab_TOOLS.Controls.Add(Me.Label_Encrypt)
        Me.Tab_TOOLS.Controls.Add(Me.TextBox_Encrypt)
        Me.Tab_TOOLS.Controls.Add(Me.BackupDebug_CheckBox)
        Me.Tab_TOOLS.Controls.Add(Me.BackupStandard_CheckBox)
        Me.Tab_TOOLS.Controls.Add(Me.Button_SRCH_TOOLS)
        Me.Tab_TOOLS.Controls.Add(Me.TextBox_LastCheckMSG)
        Me.Tab_TOOLS.Controls.Add(Me.Label_LastCheckMSG)
        Me.Tab_TOOLS.Controls.Add(Me.TextBox_LastCheckMount10)
        Me.Tab_TOOLS.Controls.Add(Me.Label_LastCheckMount10)
        Me.Tab_TOOLS.Controls.Add(Me.TextBox_LastCheckTime)
        Me.Tab_TOOLS.Controls.Add(Me.Label_LastCheckTime)
        Me.Tab_TOOLS.Controls.Add(Me.Label_LastBackup)
        Me.Tab_TOOLS.Controls.Add(Me.TextBox_LastBackup)
        Me.Tab_TOOLS.Controls.Add(Me.Label_BackupCheck)
        Me.Tab_TOOLS.Controls.Add(Me.cmdBackupCheck)
        Me.Tab_TOOLS.Controls.Add(Me.Button_SRD_Setup)
        Me.Tab_TOOLS.Controls.Add(Me.AskDelete_CheckBox)
        Me.Tab_TOOLS.Controls.Add(Me.BackupAll_CheckBox)
        Me.Tab_TOOLS.Controls.Add(Me.BackUpNow_Button)
        Me.Tab_TOOLS.Controls.Add(Me.AutoSave_CheckBox)
        Me.Tab_TOOLS.Controls.Add(Me.Backup_TextBox)
        Me.Tab_TOOLS.Controls.Add(Me.IFTP_DETAIL_LOG_CheckBox)
        Me.Tab_TOOLS.Controls.Add(Me.Nur_Eigene_Filiale_CheckBox)
        Me.Tab_TOOLS.Controls.Add(Me.Light_CheckBox)
        Me.Tab_TOOLS.Controls.Add(Me.TextBox_Zeiterfassung)
        Me.Tab_TOOLS.Controls.Add(Me.Label_Zeiterfassung)
        Me.Tab_TOOLS.Controls.Add(Me.cmdZeiterfassung)
        Me.Tab_TOOLS.Controls.Add(Me.TextBox_ProcessEinteilung)
        Me.Tab_TOOLS.Controls.Add(Me.Label_ProcessEinteilung)
        Me.Tab_TOOLS.Controls.Add(Me.cmdProcessEinteilung)
        Me.Tab_TOOLS.Controls.Add(Me.Check_Fix_Label)
        Me.Tab_TOOLS.Controls.Add(Me.cmdCheckFix)
        Me.Tab_TOOLS.Controls.Add(Me.TextBox_PriretroFlex)
        Me.Tab_TOOLS.Controls.Add(Me.Label_PriretroFLEX)
        Me.Tab_TOOLS.Controls.Add(Me.cmdPriretroFlex)
        Me.Tab_TOOLS.Controls.Add(Me.Label_Inspector)
        Me.Tab_TOOLS.Controls.Add(Me.cmdInspector)
        Me.Tab_TOOLS.Controls.Add(Me.Label_Reporter)
        Me.Tab_TOOLS.Controls.Add(Me.cmdReporter)
        Me.Tab_TOOLS.Location = New System.Drawing.Point(4, 22)
        Me.Tab_TOOLS.Name = "Tab_TOOLS"
        Me.Tab_TOOLS.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_TOOLS.Size = New System.Drawing.Size(824, 585)
        Me.Tab_TOOLS.TabIndex = 2
        Me.Tab_TOOLS.Text = "TOOLS"
        Me.Tab_TOOLS.UseVisualStyleBackColor = True
        '
        'FTP_Upload_TextBox
        '
        Me.FTP_Upload_TextBox.Location = New System.Drawing.Point(12, 65)
        Me.FTP_Upload_TextBox.Name = "FTP_Upload_TextBox"
        Me.FTP_Upload_TextBox.Size = New System.Drawing.Size(253, 20)
        Me.FTP_Upload_TextBox.TabIndex = 47
        Me.FTP_Upload_TextBox.Text = "Status Anzeige"
        '
        'FTP_Upload_Label
        '
        Me.FTP_Upload_Label.AutoSize = True
        Me.FTP_Upload_Label.Location = New System.Drawing.Point(9, 49)
        Me.FTP_Upload_Label.Name = "FTP_Upload_Label"
        Me.FTP_Upload_Label.Size = New System.Drawing.Size(64, 13)
        Me.FTP_Upload_Label.TabIndex = 46
        Me.FTP_Upload_Label.Text = "FTP Upload"
        '
        'FTP_Upload_Button
        '
        Me.FTP_Upload_Button.Image = Global.SR_CH_Taskbar.My.Resources.Resources.FTPupload
        Me.FTP_Upload_Button.Location = New System.Drawing.Point(12, 6)
        Me.FTP_Upload_Button.Name = "FTP_Upload_Button"
        Me.FTP_Upload_Button.Size = New System.Drawing.Size(54, 40)
        Me.FTP_Upload_Button.TabIndex = 45
        Me.FTP_Upload_Button.UseVisualStyleBackColor = True
        '
        'Button_Encrypt
        '
        Me.Button_Encrypt.Location = New System.Drawing.Point(693, 557)
        Me.Button_Encrypt.Name = "Button_Encrypt"
        Me.Button_Encrypt.Size = New System.Drawing.Size(114, 23)
        Me.Button_Encrypt.TabIndex = 44
        Me.Button_Encrypt.Text = "Encrypt"
        Me.Button_Encrypt.UseVisualStyleBackColor = True
        Me.Button_Encrypt.Visible = False
        '
        'Button_Decrypt
        '
        Me.Button_Decrypt.Location = New System.Drawing.Point(693, 529)
        Me.Button_Decrypt.Name = "Button_Decrypt"
        Me.Button_Decrypt.Size = New System.Drawing.Size(114, 23)
        Me.Button_Decrypt.TabIndex = 43
        Me.Button_Decrypt.Text = "Decrypt"
        Me.Button_Decrypt.UseVisualStyleBackColor = True
        Me.Button_Decrypt.Visible = False
        '
        'Label_Decrypt
        '
        Me.Label_Decrypt.AutoSize = True
        Me.Label_Decrypt.Location = New System.Drawing.Point(5, 566)
        Me.Label_Decrypt.Name = "Label_Decrypt"
        Me.Label_Decrypt.Size = New System.Drawing.Size(117, 13)
        Me.Label_Decrypt.TabIndex = 42
        Me.Label_Decrypt.Text = "Unverschlüsseltes PW:"
        Me.Label_Decrypt.Visible = False
        '
        'TextBox_Decrypt
        '
        Me.TextBox_Decrypt.Location = New System.Drawing.Point(128, 559)
        Me.TextBox_Decrypt.Name = "TextBox_Decrypt"
        Me.TextBox_Decrypt.Size = New System.Drawing.Size(559, 20)
        Me.TextBox_Decrypt.TabIndex = 41
        Me.TextBox_Decrypt.Visible = False
        '
        'Label_Encrypt
        '
        Me.Label_Encrypt.AutoSize = True
        Me.Label_Encrypt.Location = New System.Drawing.Point(5, 538)
        Me.Label_Encrypt.Name = "Label_Encrypt"
        Me.Label_Encrypt.Size = New System.Drawing.Size(104, 13)
        Me.Label_Encrypt.TabIndex = 40
        Me.Label_Encrypt.Text = "Verschlüsseltes PW:"
        Me.Label_Encrypt.Visible = False
        '
        'TextBox_Encrypt
        '
        Me.TextBox_Encrypt.Location = New System.Drawing.Point(128, 531)
        Me.TextBox_Encrypt.Name = "TextBox_Encrypt"
        Me.TextBox_Encrypt.Size = New System.Drawing.Size(559, 20)
        Me.TextBox_Encrypt.TabIndex = 39
        Me.TextBox_Encrypt.Visible = False
        '
        'BackupDebug_CheckBox
        '
        Me.BackupDebug_CheckBox.AutoSize = True
        Me.BackupDebug_CheckBox.Location = New System.Drawing.Point(15, 420)
        Me.BackupDebug_CheckBox.Name = "BackupDebug_CheckBox"
        Me.BackupDebug_CheckBox.Size = New System.Drawing.Size(98, 17)
        Me.BackupDebug_CheckBox.TabIndex = 38
        Me.BackupDebug_CheckBox.Text = "Backup Debug"
        Me.BackupDebug_CheckBox.UseVisualStyleBackColor = True
        '
        'BackupStandard_CheckBox
        '
        Me.BackupStandard_CheckBox.AutoSize = True
        Me.BackupStandard_CheckBox.Location = New System.Drawing.Point(119, 420)
        Me.BackupStandard_CheckBox.Name = "BackupStandard_CheckBox"
        Me.BackupStandard_CheckBox.Size = New System.Drawing.Size(109, 17)
        Me.BackupStandard_CheckBox.TabIndex = 37
        Me.BackupStandard_CheckBox.Text = "Backup Standard"
        Me.BackupStandard_CheckBox.UseVisualStyleBackColor = True
        Me.BackupStandard_CheckBox.Visible = False
        '
        'Button_SRCH_TOOLS
        '
        Me.Button_SRCH_TOOLS.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.Button_SRCH_TOOLS.Location = New System.Drawing.Point(711, 345)
        Me.Button_SRCH_TOOLS.Name = "Button_SRCH_TOOLS"
        Me.Button_SRCH_TOOLS.Size = New System.Drawing.Size(88, 23)
        Me.Button_SRCH_TOOLS.TabIndex = 36
        Me.Button_SRCH_TOOLS.Text = "SRCH_TOOLS"
        Me.Button_SRCH_TOOLS.UseVisualStyleBackColor = False
        Me.Button_SRCH_TOOLS.Visible = False
        '
        'TextBox_LastCheckMSG
        '
        Me.TextBox_LastCheckMSG.Location = New System.Drawing.Point(473, 448)
        Me.TextBox_LastCheckMSG.Name = "TextBox_LastCheckMSG"
        Me.TextBox_LastCheckMSG.Size = New System.Drawing.Size(338, 20)
        Me.TextBox_LastCheckMSG.TabIndex = 35
        Me.TextBox_LastCheckMSG.Visible = False
        '
        'Label_LastCheckMSG
        '
        Me.Label_LastCheckMSG.AutoSize = True
        Me.Label_LastCheckMSG.Location = New System.Drawing.Point(358, 448)
        Me.Label_LastCheckMSG.Name = "Label_LastCheckMSG"
        Me.Label_LastCheckMSG.Size = New System.Drawing.Size(91, 13)
        Me.Label_LastCheckMSG.TabIndex = 34
        Me.Label_LastCheckMSG.Text = "Last Check MSG:"
        Me.Label_LastCheckMSG.Visible = False
        '
        'TextBox_LastCheckMount10
        '
        Me.TextBox_LastCheckMount10.Location = New System.Drawing.Point(473, 427)
        Me.TextBox_LastCheckMount10.Name = "TextBox_LastCheckMount10"
        Me.TextBox_LastCheckMount10.Size = New System.Drawing.Size(338, 20)
        Me.TextBox_LastCheckMount10.TabIndex = 33
        Me.TextBox_LastCheckMount10.Visible = False
        '
        'Label_LastCheckMount10
        '
        Me.Label_LastCheckMount10.AutoSize = True
        Me.Label_LastCheckMount10.Location = New System.Drawing.Point(358, 427)
        Me.Label_LastCheckMount10.Name = "Label_LastCheckMount10"
        Me.Label_LastCheckMount10.Size = New System.Drawing.Size(109, 13)
        Me.Label_LastCheckMount10.TabIndex = 32
        Me.Label_LastCheckMount10.Text = "Last Check Mount10:"
        Me.Label_LastCheckMount10.Visible = False
        '
        'TextBox_LastCheckTime
        '
        Me.TextBox_LastCheckTime.Location = New System.Drawing.Point(473, 405)
        Me.TextBox_LastCheckTime.Name = "TextBox_LastCheckTime"
        Me.TextBox_LastCheckTime.Size = New System.Drawing.Size(338, 20)
        Me.TextBox_LastCheckTime.TabIndex = 31
        Me.TextBox_LastCheckTime.Visible = False
        '
        'Label_LastCheckTime
        '
        Me.Label_LastCheckTime.AutoSize = True
        Me.Label_LastCheckTime.Location = New System.Drawing.Point(358, 405)
        Me.Label_LastCheckTime.Name = "Label_LastCheckTime"
        Me.Label_LastCheckTime.Size = New System.Drawing.Size(90, 13)
        Me.Label_LastCheckTime.TabIndex = 30
        Me.Label_LastCheckTime.Text = "Last Check Time:"
        Me.Label_LastCheckTime.Visible = False
        '
        'Label_LastBackup
        '
        Me.Label_LastBackup.AutoSize = True
        Me.Label_LastBackup.Location = New System.Drawing.Point(336, 472)
        Me.Label_LastBackup.Name = "Label_LastBackup"
        Me.Label_LastBackup.Size = New System.Drawing.Size(70, 13)
        Me.Label_LastBackup.TabIndex = 29
        Me.Label_LastBackup.Text = "Last Backup:"
        Me.Label_LastBackup.Visible = False
        '
        'TextBox_LastBackup
        '
        Me.TextBox_LastBackup.Location = New System.Drawing.Point(406, 472)
        Me.TextBox_LastBackup.Name = "TextBox_LastBackup"
        Me.TextBox_LastBackup.Size = New System.Drawing.Size(405, 20)
        Me.TextBox_LastBackup.TabIndex = 28
        Me.TextBox_LastBackup.Visible = False
        '
        'Label_BackupCheck
        '
        Me.Label_BackupCheck.AutoSize = True
        Me.Label_BackupCheck.Location = New System.Drawing.Point(10, 357)
        Me.Label_BackupCheck.Name = "Label_BackupCheck"
        Me.Label_BackupCheck.Size = New System.Drawing.Size(78, 13)
        Me.Label_BackupCheck.TabIndex = 27
        Me.Label_BackupCheck.Text = "Backup Check"
        '
        'cmdBackupCheck
        '
        Me.cmdBackupCheck.BackgroundImage = Global.SR_CH_Taskbar.My.Resources.Resources.Backup
        Me.cmdBackupCheck.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdBackupCheck.Location = New System.Drawing.Point(14, 373)
        Me.cmdBackupCheck.Name = "cmdBackupCheck"
        Me.cmdBackupCheck.Size = New System.Drawing.Size(47, 41)
        Me.cmdBackupCheck.TabIndex = 26
        Me.cmdBackupCheck.UseVisualStyleBackColor = True
        '
        'Button_SRD_Setup
        '
        Me.Button_SRD_Setup.BackColor = System.Drawing.Color.PaleTurquoise
        Me.Button_SRD_Setup.Location = New System.Drawing.Point(711, 374)
        Me.Button_SRD_Setup.Name = "Button_SRD_Setup"
        Me.Button_SRD_Setup.Size = New System.Drawing.Size(88, 23)
        Me.Button_SRD_Setup.TabIndex = 25
        Me.Button_SRD_Setup.Text = "SRD Setups"
        Me.Button_SRD_Setup.UseVisualStyleBackColor = False
        Me.Button_SRD_Setup.Visible = False
        '
        'AskDelete_CheckBox
        '
        Me.AskDelete_CheckBox.AutoSize = True
        Me.AskDelete_CheckBox.Location = New System.Drawing.Point(119, 473)
        Me.AskDelete_CheckBox.Name = "AskDelete_CheckBox"
        Me.AskDelete_CheckBox.Size = New System.Drawing.Size(87, 17)
        Me.AskDelete_CheckBox.TabIndex = 24
        Me.AskDelete_CheckBox.Text = "Ask 2 Delete"
        Me.AskDelete_CheckBox.UseVisualStyleBackColor = True
        Me.AskDelete_CheckBox.Visible = False
        '
        'BackupAll_CheckBox
        '
        Me.BackupAll_CheckBox.AutoSize = True
        Me.BackupAll_CheckBox.Location = New System.Drawing.Point(119, 445)
        Me.BackupAll_CheckBox.Name = "BackupAll_CheckBox"
        Me.BackupAll_CheckBox.Size = New System.Drawing.Size(77, 17)
        Me.BackupAll_CheckBox.TabIndex = 23
        Me.BackupAll_CheckBox.Text = "Backup All"
        Me.BackupAll_CheckBox.UseVisualStyleBackColor = True
        Me.BackupAll_CheckBox.Visible = False
        '
        'BackUpNow_Button
        '
        Me.BackUpNow_Button.Location = New System.Drawing.Point(13, 441)
        Me.BackUpNow_Button.Name = "BackUpNow_Button"
        Me.BackUpNow_Button.Size = New System.Drawing.Size(84, 23)
        Me.BackUpNow_Button.TabIndex = 22
        Me.BackUpNow_Button.Text = "Backup Now"
        Me.BackUpNow_Button.UseVisualStyleBackColor = True
        Me.BackUpNow_Button.Visible = False
        '
        'AutoSave_CheckBox
        '
        Me.AutoSave_CheckBox.AutoSize = True
        Me.AutoSave_CheckBox.Location = New System.Drawing.Point(14, 471)
        Me.AutoSave_CheckBox.Name = "AutoSave_CheckBox"
        Me.AutoSave_CheckBox.Size = New System.Drawing.Size(76, 17)
        Me.AutoSave_CheckBox.TabIndex = 20
        Me.AutoSave_CheckBox.Text = "Auto Save"
        Me.AutoSave_CheckBox.UseVisualStyleBackColor = True
        Me.AutoSave_CheckBox.Visible = False
        '
        'Backup_TextBox
        '
        Me.Backup_TextBox.Location = New System.Drawing.Point(8, 503)
        Me.Backup_TextBox.Name = "Backup_TextBox"
        Me.Backup_TextBox.Size = New System.Drawing.Size(803, 20)
        Me.Backup_TextBox.TabIndex = 19
        Me.Backup_TextBox.Text = "Status Anzeige"
        Me.Backup_TextBox.Visible = False
        '
        'IFTP_DETAIL_LOG_CheckBox
        '
        Me.IFTP_DETAIL_LOG_CheckBox.AutoSize = True
        Me.IFTP_DETAIL_LOG_CheckBox.Location = New System.Drawing.Point(65, 289)
        Me.IFTP_DETAIL_LOG_CheckBox.Name = "IFTP_DETAIL_LOG_CheckBox"
        Me.IFTP_DETAIL_LOG_CheckBox.Size = New System.Drawing.Size(74, 17)
        Me.IFTP_DETAIL_LOG_CheckBox.TabIndex = 17
        Me.IFTP_DETAIL_LOG_CheckBox.Text = "Detail Log"
        Me.IFTP_DETAIL_LOG_CheckBox.UseVisualStyleBackColor = True
        Me.IFTP_DETAIL_LOG_CheckBox.Visible = False
        '
        'Nur_Eigene_Filiale_CheckBox
        '
        Me.Nur_Eigene_Filiale_CheckBox.AutoSize = True
        Me.Nur_Eigene_Filiale_CheckBox.Location = New System.Drawing.Point(112, 194)
        Me.Nur_Eigene_Filiale_CheckBox.Name = "Nur_Eigene_Filiale_CheckBox"
        Me.Nur_Eigene_Filiale_CheckBox.Size = New System.Drawing.Size(108, 17)
        Me.Nur_Eigene_Filiale_CheckBox.TabIndex = 16
        Me.Nur_Eigene_Filiale_CheckBox.Text = "Nur Eigene Filiale"
        Me.Nur_Eigene_Filiale_CheckBox.UseVisualStyleBackColor = True
        '
        'Light_CheckBox
        '
        Me.Light_CheckBox.AutoSize = True
        Me.Light_CheckBox.Location = New System.Drawing.Point(112, 217)
        Me.Light_CheckBox.Name = "Light_CheckBox"
        Me.Light_CheckBox.Size = New System.Drawing.Size(49, 17)
        Me.Light_CheckBox.TabIndex = 15
        Me.Light_CheckBox.Text = "Light"
        Me.Light_CheckBox.UseVisualStyleBackColor = True
        '
        'TextBox_Zeiterfassung
        '
        Me.TextBox_Zeiterfassung.Location = New System.Drawing.Point(285, 240)
        Me.TextBox_Zeiterfassung.Name = "TextBox_Zeiterfassung"
        Me.TextBox_Zeiterfassung.Size = New System.Drawing.Size(179, 20)
        Me.TextBox_Zeiterfassung.TabIndex = 14
        Me.TextBox_Zeiterfassung.Text = "Status Anzeige"
        '
        'Label_Zeiterfassung
        '
        Me.Label_Zeiterfassung.AutoSize = True
        Me.Label_Zeiterfassung.Location = New System.Drawing.Point(285, 223)
        Me.Label_Zeiterfassung.Name = "Label_Zeiterfassung"
        Me.Label_Zeiterfassung.Size = New System.Drawing.Size(74, 13)
        Me.Label_Zeiterfassung.TabIndex = 13
        Me.Label_Zeiterfassung.Text = "Zeiterfassung "
        '
        'cmdZeiterfassung
        '
        Me.cmdZeiterfassung.Image = Global.SR_CH_Taskbar.My.Resources.Resources.Zeiterfassung
        Me.cmdZeiterfassung.Location = New System.Drawing.Point(288, 180)
        Me.cmdZeiterfassung.Name = "cmdZeiterfassung"
        Me.cmdZeiterfassung.Size = New System.Drawing.Size(48, 40)
        Me.cmdZeiterfassung.TabIndex = 12
        Me.cmdZeiterfassung.UseVisualStyleBackColor = True
        '
        'TextBox_ProcessEinteilung
        '
        Me.TextBox_ProcessEinteilung.Location = New System.Drawing.Point(12, 240)
        Me.TextBox_ProcessEinteilung.Name = "TextBox_ProcessEinteilung"
        Me.TextBox_ProcessEinteilung.Size = New System.Drawing.Size(253, 20)
        Me.TextBox_ProcessEinteilung.TabIndex = 11
        Me.TextBox_ProcessEinteilung.Text = "Status Anzeige"
        '
        'Label_ProcessEinteilung
        '
        Me.Label_ProcessEinteilung.AutoSize = True
        Me.Label_ProcessEinteilung.Location = New System.Drawing.Point(12, 223)
        Me.Label_ProcessEinteilung.Name = "Label_ProcessEinteilung"
        Me.Label_ProcessEinteilung.Size = New System.Drawing.Size(94, 13)
        Me.Label_ProcessEinteilung.TabIndex = 10
        Me.Label_ProcessEinteilung.Text = "Process Einteilung"
        '
        'cmdProcessEinteilung
        '
        Me.cmdProcessEinteilung.Image = Global.SR_CH_Taskbar.My.Resources.Resources.PROCESS
        Me.cmdProcessEinteilung.Location = New System.Drawing.Point(15, 180)
        Me.cmdProcessEinteilung.Name = "cmdProcessEinteilung"
        Me.cmdProcessEinteilung.Size = New System.Drawing.Size(48, 40)
        Me.cmdProcessEinteilung.TabIndex = 9
        Me.cmdProcessEinteilung.UseVisualStyleBackColor = True
        '
        'Check_Fix_Label
        '
        Me.Check_Fix_Label.AutoSize = True
        Me.Check_Fix_Label.Location = New System.Drawing.Point(81, 151)
        Me.Check_Fix_Label.Name = "Check_Fix_Label"
        Me.Check_Fix_Label.Size = New System.Drawing.Size(75, 13)
        Me.Check_Fix_Label.TabIndex = 8
        Me.Check_Fix_Label.Text = "Check and Fix"
        '
        'cmdCheckFix
        '
        Me.cmdCheckFix.Image = Global.SR_CH_Taskbar.My.Resources.Resources.CheckFix
        Me.cmdCheckFix.Location = New System.Drawing.Point(84, 108)
        Me.cmdCheckFix.Name = "cmdCheckFix"
        Me.cmdCheckFix.Size = New System.Drawing.Size(48, 40)
        Me.cmdCheckFix.TabIndex = 7
        Me.cmdCheckFix.UseVisualStyleBackColor = True
        '
        'TextBox_PriretroFlex
        '
        Me.TextBox_PriretroFlex.Location = New System.Drawing.Point(11, 330)
        Me.TextBox_PriretroFlex.Name = "TextBox_PriretroFlex"
        Me.TextBox_PriretroFlex.Size = New System.Drawing.Size(179, 20)
        Me.TextBox_PriretroFlex.TabIndex = 6
        Me.TextBox_PriretroFlex.Text = "Status Anzeige"
        Me.TextBox_PriretroFlex.Visible = False
        '
        'Label_PriretroFLEX
        '
        Me.Label_PriretroFLEX.AutoSize = True
        Me.Label_PriretroFLEX.Location = New System.Drawing.Point(11, 313)
        Me.Label_PriretroFLEX.Name = "Label_PriretroFLEX"
        Me.Label_PriretroFLEX.Size = New System.Drawing.Size(80, 13)
        Me.Label_PriretroFLEX.TabIndex = 5
        Me.Label_PriretroFLEX.Text = "Priretro FLEX"
        Me.Label_PriretroFLEX.Visible = False
        '
        'cmdPriretroFlex
        '
        Me.cmdPriretroFlex.Image = Global.SR_CH_Taskbar.My.Resources.Resources.PriretroFlex
        Me.cmdPriretroFlex.Location = New System.Drawing.Point(11, 266)
        Me.cmdPriretroFlex.Name = "cmdPriretroFlex"
        Me.cmdPriretroFlex.Size = New System.Drawing.Size(48, 40)
        Me.cmdPriretroFlex.TabIndex = 4
        Me.cmdPriretroFlex.UseVisualStyleBackColor = True
        Me.cmdPriretroFlex.Visible = False
        '
        'Label_Inspector
        '
        Me.Label_Inspector.AutoSize = True
        Me.Label_Inspector.Location = New System.Drawing.Point(15, 151)
        Me.Label_Inspector.Name = "Label_Inspector"
        Me.Label_Inspector.Size = New System.Drawing.Size(51, 13)
        Me.Label_Inspector.TabIndex = 3
        Me.Label_Inspector.Text = "Inspector"
        '
        'cmdInspector
        '
        Me.cmdInspector.Image = Global.SR_CH_Taskbar.My.Resources.Resources.INSPECTOR
        Me.cmdInspector.Location = New System.Drawing.Point(15, 108)
        Me.cmdInspector.Name = "cmdInspector"
        Me.cmdInspector.Size = New System.Drawing.Size(48, 40)
        Me.cmdInspector.TabIndex = 2
        Me.cmdInspector.UseVisualStyleBackColor = True
        '
        'Label_Reporter
        '
        Me.Label_Reporter.AutoSize = True
        Me.Label_Reporter.Location = New System.Drawing.Point(711, 318)
        Me.Label_Reporter.Name = "Label_Reporter"
        Me.Label_Reporter.Size = New System.Drawing.Size(100, 13)
        Me.Label_Reporter.TabIndex = 1
        Me.Label_Reporter.Text = "Reporter Deaktivert"
        Me.Label_Reporter.Visible = False
        '
        'cmdReporter
        '
        Me.cmdReporter.Image = Global.SR_CH_Taskbar.My.Resources.Resources.Reporter
        Me.cmdReporter.Location = New System.Drawing.Point(711, 271)
        Me.cmdReporter.Name = "cmdReporter"
        Me.cmdReporter.Size = New System.Drawing.Size(48, 40)
        Me.cmdReporter.TabIndex = 0
        Me.cmdReporter.UseVisualStyleBackColor = True
        Me.cmdReporter.Visible = False
        '
        'Tab_INFO
        '
        Me.Tab_INFO.Controls.Add(Me.Label7)
        Me.Tab_INFO.Controls.Add(Me.Label6)
        Me.Tab_INFO.Controls.Add(Me.Label5)
        Me.Tab_INFO.Controls.Add(Me.Label4)
        Me.Tab_INFO.Controls.Add(Me.Label1)
        Me.Tab_INFO.Controls.Add(Me.Label_Line)
        Me.Tab_INFO.Controls.Add(Me.Label_GetWinversion)
        Me.Tab_INFO.Controls.Add(Me.Label_Text_WinVersion)
        Me.Tab_INFO.Controls.Add(Me.RichTextBox1)
        Me.Tab_INFO.Controls.Add(Me.Label_GetIp)
        Me.Tab_INFO.Controls.Add(Me.Label2)
        Me.Tab_INFO.Controls.Add(Me.Label3)
        Me.Tab_INFO.Controls.Add(Me.Label_IP)
        Me.Tab_INFO.Controls.Add(Me.Label_MSG_Version)
        Me.Tab_INFO.Controls.Add(Me.Label_GetPcName)
        Me.Tab_INFO.Controls.Add(Me.Label_Version)
        Me.Tab_INFO.Controls.Add(Me.Label_PCNAME)
        Me.Tab_INFO.Controls.Add(Me.Label_GetLic)
        Me.Tab_INFO.Controls.Add(Me.Label_Lic)
        Me.Tab_INFO.Location = New System.Drawing.Point(4, 22)
        Me.Tab_INFO.Name = "Tab_INFO"
        Me.Tab_INFO.Size = New System.Drawing.Size(824, 585)
        Me.Tab_INFO.TabIndex = 3
        Me.Tab_INFO.Text = "INFO"
        Me.Tab_INFO.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 1.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(3, 98)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(618, 4)
        Me.Label7.TabIndex = 43
        Me.Label7.Text = resources.GetString("Label7.Text")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 1.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(3, 81)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(618, 4)
        Me.Label6.TabIndex = 42
        Me.Label6.Text = resources.GetString("Label6.Text")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 1.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(3, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(618, 4)
        Me.Label5.TabIndex = 41
        Me.Label5.Text = resources.GetString("Label5.Text")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 1.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 47)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(618, 4)
        Me.Label4.TabIndex = 40
        Me.Label4.Text = resources.GetString("Label4.Text")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 1.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(618, 4)
        Me.Label1.TabIndex = 39
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'Label_Line
        '
        Me.Label_Line.AutoSize = True
        Me.Label_Line.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label_Line.Font = New System.Drawing.Font("Microsoft Sans Serif", 1.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Line.Location = New System.Drawing.Point(3, 13)
        Me.Label_Line.Name = "Label_Line"
        Me.Label_Line.Size = New System.Drawing.Size(618, 4)
        Me.Label_Line.TabIndex = 38
        Me.Label_Line.Text = resources.GetString("Label_Line.Text")
        '
        'Label_GetWinversion
        '
        Me.Label_GetWinversion.AutoSize = True
        Me.Label_GetWinversion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_GetWinversion.Location = New System.Drawing.Point(98, 51)
        Me.Label_GetWinversion.Name = "Label_GetWinversion"
        Me.Label_GetWinversion.Size = New System.Drawing.Size(28, 13)
        Me.Label_GetWinversion.TabIndex = 37
        Me.Label_GetWinversion.Text = "XXX"
        '
        'Label_Text_WinVersion
        '
        Me.Label_Text_WinVersion.AutoSize = True
        Me.Label_Text_WinVersion.Location = New System.Drawing.Point(0, 51)
        Me.Label_Text_WinVersion.Name = "Label_Text_WinVersion"
        Me.Label_Text_WinVersion.Size = New System.Drawing.Size(92, 13)
        Me.Label_Text_WinVersion.TabIndex = 36
        Me.Label_Text_WinVersion.Text = "Windows Version:"
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.RichTextBox1.Location = New System.Drawing.Point(0, 105)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(621, 428)
        Me.RichTextBox1.TabIndex = 35
        Me.RichTextBox1.Text = resources.GetString("RichTextBox1.Text")
        '
        'Label_GetIp
        '
        Me.Label_GetIp.AutoSize = True
        Me.Label_GetIp.Location = New System.Drawing.Point(98, 34)
        Me.Label_GetIp.Name = "Label_GetIp"
        Me.Label_GetIp.Size = New System.Drawing.Size(28, 13)
        Me.Label_GetIp.TabIndex = 5
        Me.Label_GetIp.Text = "XXX"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(0, 85)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 13)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "Version"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(0, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "MSG Nr."
        '
        'Label_IP
        '
        Me.Label_IP.AutoSize = True
        Me.Label_IP.Location = New System.Drawing.Point(0, 34)
        Me.Label_IP.Name = "Label_IP"
        Me.Label_IP.Size = New System.Drawing.Size(20, 13)
        Me.Label_IP.TabIndex = 4
        Me.Label_IP.Text = "IP:"
        '
        'Label_MSG_Version
        '
        Me.Label_MSG_Version.AutoSize = True
        Me.Label_MSG_Version.Location = New System.Drawing.Point(98, 68)
        Me.Label_MSG_Version.Name = "Label_MSG_Version"
        Me.Label_MSG_Version.Size = New System.Drawing.Size(28, 13)
        Me.Label_MSG_Version.TabIndex = 31
        Me.Label_MSG_Version.Text = "XXX"
        '
        'Label_GetPcName
        '
        Me.Label_GetPcName.AutoSize = True
        Me.Label_GetPcName.Location = New System.Drawing.Point(98, 17)
        Me.Label_GetPcName.Name = "Label_GetPcName"
        Me.Label_GetPcName.Size = New System.Drawing.Size(28, 13)
        Me.Label_GetPcName.TabIndex = 3
        Me.Label_GetPcName.Text = "XXX"
        '
        'Label_PCNAME
        '
        Me.Label_PCNAME.AutoSize = True
        Me.Label_PCNAME.Location = New System.Drawing.Point(0, 17)
        Me.Label_PCNAME.Name = "Label_PCNAME"
        Me.Label_PCNAME.Size = New System.Drawing.Size(55, 13)
        Me.Label_PCNAME.TabIndex = 2
        Me.Label_PCNAME.Text = "PCNAME:"
        '
        'Label_GetLic
        '
        Me.Label_GetLic.AutoSize = True
        Me.Label_GetLic.Location = New System.Drawing.Point(98, 0)
        Me.Label_GetLic.Name = "Label_GetLic"
        Me.Label_GetLic.Size = New System.Drawing.Size(28, 13)
        Me.Label_GetLic.TabIndex = 1
        Me.Label_GetLic.Text = "XXX"
        '
        'Label_Lic
        '
        Me.Label_Lic.AutoSize = True
        Me.Label_Lic.Location = New System.Drawing.Point(0, 0)
        Me.Label_Lic.Name = "Label_Lic"
        Me.Label_Lic.Size = New System.Drawing.Size(26, 13)
        Me.Label_Lic.TabIndex = 0
        Me.Label_Lic.Text = "LIC:"
        '
        'Tab_Support
        '
        Me.Tab_Support.Controls.Add(Me.TextBox_SupportAlternativTeamviewerPW)
        Me.Tab_Support.Controls.Add(Me.Label_SupportAlternativTeamviewerPW)
        Me.Tab_Support.Controls.Add(Me.TextBox_SupportStatus)
        Me.Tab_Support.Controls.Add(Me.TextBox_SupportAlternativLic)
        Me.Tab_Support.Controls.Add(Me.Label_SupportAlternativLic)
        Me.Tab_Support.Controls.Add(Me.TextBox_SupportAlternativFiliale)
        Me.Tab_Support.Controls.Add(Me.Label_SupportAlternativFiliale)
        Me.Tab_Support.Controls.Add(Me.TextBox_SupportAlternativTeamviewerID)
        Me.Tab_Support.Controls.Add(Me.Label_SupportAlternativTeamviewerID)
        Me.Tab_Support.Controls.Add(Me.TextBox_SupportAlternativeTelefon)
        Me.Tab_Support.Controls.Add(Me.Label_SupportAlternativeTelefon)
        Me.Tab_Support.Controls.Add(Me.TextBox_SupportAlternativeEmail)
        Me.Tab_Support.Controls.Add(Me.Label_SupportAlternativeEmail)
        Me.Tab_Support.Controls.Add(Me.CheckedListBox_SupportBereitsKontrolliert)
        Me.Tab_Support.Controls.Add(Me.Label_SuportBereitsKontrolliert)
        Me.Tab_Support.Controls.Add(Me.CheckedListBox_SupportArtZentrale)
        Me.Tab_Support.Controls.Add(Me.Label_SupportArtZentrale)
        Me.Tab_Support.Controls.Add(Me.Button_SupportAngangDelete)
        Me.Tab_Support.Controls.Add(Me.TextBox_SupportBetreff)
        Me.Tab_Support.Controls.Add(Me.Label_SupportBetreff)
        Me.Tab_Support.Controls.Add(Me.Label_SupportAttachments)
        Me.Tab_Support.Controls.Add(Me.ListBox_SupportAttachemnts)
        Me.Tab_Support.Controls.Add(Me.Button_SupportAttachments)
        Me.Tab_Support.Controls.Add(Me.TextBox_SupportErreichbar)
        Me.Tab_Support.Controls.Add(Me.Label_Erreichbar)
        Me.Tab_Support.Controls.Add(Me.Button_SupportSend)
        Me.Tab_Support.Controls.Add(Me.TextBox_SupportAnsprechperson)
        Me.Tab_Support.Controls.Add(Me.Label_SupportAnsprechsperson)
        Me.Tab_Support.Controls.Add(Me.RichTextBox_SupportKommentar)
        Me.Tab_Support.Controls.Add(Me.Label_DSGVO)
        Me.Tab_Support.Controls.Add(Me.CheckedListBox_SupportArt)
        Me.Tab_Support.Controls.Add(Me.Label_SupportArt)
        Me.Tab_Support.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Support.Name = "Tab_Support"
        Me.Tab_Support.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Support.Size = New System.Drawing.Size(824, 585)
        Me.Tab_Support.TabIndex = 4
        Me.Tab_Support.Text = "SUPPORT"
        Me.Tab_Support.UseVisualStyleBackColor = True
        '
        'TextBox_SupportAlternativTeamviewerPW
        '
        Me.TextBox_SupportAlternativTeamviewerPW.Location = New System.Drawing.Point(565, 520)
        Me.TextBox_SupportAlternativTeamviewerPW.Name = "TextBox_SupportAlternativTeamviewerPW"
        Me.TextBox_SupportAlternativTeamviewerPW.Size = New System.Drawing.Size(140, 20)
        Me.TextBox_SupportAlternativTeamviewerPW.TabIndex = 31
        '
        'Label_SupportAlternativTeamviewerPW
        '
        Me.Label_SupportAlternativTeamviewerPW.AutoSize = True
        Me.Label_SupportAlternativTeamviewerPW.Location = New System.Drawing.Point(562, 504)
        Me.Label_SupportAlternativTeamviewerPW.Name = "Label_SupportAlternativTeamviewerPW"
        Me.Label_SupportAlternativTeamviewerPW.Size = New System.Drawing.Size(114, 13)
        Me.Label_SupportAlternativTeamviewerPW.TabIndex = 30
        Me.Label_SupportAlternativTeamviewerPW.Text = "Teamviewer Passwort:"
        '
        'TextBox_SupportStatus
        '
        Me.TextBox_SupportStatus.Location = New System.Drawing.Point(476, 149)
        Me.TextBox_SupportStatus.Name = "TextBox_SupportStatus"
        Me.TextBox_SupportStatus.Size = New System.Drawing.Size(325, 20)
        Me.TextBox_SupportStatus.TabIndex = 29
        Me.TextBox_SupportStatus.Text = "Status Anzeige"
        Me.TextBox_SupportStatus.Visible = False
        '
        'TextBox_SupportAlternativLic
        '
        Me.TextBox_SupportAlternativLic.Location = New System.Drawing.Point(565, 559)
        Me.TextBox_SupportAlternativLic.Name = "TextBox_SupportAlternativLic"
        Me.TextBox_SupportAlternativLic.Size = New System.Drawing.Size(140, 20)
        Me.TextBox_SupportAlternativLic.TabIndex = 28
        '
        'Label_SupportAlternativLic
        '
        Me.Label_SupportAlternativLic.AutoSize = True
        Me.Label_SupportAlternativLic.Location = New System.Drawing.Point(562, 543)
        Me.Label_SupportAlternativLic.Name = "Label_SupportAlternativLic"
        Me.Label_SupportAlternativLic.Size = New System.Drawing.Size(66, 13)
        Me.Label_SupportAlternativLic.TabIndex = 27
        Me.Label_SupportAlternativLic.Text = "Lic Nummer:"
        '
        'TextBox_SupportAlternativFiliale
        '
        Me.TextBox_SupportAlternativFiliale.Location = New System.Drawing.Point(381, 559)
        Me.TextBox_SupportAlternativFiliale.Name = "TextBox_SupportAlternativFiliale"
        Me.TextBox_SupportAlternativFiliale.Size = New System.Drawing.Size(175, 20)
        Me.TextBox_SupportAlternativFiliale.TabIndex = 26
        '
        'Label_SupportAlternativFiliale
        '
        Me.Label_SupportAlternativFiliale.AutoSize = True
        Me.Label_SupportAlternativFiliale.Location = New System.Drawing.Point(378, 543)
        Me.Label_SupportAlternativFiliale.Name = "Label_SupportAlternativFiliale"
        Me.Label_SupportAlternativFiliale.Size = New System.Drawing.Size(72, 13)
        Me.Label_SupportAlternativFiliale.TabIndex = 25
        Me.Label_SupportAlternativFiliale.Text = "Firma / Filiale:"
        '
        'TextBox_SupportAlternativTeamviewerID
        '
        Me.TextBox_SupportAlternativTeamviewerID.Location = New System.Drawing.Point(381, 520)
        Me.TextBox_SupportAlternativTeamviewerID.Name = "TextBox_SupportAlternativTeamviewerID"
        Me.TextBox_SupportAlternativTeamviewerID.Size = New System.Drawing.Size(175, 20)
        Me.TextBox_SupportAlternativTeamviewerID.TabIndex = 24
        '
        'Label_SupportAlternativTeamviewerID
        '
        Me.Label_SupportAlternativTeamviewerID.AutoSize = True
        Me.Label_SupportAlternativTeamviewerID.Location = New System.Drawing.Point(378, 504)
        Me.Label_SupportAlternativTeamviewerID.Name = "Label_SupportAlternativTeamviewerID"
        Me.Label_SupportAlternativTeamviewerID.Size = New System.Drawing.Size(82, 13)
        Me.Label_SupportAlternativTeamviewerID.TabIndex = 23
        Me.Label_SupportAlternativTeamviewerID.Text = "Teamviewer ID:"
        '
        'TextBox_SupportAlternativeTelefon
        '
        Me.TextBox_SupportAlternativeTelefon.Location = New System.Drawing.Point(197, 559)
        Me.TextBox_SupportAlternativeTelefon.Name = "TextBox_SupportAlternativeTelefon"
        Me.TextBox_SupportAlternativeTelefon.Size = New System.Drawing.Size(175, 20)
        Me.TextBox_SupportAlternativeTelefon.TabIndex = 22
        '
        'Label_SupportAlternativeTelefon
        '
        Me.Label_SupportAlternativeTelefon.AutoSize = True
        Me.Label_SupportAlternativeTelefon.Location = New System.Drawing.Point(194, 543)
        Me.Label_SupportAlternativeTelefon.Name = "Label_SupportAlternativeTelefon"
        Me.Label_SupportAlternativeTelefon.Size = New System.Drawing.Size(46, 13)
        Me.Label_SupportAlternativeTelefon.TabIndex = 21
        Me.Label_SupportAlternativeTelefon.Text = "Telefon:"
        '
        'TextBox_SupportAlternativeEmail
        '
        Me.TextBox_SupportAlternativeEmail.Location = New System.Drawing.Point(197, 520)
        Me.TextBox_SupportAlternativeEmail.Name = "TextBox_SupportAlternativeEmail"
        Me.TextBox_SupportAlternativeEmail.Size = New System.Drawing.Size(175, 20)
        Me.TextBox_SupportAlternativeEmail.TabIndex = 20
        '
        'Label_SupportAlternativeEmail
        '
        Me.Label_SupportAlternativeEmail.AutoSize = True
        Me.Label_SupportAlternativeEmail.Location = New System.Drawing.Point(194, 504)
        Me.Label_SupportAlternativeEmail.Name = "Label_SupportAlternativeEmail"
        Me.Label_SupportAlternativeEmail.Size = New System.Drawing.Size(39, 13)
        Me.Label_SupportAlternativeEmail.TabIndex = 19
        Me.Label_SupportAlternativeEmail.Text = "E-Mail:"
        '
        'CheckedListBox_SupportBereitsKontrolliert
        '
        Me.CheckedListBox_SupportBereitsKontrolliert.CheckOnClick = True
        Me.CheckedListBox_SupportBereitsKontrolliert.FormattingEnabled = True
        Me.CheckedListBox_SupportBereitsKontrolliert.Items.AddRange(New Object() {"PC neu starten", "Peripheriegeraete neu starten", "Windows Updates", "Kabel / Stromzufuhr", "Antivirus Einstellungen", "Windows Berechtigungen", "Programm als Administrator gestartet"})
        Me.CheckedListBox_SupportBereitsKontrolliert.Location = New System.Drawing.Point(13, 19)
        Me.CheckedListBox_SupportBereitsKontrolliert.Name = "CheckedListBox_SupportBereitsKontrolliert"
        Me.CheckedListBox_SupportBereitsKontrolliert.Size = New System.Drawing.Size(212, 124)
        Me.CheckedListBox_SupportBereitsKontrolliert.TabIndex = 18
        '
        'Label_SuportBereitsKontrolliert
        '
        Me.Label_SuportBereitsKontrolliert.AutoSize = True
        Me.Label_SuportBereitsKontrolliert.Location = New System.Drawing.Point(10, 3)
        Me.Label_SuportBereitsKontrolliert.Name = "Label_SuportBereitsKontrolliert"
        Me.Label_SuportBereitsKontrolliert.Size = New System.Drawing.Size(93, 13)
        Me.Label_SuportBereitsKontrolliert.TabIndex = 17
        Me.Label_SuportBereitsKontrolliert.Text = "Bereits kontrolliert:"
        '
        'CheckedListBox_SupportArtZentrale
        '
        Me.CheckedListBox_SupportArtZentrale.CheckOnClick = True
        Me.CheckedListBox_SupportArtZentrale.FormattingEnabled = True
        Me.CheckedListBox_SupportArtZentrale.Items.AddRange(New Object() {"Zentral Lager ", "Auswertungen (Niedrig)", "Auswertungen (Mittel)", "Auswertungen (Hoch)", "Projekt (Niedrig)", "Projekt (Mittel)", "Projekt (Hoch)"})
        Me.CheckedListBox_SupportArtZentrale.Location = New System.Drawing.Point(476, 19)
        Me.CheckedListBox_SupportArtZentrale.Name = "CheckedListBox_SupportArtZentrale"
        Me.CheckedListBox_SupportArtZentrale.Size = New System.Drawing.Size(189, 124)
        Me.CheckedListBox_SupportArtZentrale.TabIndex = 16
        Me.CheckedListBox_SupportArtZentrale.Visible = False
        '
        'Label_SupportArtZentrale
        '
        Me.Label_SupportArtZentrale.AutoSize = True
        Me.Label_SupportArtZentrale.Location = New System.Drawing.Point(473, 3)
        Me.Label_SupportArtZentrale.Name = "Label_SupportArtZentrale"
        Me.Label_SupportArtZentrale.Size = New System.Drawing.Size(129, 13)
        Me.Label_SupportArtZentrale.TabIndex = 15
        Me.Label_SupportArtZentrale.Text = "Support Anfrage Zentrale:"
        Me.Label_SupportArtZentrale.Visible = False
        '
        'Button_SupportAngangDelete
        '
        Me.Button_SupportAngangDelete.Location = New System.Drawing.Point(599, 424)
        Me.Button_SupportAngangDelete.Name = "Button_SupportAngangDelete"
        Me.Button_SupportAngangDelete.Size = New System.Drawing.Size(202, 23)
        Me.Button_SupportAngangDelete.TabIndex = 14
        Me.Button_SupportAngangDelete.Text = "Markierten Anhang entfernen"
        Me.Button_SupportAngangDelete.UseVisualStyleBackColor = True
        '
        'TextBox_SupportBetreff
        '
        Me.TextBox_SupportBetreff.Location = New System.Drawing.Point(55, 148)
        Me.TextBox_SupportBetreff.Name = "TextBox_SupportBetreff"
        Me.TextBox_SupportBetreff.Size = New System.Drawing.Size(345, 20)
        Me.TextBox_SupportBetreff.TabIndex = 13
        '
        'Label_SupportBetreff
        '
        Me.Label_SupportBetreff.AutoSize = True
        Me.Label_SupportBetreff.Location = New System.Drawing.Point(10, 149)
        Me.Label_SupportBetreff.Name = "Label_SupportBetreff"
        Me.Label_SupportBetreff.Size = New System.Drawing.Size(41, 13)
        Me.Label_SupportBetreff.TabIndex = 12
        Me.Label_SupportBetreff.Text = "Betreff:"
        '
        'Label_SupportAttachments
        '
        Me.Label_SupportAttachments.AutoSize = True
        Me.Label_SupportAttachments.Location = New System.Drawing.Point(10, 434)
        Me.Label_SupportAttachments.Name = "Label_SupportAttachments"
        Me.Label_SupportAttachments.Size = New System.Drawing.Size(53, 13)
        Me.Label_SupportAttachments.TabIndex = 11
        Me.Label_SupportAttachments.Text = "Anhänge:"
        '
        'ListBox_SupportAttachemnts
        '
        Me.ListBox_SupportAttachemnts.FormattingEnabled = True
        Me.ListBox_SupportAttachemnts.Location = New System.Drawing.Point(10, 453)
        Me.ListBox_SupportAttachemnts.Name = "ListBox_SupportAttachemnts"
        Me.ListBox_SupportAttachemnts.Size = New System.Drawing.Size(791, 43)
        Me.ListBox_SupportAttachemnts.TabIndex = 10
        '
        'Button_SupportAttachments
        '
        Me.Button_SupportAttachments.Location = New System.Drawing.Point(86, 427)
        Me.Button_SupportAttachments.Name = "Button_SupportAttachments"
        Me.Button_SupportAttachments.Size = New System.Drawing.Size(119, 23)
        Me.Button_SupportAttachments.TabIndex = 9
        Me.Button_SupportAttachments.Text = "Datei anhängen"
        Me.Button_SupportAttachments.UseVisualStyleBackColor = True
        '
        'TextBox_SupportErreichbar
        '
        Me.TextBox_SupportErreichbar.Location = New System.Drawing.Point(13, 559)
        Me.TextBox_SupportErreichbar.Name = "TextBox_SupportErreichbar"
        Me.TextBox_SupportErreichbar.Size = New System.Drawing.Size(175, 20)
        Me.TextBox_SupportErreichbar.TabIndex = 8
        '
        'Label_Erreichbar
        '
        Me.Label_Erreichbar.AutoSize = True
        Me.Label_Erreichbar.Location = New System.Drawing.Point(10, 543)
        Me.Label_Erreichbar.Name = "Label_Erreichbar"
        Me.Label_Erreichbar.Size = New System.Drawing.Size(141, 13)
        Me.Label_Erreichbar.TabIndex = 7
        Me.Label_Erreichbar.Text = "Wann am besten erreichbar:"
        '
        'Button_SupportSend
        '
        Me.Button_SupportSend.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.Button_SupportSend.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_SupportSend.Location = New System.Drawing.Point(623, 175)
        Me.Button_SupportSend.Name = "Button_SupportSend"
        Me.Button_SupportSend.Size = New System.Drawing.Size(178, 32)
        Me.Button_SupportSend.TabIndex = 6
        Me.Button_SupportSend.Text = "Anfrage senden"
        Me.Button_SupportSend.UseVisualStyleBackColor = False
        '
        'TextBox_SupportAnsprechperson
        '
        Me.TextBox_SupportAnsprechperson.Location = New System.Drawing.Point(13, 520)
        Me.TextBox_SupportAnsprechperson.Name = "TextBox_SupportAnsprechperson"
        Me.TextBox_SupportAnsprechperson.Size = New System.Drawing.Size(175, 20)
        Me.TextBox_SupportAnsprechperson.TabIndex = 5
        '
        'Label_SupportAnsprechsperson
        '
        Me.Label_SupportAnsprechsperson.AutoSize = True
        Me.Label_SupportAnsprechsperson.Location = New System.Drawing.Point(10, 504)
        Me.Label_SupportAnsprechsperson.Name = "Label_SupportAnsprechsperson"
        Me.Label_SupportAnsprechsperson.Size = New System.Drawing.Size(87, 13)
        Me.Label_SupportAnsprechsperson.TabIndex = 4
        Me.Label_SupportAnsprechsperson.Text = "Ansprechperson:"
        '
        'RichTextBox_SupportKommentar
        '
        Me.RichTextBox_SupportKommentar.Location = New System.Drawing.Point(9, 213)
        Me.RichTextBox_SupportKommentar.Name = "RichTextBox_SupportKommentar"
        Me.RichTextBox_SupportKommentar.Size = New System.Drawing.Size(792, 205)
        Me.RichTextBox_SupportKommentar.TabIndex = 3
        Me.RichTextBox_SupportKommentar.Text = ""
        Me.RichTextBox_SupportKommentar.WordWrap = False
        '
        'Label_DSGVO
        '
        Me.Label_DSGVO.AutoSize = True
        Me.Label_DSGVO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_DSGVO.Location = New System.Drawing.Point(10, 171)
        Me.Label_DSGVO.Name = "Label_DSGVO"
        Me.Label_DSGVO.Size = New System.Drawing.Size(506, 39)
        Me.Label_DSGVO.TabIndex = 2
        Me.Label_DSGVO.Text = resources.GetString("Label_DSGVO.Text")
        '
        'CheckedListBox_SupportArt
        '
        Me.CheckedListBox_SupportArt.CheckOnClick = True
        Me.CheckedListBox_SupportArt.FormattingEnabled = True
        Me.CheckedListBox_SupportArt.Items.AddRange(New Object() {"SR funktioniert nicht mehr", "SR funktioniert nur teilweise", "Frage zur Anwendung von SR", "Peripheriegeraete (Scanner, Drucker etc.)", "Auswertungen (Reporter)", "PC funktioniert nicht mehr", "PC funktioniert nur Teilweise", "Installationen"})
        Me.CheckedListBox_SupportArt.Location = New System.Drawing.Point(231, 19)
        Me.CheckedListBox_SupportArt.Name = "CheckedListBox_SupportArt"
        Me.CheckedListBox_SupportArt.Size = New System.Drawing.Size(239, 124)
        Me.CheckedListBox_SupportArt.TabIndex = 1
        '
        'Label_SupportArt
        '
        Me.Label_SupportArt.AutoSize = True
        Me.Label_SupportArt.Location = New System.Drawing.Point(228, 3)
        Me.Label_SupportArt.Name = "Label_SupportArt"
        Me.Label_SupportArt.Size = New System.Drawing.Size(192, 13)
        Me.Label_SupportArt.TabIndex = 0
        Me.Label_SupportArt.Text = "Welche Art von Support benötigen Sie:"
        '
        'Tab_CFG
        '
        Me.Tab_CFG.AutoScroll = True
        Me.Tab_CFG.BackColor = System.Drawing.Color.Transparent
        Me.Tab_CFG.Controls.Add(Me.Pass_FTP_Upload_TextBox)
        Me.Tab_CFG.Controls.Add(Me.Label_Pass_FTP_Upload)
        Me.Tab_CFG.Controls.Add(Me.User_FTP_Upload_TextBox)
        Me.Tab_CFG.Controls.Add(Me.Label_User_FTP_Upload)
        Me.Tab_CFG.Controls.Add(Me.Pfad_FTP_Upload_TextBox)
        Me.Tab_CFG.Controls.Add(Me.Label_Pfad_FTP_Upload)
        Me.Tab_CFG.Controls.Add(Me.CheckBox_LowPriority)
        Me.Tab_CFG.Controls.Add(Me.ComboBox_MailSSL)
        Me.Tab_CFG.Controls.Add(Me.TextBox_MailFrom)
        Me.Tab_CFG.Controls.Add(Me.Label_MailFrom)
        Me.Tab_CFG.Controls.Add(Me.TextBox_MailPASS)
        Me.Tab_CFG.Controls.Add(Me.Label_MailPass)
        Me.Tab_CFG.Controls.Add(Me.TextBox_MailUser)
        Me.Tab_CFG.Controls.Add(Me.Label_MailUser)
        Me.Tab_CFG.Controls.Add(Me.Label_MailSSL)
        Me.Tab_CFG.Controls.Add(Me.TextBox_MailPort)
        Me.Tab_CFG.Controls.Add(Me.Label_MailPort)
        Me.Tab_CFG.Controls.Add(Me.TextBox_MailHost)
        Me.Tab_CFG.Controls.Add(Me.Label_MailHost)
        Me.Tab_CFG.Controls.Add(Me.CheckBox_MailOwn)
        Me.Tab_CFG.Controls.Add(Me.CheckBox_MailGoogle)
        Me.Tab_CFG.Controls.Add(Me.CheckBox_MailTeamwox)
        Me.Tab_CFG.Controls.Add(Me.CheckBox_Franzoesisch)
        Me.Tab_CFG.Controls.Add(Me.CheckBox_Deutsch)
        Me.Tab_CFG.Controls.Add(Me.TextBox_SupportTeamviewerPW)
        Me.Tab_CFG.Controls.Add(Me.Label_TeamviewerPW)
        Me.Tab_CFG.Controls.Add(Me.TaskbarSupportZentale_CheckBox)
        Me.Tab_CFG.Controls.Add(Me.TaskbarSupport_CheckBox)
        Me.Tab_CFG.Controls.Add(Me.TextBox_SupportTeamviewerID)
        Me.Tab_CFG.Controls.Add(Me.Label_TeamviewerID)
        Me.Tab_CFG.Controls.Add(Me.TextBox_SupportTelefon)
        Me.Tab_CFG.Controls.Add(Me.Label_Telefon)
        Me.Tab_CFG.Controls.Add(Me.TextBox_SupportEMail)
        Me.Tab_CFG.Controls.Add(Me.Label_EMail)
        Me.Tab_CFG.Controls.Add(Me.TextBox_SupportFirma)
        Me.Tab_CFG.Controls.Add(Me.Label_Firma)
        Me.Tab_CFG.Controls.Add(Me.PfadBackup_TextBox)
        Me.Tab_CFG.Controls.Add(Me.Label_PfadBackup)
        Me.Tab_CFG.Controls.Add(Me.AdminPW_Label)
        Me.Tab_CFG.Controls.Add(Me.Admin_TextBox)
        Me.Tab_CFG.Controls.Add(Me.Zeiterfassungs_Model_ID_TextBox)
        Me.Tab_CFG.Controls.Add(Me.Label_Zeiterfassungs_Model_ID)
        Me.Tab_CFG.Controls.Add(Me.SQLinstance_TextBox)
        Me.Tab_CFG.Controls.Add(Me.Label_SQLinstance)
        Me.Tab_CFG.Controls.Add(Me.SQL_Version2014_CheckBox)
        Me.Tab_CFG.Controls.Add(Me.Admin_CheckBox)
        Me.Tab_CFG.Controls.Add(Me.TS_CheckBox)
        Me.Tab_CFG.Controls.Add(Me.Pdf2SrFlex_TextBox)
        Me.Tab_CFG.Controls.Add(Me.Label_Pdf2SrFlex)
        Me.Tab_CFG.Controls.Add(Me.Pass_IFTP_TextBox)
        Me.Tab_CFG.Controls.Add(Me.PassIFTP)
        Me.Tab_CFG.Controls.Add(Me.User_IFTP_TextBox)
        Me.Tab_CFG.Controls.Add(Me.UserIFTP)
        Me.Tab_CFG.Controls.Add(Me.Pfad_IFTP_TextBox)
        Me.Tab_CFG.Controls.Add(Me.PfadIFTP)
        Me.Tab_CFG.Controls.Add(Me.Inspector_EXE_TextBox)
        Me.Tab_CFG.Controls.Add(Me.PfadInspectorExe)
        Me.Tab_CFG.Controls.Add(Me.Reporter_EXE_TextBox)
        Me.Tab_CFG.Controls.Add(Me.Lalbel_PfadReporterExe)
        Me.Tab_CFG.Controls.Add(Me.Teamviewer_EXE_TextBox)
        Me.Tab_CFG.Controls.Add(Me.PfadTeamviewerExe)
        Me.Tab_CFG.Controls.Add(Me.cmdSave)
        Me.Tab_CFG.Controls.Add(Me.SR_EXE_TextBox)
        Me.Tab_CFG.Controls.Add(Me.PfadSREXE)
        Me.Tab_CFG.Location = New System.Drawing.Point(4, 22)
        Me.Tab_CFG.Name = "Tab_CFG"
        Me.Tab_CFG.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_CFG.Size = New System.Drawing.Size(824, 585)
        Me.Tab_CFG.TabIndex = 1
        Me.Tab_CFG.Text = "CFG"
        '
        'Pass_FTP_Upload_TextBox
        '
        Me.Pass_FTP_Upload_TextBox.Location = New System.Drawing.Point(126, 143)
        Me.Pass_FTP_Upload_TextBox.Name = "Pass_FTP_Upload_TextBox"
        Me.Pass_FTP_Upload_TextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.Pass_FTP_Upload_TextBox.Size = New System.Drawing.Size(548, 20)
        Me.Pass_FTP_Upload_TextBox.TabIndex = 94
        '
        'Label_Pass_FTP_Upload
        '
        Me.Label_Pass_FTP_Upload.AutoSize = True
        Me.Label_Pass_FTP_Upload.Location = New System.Drawing.Point(6, 150)
        Me.Label_Pass_FTP_Upload.Name = "Label_Pass_FTP_Upload"
        Me.Label_Pass_FTP_Upload.Size = New System.Drawing.Size(90, 13)
        Me.Label_Pass_FTP_Upload.TabIndex = 93
        Me.Label_Pass_FTP_Upload.Text = "Pass FTP Upload"
        '
        'User_FTP_Upload_TextBox
        '
        Me.User_FTP_Upload_TextBox.Location = New System.Drawing.Point(126, 118)
        Me.User_FTP_Upload_TextBox.Name = "User_FTP_Upload_TextBox"
        Me.User_FTP_Upload_TextBox.Size = New System.Drawing.Size(548, 20)
        Me.User_FTP_Upload_TextBox.TabIndex = 92
        '
        'Label_User_FTP_Upload
        '
        Me.Label_User_FTP_Upload.AutoSize = True
        Me.Label_User_FTP_Upload.Location = New System.Drawing.Point(6, 125)
        Me.Label_User_FTP_Upload.Name = "Label_User_FTP_Upload"
        Me.Label_User_FTP_Upload.Size = New System.Drawing.Size(89, 13)
        Me.Label_User_FTP_Upload.TabIndex = 91
        Me.Label_User_FTP_Upload.Text = "User FTP Upload"
        '
        'Pfad_FTP_Upload_TextBox
        '
        Me.Pfad_FTP_Upload_TextBox.Location = New System.Drawing.Point(126, 94)
        Me.Pfad_FTP_Upload_TextBox.Name = "Pfad_FTP_Upload_TextBox"
        Me.Pfad_FTP_Upload_TextBox.Size = New System.Drawing.Size(548, 20)
        Me.Pfad_FTP_Upload_TextBox.TabIndex = 90
        '
        'Label_Pfad_FTP_Upload
        '
        Me.Label_Pfad_FTP_Upload.AutoSize = True
        Me.Label_Pfad_FTP_Upload.Location = New System.Drawing.Point(6, 101)
        Me.Label_Pfad_FTP_Upload.Name = "Label_Pfad_FTP_Upload"
        Me.Label_Pfad_FTP_Upload.Size = New System.Drawing.Size(89, 13)
        Me.Label_Pfad_FTP_Upload.TabIndex = 89
        Me.Label_Pfad_FTP_Upload.Text = "Pfad FTP Upload"
        '
        'CheckBox_LowPriority
        '
        Me.CheckBox_LowPriority.AutoSize = True
        Me.CheckBox_LowPriority.Location = New System.Drawing.Point(720, 148)
        Me.CheckBox_LowPriority.Name = "CheckBox_LowPriority"
        Me.CheckBox_LowPriority.Size = New System.Drawing.Size(80, 17)
        Me.CheckBox_LowPriority.TabIndex = 88
        Me.CheckBox_LowPriority.Text = "Low Priority"
        Me.CheckBox_LowPriority.UseVisualStyleBackColor = True
        '
        'ComboBox_MailSSL
        '
        Me.ComboBox_MailSSL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_MailSSL.FormattingEnabled = True
        Me.ComboBox_MailSSL.Items.AddRange(New Object() {"TRUE", "FALSE"})
        Me.ComboBox_MailSSL.Location = New System.Drawing.Point(506, 482)
        Me.ComboBox_MailSSL.Name = "ComboBox_MailSSL"
        Me.ComboBox_MailSSL.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox_MailSSL.TabIndex = 87
        Me.ComboBox_MailSSL.Visible = False
        '
        'TextBox_MailFrom
        '
        Me.TextBox_MailFrom.Location = New System.Drawing.Point(506, 559)
        Me.TextBox_MailFrom.Name = "TextBox_MailFrom"
        Me.TextBox_MailFrom.Size = New System.Drawing.Size(254, 20)
        Me.TextBox_MailFrom.TabIndex = 86
        Me.TextBox_MailFrom.Visible = False
        '
        'Label_MailFrom
        '
        Me.Label_MailFrom.AutoSize = True
        Me.Label_MailFrom.Location = New System.Drawing.Point(412, 559)
        Me.Label_MailFrom.Name = "Label_MailFrom"
        Me.Label_MailFrom.Size = New System.Drawing.Size(74, 13)
        Me.Label_MailFrom.TabIndex = 85
        Me.Label_MailFrom.Text = "SMTP FROM:"
        Me.Label_MailFrom.Visible = False
        '
        'TextBox_MailPASS
        '
        Me.TextBox_MailPASS.Location = New System.Drawing.Point(506, 532)
        Me.TextBox_MailPASS.Name = "TextBox_MailPASS"
        Me.TextBox_MailPASS.Size = New System.Drawing.Size(254, 20)
        Me.TextBox_MailPASS.TabIndex = 84
        Me.TextBox_MailPASS.Visible = False
        '
        'Label_MailPass
        '
        Me.Label_MailPass.AutoSize = True
        Me.Label_MailPass.Location = New System.Drawing.Point(412, 532)
        Me.Label_MailPass.Name = "Label_MailPass"
        Me.Label_MailPass.Size = New System.Drawing.Size(71, 13)
        Me.Label_MailPass.TabIndex = 83
        Me.Label_MailPass.Text = "SMTP PASS:"
        Me.Label_MailPass.Visible = False
        '
        'TextBox_MailUser
        '
        Me.TextBox_MailUser.Location = New System.Drawing.Point(506, 507)
        Me.TextBox_MailUser.Name = "TextBox_MailUser"
        Me.TextBox_MailUser.Size = New System.Drawing.Size(254, 20)
        Me.TextBox_MailUser.TabIndex = 82
        Me.TextBox_MailUser.Visible = False
        '
        'Label_MailUser
        '
        Me.Label_MailUser.AutoSize = True
        Me.Label_MailUser.Location = New System.Drawing.Point(412, 507)
        Me.Label_MailUser.Name = "Label_MailUser"
        Me.Label_MailUser.Size = New System.Drawing.Size(73, 13)
        Me.Label_MailUser.TabIndex = 81
        Me.Label_MailUser.Text = "SMTP USER:"
        Me.Label_MailUser.Visible = False
        '
        'Label_MailSSL
        '
        Me.Label_MailSSL.AutoSize = True
        Me.Label_MailSSL.Location = New System.Drawing.Point(412, 482)
        Me.Label_MailSSL.Name = "Label_MailSSL"
        Me.Label_MailSSL.Size = New System.Drawing.Size(63, 13)
        Me.Label_MailSSL.TabIndex = 79
        Me.Label_MailSSL.Text = "SMTP SSL:"
        Me.Label_MailSSL.Visible = False
        '
        'TextBox_MailPort
        '
        Me.TextBox_MailPort.Location = New System.Drawing.Point(506, 456)
        Me.TextBox_MailPort.Name = "TextBox_MailPort"
        Me.TextBox_MailPort.Size = New System.Drawing.Size(254, 20)
        Me.TextBox_MailPort.TabIndex = 78
        Me.TextBox_MailPort.Visible = False
        '
        'Label_MailPort
        '
        Me.Label_MailPort.AutoSize = True
        Me.Label_MailPort.Location = New System.Drawing.Point(412, 456)
        Me.Label_MailPort.Name = "Label_MailPort"
        Me.Label_MailPort.Size = New System.Drawing.Size(73, 13)
        Me.Label_MailPort.TabIndex = 77
        Me.Label_MailPort.Text = "SMTP PORT:"
        Me.Label_MailPort.Visible = False
        '
        'TextBox_MailHost
        '
        Me.TextBox_MailHost.Location = New System.Drawing.Point(506, 429)
        Me.TextBox_MailHost.Name = "TextBox_MailHost"
        Me.TextBox_MailHost.Size = New System.Drawing.Size(254, 20)
        Me.TextBox_MailHost.TabIndex = 76
        Me.TextBox_MailHost.Visible = False
        '
        'Label_MailHost
        '
        Me.Label_MailHost.AutoSize = True
        Me.Label_MailHost.Location = New System.Drawing.Point(412, 429)
        Me.Label_MailHost.Name = "Label_MailHost"
        Me.Label_MailHost.Size = New System.Drawing.Size(73, 13)
        Me.Label_MailHost.TabIndex = 75
        Me.Label_MailHost.Text = "SMTP HOST:"
        Me.Label_MailHost.Visible = False
        '
        'CheckBox_MailOwn
        '
        Me.CheckBox_MailOwn.AutoSize = True
        Me.CheckBox_MailOwn.Location = New System.Drawing.Point(417, 400)
        Me.CheckBox_MailOwn.Name = "CheckBox_MailOwn"
        Me.CheckBox_MailOwn.Size = New System.Drawing.Size(94, 17)
        Me.CheckBox_MailOwn.TabIndex = 74
        Me.CheckBox_MailOwn.Text = "Mail over Own"
        Me.CheckBox_MailOwn.UseVisualStyleBackColor = True
        Me.CheckBox_MailOwn.Visible = False
        '
        'CheckBox_MailGoogle
        '
        Me.CheckBox_MailGoogle.AutoSize = True
        Me.CheckBox_MailGoogle.Location = New System.Drawing.Point(417, 377)
        Me.CheckBox_MailGoogle.Name = "CheckBox_MailGoogle"
        Me.CheckBox_MailGoogle.Size = New System.Drawing.Size(106, 17)
        Me.CheckBox_MailGoogle.TabIndex = 73
        Me.CheckBox_MailGoogle.Text = "Mail over Google"
        Me.CheckBox_MailGoogle.UseVisualStyleBackColor = True
        Me.CheckBox_MailGoogle.Visible = False
        '
        'CheckBox_MailTeamwox
        '
        Me.CheckBox_MailTeamwox.AutoSize = True
        Me.CheckBox_MailTeamwox.Checked = True
        Me.CheckBox_MailTeamwox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_MailTeamwox.Location = New System.Drawing.Point(417, 354)
        Me.CheckBox_MailTeamwox.Name = "CheckBox_MailTeamwox"
        Me.CheckBox_MailTeamwox.Size = New System.Drawing.Size(118, 17)
        Me.CheckBox_MailTeamwox.TabIndex = 72
        Me.CheckBox_MailTeamwox.Text = "Mail over Teamwox"
        Me.CheckBox_MailTeamwox.UseVisualStyleBackColor = True
        Me.CheckBox_MailTeamwox.Visible = False
        '
        'CheckBox_Franzoesisch
        '
        Me.CheckBox_Franzoesisch.AutoSize = True
        Me.CheckBox_Franzoesisch.Location = New System.Drawing.Point(720, 125)
        Me.CheckBox_Franzoesisch.Name = "CheckBox_Franzoesisch"
        Me.CheckBox_Franzoesisch.Size = New System.Drawing.Size(66, 17)
        Me.CheckBox_Franzoesisch.TabIndex = 71
        Me.CheckBox_Franzoesisch.Text = "Français"
        Me.CheckBox_Franzoesisch.UseVisualStyleBackColor = True
        '
        'CheckBox_Deutsch
        '
        Me.CheckBox_Deutsch.AutoSize = True
        Me.CheckBox_Deutsch.Location = New System.Drawing.Point(720, 101)
        Me.CheckBox_Deutsch.Name = "CheckBox_Deutsch"
        Me.CheckBox_Deutsch.Size = New System.Drawing.Size(66, 17)
        Me.CheckBox_Deutsch.TabIndex = 70
        Me.CheckBox_Deutsch.Text = "Deutsch"
        Me.CheckBox_Deutsch.UseVisualStyleBackColor = True
        '
        'TextBox_SupportTeamviewerPW
        '
        Me.TextBox_SupportTeamviewerPW.Location = New System.Drawing.Point(142, 479)
        Me.TextBox_SupportTeamviewerPW.Name = "TextBox_SupportTeamviewerPW"
        Me.TextBox_SupportTeamviewerPW.Size = New System.Drawing.Size(254, 20)
        Me.TextBox_SupportTeamviewerPW.TabIndex = 69
        '
        'Label_TeamviewerPW
        '
        Me.Label_TeamviewerPW.AutoSize = True
        Me.Label_TeamviewerPW.Location = New System.Drawing.Point(6, 482)
        Me.Label_TeamviewerPW.Name = "Label_TeamviewerPW"
        Me.Label_TeamviewerPW.Size = New System.Drawing.Size(114, 13)
        Me.Label_TeamviewerPW.TabIndex = 68
        Me.Label_TeamviewerPW.Text = "Teamviewer Passwort:"
        '
        'TaskbarSupportZentale_CheckBox
        '
        Me.TaskbarSupportZentale_CheckBox.AutoSize = True
        Me.TaskbarSupportZentale_CheckBox.Location = New System.Drawing.Point(126, 354)
        Me.TaskbarSupportZentale_CheckBox.Name = "TaskbarSupportZentale_CheckBox"
        Me.TaskbarSupportZentale_CheckBox.Size = New System.Drawing.Size(147, 17)
        Me.TaskbarSupportZentale_CheckBox.TabIndex = 67
        Me.TaskbarSupportZentale_CheckBox.Text = "Taskbar Support Zentrale"
        Me.TaskbarSupportZentale_CheckBox.UseVisualStyleBackColor = True
        Me.TaskbarSupportZentale_CheckBox.Visible = False
        '
        'TaskbarSupport_CheckBox
        '
        Me.TaskbarSupport_CheckBox.AutoSize = True
        Me.TaskbarSupport_CheckBox.Location = New System.Drawing.Point(9, 354)
        Me.TaskbarSupport_CheckBox.Name = "TaskbarSupport_CheckBox"
        Me.TaskbarSupport_CheckBox.Size = New System.Drawing.Size(105, 17)
        Me.TaskbarSupport_CheckBox.TabIndex = 66
        Me.TaskbarSupport_CheckBox.Text = "Taskbar Support"
        Me.TaskbarSupport_CheckBox.UseVisualStyleBackColor = True
        '
        'TextBox_SupportTeamviewerID
        '
        Me.TextBox_SupportTeamviewerID.Location = New System.Drawing.Point(142, 453)
        Me.TextBox_SupportTeamviewerID.Name = "TextBox_SupportTeamviewerID"
        Me.TextBox_SupportTeamviewerID.Size = New System.Drawing.Size(254, 20)
        Me.TextBox_SupportTeamviewerID.TabIndex = 65
        '
        'Label_TeamviewerID
        '
        Me.Label_TeamviewerID.AutoSize = True
        Me.Label_TeamviewerID.Location = New System.Drawing.Point(6, 456)
        Me.Label_TeamviewerID.Name = "Label_TeamviewerID"
        Me.Label_TeamviewerID.Size = New System.Drawing.Size(82, 13)
        Me.Label_TeamviewerID.TabIndex = 64
        Me.Label_TeamviewerID.Text = "Teamviewer ID:"
        '
        'TextBox_SupportTelefon
        '
        Me.TextBox_SupportTelefon.Location = New System.Drawing.Point(142, 430)
        Me.TextBox_SupportTelefon.Name = "TextBox_SupportTelefon"
        Me.TextBox_SupportTelefon.Size = New System.Drawing.Size(254, 20)
        Me.TextBox_SupportTelefon.TabIndex = 63
        '
        'Label_Telefon
        '
        Me.Label_Telefon.AutoSize = True
        Me.Label_Telefon.Location = New System.Drawing.Point(6, 433)
        Me.Label_Telefon.Name = "Label_Telefon"
        Me.Label_Telefon.Size = New System.Drawing.Size(46, 13)
        Me.Label_Telefon.TabIndex = 62
        Me.Label_Telefon.Text = "Telefon:"
        '
        'TextBox_SupportEMail
        '
        Me.TextBox_SupportEMail.Location = New System.Drawing.Point(142, 406)
        Me.TextBox_SupportEMail.Name = "TextBox_SupportEMail"
        Me.TextBox_SupportEMail.Size = New System.Drawing.Size(254, 20)
        Me.TextBox_SupportEMail.TabIndex = 61
        '
        'Label_EMail
        '
        Me.Label_EMail.AutoSize = True
        Me.Label_EMail.Location = New System.Drawing.Point(6, 409)
        Me.Label_EMail.Name = "Label_EMail"
        Me.Label_EMail.Size = New System.Drawing.Size(39, 13)
        Me.Label_EMail.TabIndex = 60
        Me.Label_EMail.Text = "E-Mail:"
        '
        'TextBox_SupportFirma
        '
        Me.TextBox_SupportFirma.Location = New System.Drawing.Point(142, 381)
        Me.TextBox_SupportFirma.Name = "TextBox_SupportFirma"
        Me.TextBox_SupportFirma.Size = New System.Drawing.Size(254, 20)
        Me.TextBox_SupportFirma.TabIndex = 59
        '
        'Label_Firma
        '
        Me.Label_Firma.AutoSize = True
        Me.Label_Firma.Location = New System.Drawing.Point(6, 384)
        Me.Label_Firma.Name = "Label_Firma"
        Me.Label_Firma.Size = New System.Drawing.Size(72, 13)
        Me.Label_Firma.TabIndex = 58
        Me.Label_Firma.Text = "Firma / Filiale:"
        '
        'PfadBackup_TextBox
        '
        Me.PfadBackup_TextBox.Location = New System.Drawing.Point(126, 290)
        Me.PfadBackup_TextBox.Name = "PfadBackup_TextBox"
        Me.PfadBackup_TextBox.Size = New System.Drawing.Size(548, 20)
        Me.PfadBackup_TextBox.TabIndex = 57
        Me.PfadBackup_TextBox.Visible = False
        '
        'Label_PfadBackup
        '
        Me.Label_PfadBackup.AutoSize = True
        Me.Label_PfadBackup.Location = New System.Drawing.Point(6, 297)
        Me.Label_PfadBackup.Name = "Label_PfadBackup"
        Me.Label_PfadBackup.Size = New System.Drawing.Size(69, 13)
        Me.Label_PfadBackup.TabIndex = 56
        Me.Label_PfadBackup.Text = "Pfad Backup"
        Me.Label_PfadBackup.Visible = False
        '
        'AdminPW_Label
        '
        Me.AdminPW_Label.AutoSize = True
        Me.AdminPW_Label.Location = New System.Drawing.Point(717, 169)
        Me.AdminPW_Label.Name = "AdminPW_Label"
        Me.AdminPW_Label.Size = New System.Drawing.Size(60, 13)
        Me.AdminPW_Label.TabIndex = 55
        Me.AdminPW_Label.Text = "Admin PW:"
        '
        'Admin_TextBox
        '
        Me.Admin_TextBox.Location = New System.Drawing.Point(716, 185)
        Me.Admin_TextBox.Name = "Admin_TextBox"
        Me.Admin_TextBox.Size = New System.Drawing.Size(100, 20)
        Me.Admin_TextBox.TabIndex = 54
        '
        'Zeiterfassungs_Model_ID_TextBox
        '
        Me.Zeiterfassungs_Model_ID_TextBox.Location = New System.Drawing.Point(126, 243)
        Me.Zeiterfassungs_Model_ID_TextBox.Name = "Zeiterfassungs_Model_ID_TextBox"
        Me.Zeiterfassungs_Model_ID_TextBox.Size = New System.Drawing.Size(548, 20)
        Me.Zeiterfassungs_Model_ID_TextBox.TabIndex = 53
        '
        'Label_Zeiterfassungs_Model_ID
        '
        Me.Label_Zeiterfassungs_Model_ID.AutoSize = True
        Me.Label_Zeiterfassungs_Model_ID.Location = New System.Drawing.Point(6, 250)
        Me.Label_Zeiterfassungs_Model_ID.Name = "Label_Zeiterfassungs_Model_ID"
        Me.Label_Zeiterfassungs_Model_ID.Size = New System.Drawing.Size(122, 13)
        Me.Label_Zeiterfassungs_Model_ID.TabIndex = 52
        Me.Label_Zeiterfassungs_Model_ID.Text = "Zeiterfassung Modell ID "
        '
        'SQLinstance_TextBox
        '
        Me.SQLinstance_TextBox.Location = New System.Drawing.Point(126, 71)
        Me.SQLinstance_TextBox.Name = "SQLinstance_TextBox"
        Me.SQLinstance_TextBox.Size = New System.Drawing.Size(548, 20)
        Me.SQLinstance_TextBox.TabIndex = 51
        '
        'Label_SQLinstance
        '
        Me.Label_SQLinstance.AutoSize = True
        Me.Label_SQLinstance.Location = New System.Drawing.Point(6, 78)
        Me.Label_SQLinstance.Name = "Label_SQLinstance"
        Me.Label_SQLinstance.Size = New System.Drawing.Size(71, 13)
        Me.Label_SQLinstance.TabIndex = 50
        Me.Label_SQLinstance.Text = "SQL instance"
        '
        'SQL_Version2014_CheckBox
        '
        Me.SQL_Version2014_CheckBox.AutoSize = True
        Me.SQL_Version2014_CheckBox.Location = New System.Drawing.Point(720, 77)
        Me.SQL_Version2014_CheckBox.Name = "SQL_Version2014_CheckBox"
        Me.SQL_Version2014_CheckBox.Size = New System.Drawing.Size(74, 17)
        Me.SQL_Version2014_CheckBox.TabIndex = 49
        Me.SQL_Version2014_CheckBox.Text = "SQL 2014"
        Me.SQL_Version2014_CheckBox.UseVisualStyleBackColor = True
        '
        'Admin_CheckBox
        '
        Me.Admin_CheckBox.AutoSize = True
        Me.Admin_CheckBox.Location = New System.Drawing.Point(720, 54)
        Me.Admin_CheckBox.Name = "Admin_CheckBox"
        Me.Admin_CheckBox.Size = New System.Drawing.Size(58, 17)
        Me.Admin_CheckBox.TabIndex = 48
        Me.Admin_CheckBox.Text = "Admin "
        Me.Admin_CheckBox.UseVisualStyleBackColor = True
        '
        'TS_CheckBox
        '
        Me.TS_CheckBox.AutoSize = True
        Me.TS_CheckBox.Location = New System.Drawing.Point(720, 31)
        Me.TS_CheckBox.Name = "TS_CheckBox"
        Me.TS_CheckBox.Size = New System.Drawing.Size(40, 17)
        Me.TS_CheckBox.TabIndex = 47
        Me.TS_CheckBox.Text = "TS"
        Me.TS_CheckBox.UseVisualStyleBackColor = True
        '
        'Pdf2SrFlex_TextBox
        '
        Me.Pdf2SrFlex_TextBox.Location = New System.Drawing.Point(126, 267)
        Me.Pdf2SrFlex_TextBox.Name = "Pdf2SrFlex_TextBox"
        Me.Pdf2SrFlex_TextBox.Size = New System.Drawing.Size(548, 20)
        Me.Pdf2SrFlex_TextBox.TabIndex = 45
        '
        'Label_Pdf2SrFlex
        '
        Me.Label_Pdf2SrFlex.AutoSize = True
        Me.Label_Pdf2SrFlex.Location = New System.Drawing.Point(6, 274)
        Me.Label_Pdf2SrFlex.Name = "Label_Pdf2SrFlex"
        Me.Label_Pdf2SrFlex.Size = New System.Drawing.Size(107, 13)
        Me.Label_Pdf2SrFlex.TabIndex = 44
        Me.Label_Pdf2SrFlex.Text = "Pfad Pdf2SrFlex EXE"
        '
        'Pass_IFTP_TextBox
        '
        Me.Pass_IFTP_TextBox.Location = New System.Drawing.Point(126, 219)
        Me.Pass_IFTP_TextBox.Name = "Pass_IFTP_TextBox"
        Me.Pass_IFTP_TextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.Pass_IFTP_TextBox.Size = New System.Drawing.Size(548, 20)
        Me.Pass_IFTP_TextBox.TabIndex = 43
        '
        'PassIFTP
        '
        Me.PassIFTP.AutoSize = True
        Me.PassIFTP.Location = New System.Drawing.Point(6, 226)
        Me.PassIFTP.Name = "PassIFTP"
        Me.PassIFTP.Size = New System.Drawing.Size(56, 13)
        Me.PassIFTP.TabIndex = 42
        Me.PassIFTP.Text = "Pass IFTP"
        '
        'User_IFTP_TextBox
        '
        Me.User_IFTP_TextBox.Location = New System.Drawing.Point(126, 194)
        Me.User_IFTP_TextBox.Name = "User_IFTP_TextBox"
        Me.User_IFTP_TextBox.Size = New System.Drawing.Size(548, 20)
        Me.User_IFTP_TextBox.TabIndex = 41
        '
        'UserIFTP
        '
        Me.UserIFTP.AutoSize = True
        Me.UserIFTP.Location = New System.Drawing.Point(6, 201)
        Me.UserIFTP.Name = "UserIFTP"
        Me.UserIFTP.Size = New System.Drawing.Size(55, 13)
        Me.UserIFTP.TabIndex = 40
        Me.UserIFTP.Text = "User IFTP"
        '
        'Pfad_IFTP_TextBox
        '
        Me.Pfad_IFTP_TextBox.Location = New System.Drawing.Point(126, 170)
        Me.Pfad_IFTP_TextBox.Name = "Pfad_IFTP_TextBox"
        Me.Pfad_IFTP_TextBox.Size = New System.Drawing.Size(548, 20)
        Me.Pfad_IFTP_TextBox.TabIndex = 39
        '
        'PfadIFTP
        '
        Me.PfadIFTP.AutoSize = True
        Me.PfadIFTP.Location = New System.Drawing.Point(6, 177)
        Me.PfadIFTP.Name = "PfadIFTP"
        Me.PfadIFTP.Size = New System.Drawing.Size(55, 13)
        Me.PfadIFTP.TabIndex = 38
        Me.PfadIFTP.Text = "Pfad IFTP"
        '
        'Inspector_EXE_TextBox
        '
        Me.Inspector_EXE_TextBox.Location = New System.Drawing.Point(126, 48)
        Me.Inspector_EXE_TextBox.Name = "Inspector_EXE_TextBox"
        Me.Inspector_EXE_TextBox.Size = New System.Drawing.Size(548, 20)
        Me.Inspector_EXE_TextBox.TabIndex = 37
        '
        'PfadInspectorExe
        '
        Me.PfadInspectorExe.AutoSize = True
        Me.PfadInspectorExe.Location = New System.Drawing.Point(6, 55)
        Me.PfadInspectorExe.Name = "PfadInspectorExe"
        Me.PfadInspectorExe.Size = New System.Drawing.Size(100, 13)
        Me.PfadInspectorExe.TabIndex = 36
        Me.PfadInspectorExe.Text = "Pfad Inspector EXE"
        '
        'Reporter_EXE_TextBox
        '
        Me.Reporter_EXE_TextBox.Location = New System.Drawing.Point(126, 313)
        Me.Reporter_EXE_TextBox.Name = "Reporter_EXE_TextBox"
        Me.Reporter_EXE_TextBox.Size = New System.Drawing.Size(548, 20)
        Me.Reporter_EXE_TextBox.TabIndex = 35
        Me.Reporter_EXE_TextBox.Visible = False
        '
        'Lalbel_PfadReporterExe
        '
        Me.Lalbel_PfadReporterExe.AutoSize = True
        Me.Lalbel_PfadReporterExe.Location = New System.Drawing.Point(6, 320)
        Me.Lalbel_PfadReporterExe.Name = "Lalbel_PfadReporterExe"
        Me.Lalbel_PfadReporterExe.Size = New System.Drawing.Size(97, 13)
        Me.Lalbel_PfadReporterExe.TabIndex = 34
        Me.Lalbel_PfadReporterExe.Text = "Pfad Reporter EXE"
        Me.Lalbel_PfadReporterExe.Visible = False
        '
        'Teamviewer_EXE_TextBox
        '
        Me.Teamviewer_EXE_TextBox.Location = New System.Drawing.Point(126, 25)
        Me.Teamviewer_EXE_TextBox.Name = "Teamviewer_EXE_TextBox"
        Me.Teamviewer_EXE_TextBox.Size = New System.Drawing.Size(548, 20)
        Me.Teamviewer_EXE_TextBox.TabIndex = 4
        '
        'PfadTeamviewerExe
        '
        Me.PfadTeamviewerExe.AutoSize = True
        Me.PfadTeamviewerExe.Location = New System.Drawing.Point(6, 32)
        Me.PfadTeamviewerExe.Name = "PfadTeamviewerExe"
        Me.PfadTeamviewerExe.Size = New System.Drawing.Size(114, 13)
        Me.PfadTeamviewerExe.TabIndex = 3
        Me.PfadTeamviewerExe.Text = "Pfad Teamviewer EXE"
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.Location = New System.Drawing.Point(720, 6)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(82, 20)
        Me.cmdSave.TabIndex = 2
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'SR_EXE_TextBox
        '
        Me.SR_EXE_TextBox.Location = New System.Drawing.Point(126, 3)
        Me.SR_EXE_TextBox.Name = "SR_EXE_TextBox"
        Me.SR_EXE_TextBox.Size = New System.Drawing.Size(548, 20)
        Me.SR_EXE_TextBox.TabIndex = 1
        '
        'PfadSREXE
        '
        Me.PfadSREXE.AutoSize = True
        Me.PfadSREXE.Location = New System.Drawing.Point(6, 10)
        Me.PfadSREXE.Name = "PfadSREXE"
        Me.PfadSREXE.Size = New System.Drawing.Size(71, 13)
        Me.PfadSREXE.TabIndex = 0
        Me.PfadSREXE.Text = "Pfad SR EXE"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'CheckMessage_Timer
        '
        Me.CheckMessage_Timer.Enabled = True
        Me.CheckMessage_Timer.Interval = 1500
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'AutoSave_Timer
        '
        Me.AutoSave_Timer.Enabled = True
        Me.AutoSave_Timer.Interval = 15000
        '
        'Admin_Timer
        '
        Me.Admin_Timer.Interval = 15000
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(61, 4)
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(831, 607)
        Me.Controls.Add(Me.Tab_Main)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "SR-CH-Taskbar"
        Me.Tab_Main.ResumeLayout(False)
        Me.Tab_START.ResumeLayout(False)
        Me.Tab_START.PerformLayout()
        Me.Tab_TOOLS.ResumeLayout(False)
        Me.Tab_TOOLS.PerformLayout()
        Me.Tab_INFO.ResumeLayout(False)
        Me.Tab_INFO.PerformLayout()
        Me.Tab_Support.ResumeLayout(False)
        Me.Tab_Support.PerformLayout()
        Me.Tab_CFG.ResumeLayout(False)
        Me.Tab_CFG.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
