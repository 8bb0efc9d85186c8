' Module-level shared state for the whole application: one WebClient, the executable's folder that
' log and script paths are built from, the update server base URL, backup details and
' language-specific link URLs.
Imports System.Net

Public Module Variables


    ''' <summary>
    ''' A single WebClient instance created once and shared by every caller of this module.
    ''' </summary>
    Public web As New WebClient

    ''' <summary>
    ''' Folder of the running executable; StartNewVersion appends the LANDANIX-CH-Taskbar subfolder
    ''' to it for both the log file and the update script.
    ''' </summary>
    Public appPath As String = My.Application.Info.DirectoryPath
    Public ServerURL As String = "http://updates.example/SR/SR-CH-Taskbar/"
    Public StartSR As Boolean

    Public Backup_SQL As Integer = 0
    Public Backup_PCName As String
    Public Backup_Start As DateTime
    Public Backup_Stop As DateTime
    Public Backup_Disk As String
    Public Backup_Size As String
    Public Backup_Copy As Boolean = False
    Public Backup_CopyInkl As Integer = 0
    Public Backup_CopyFiles As String
    Public Backup_ZIP As Boolean = False
    Public Backup_ZipFiles As String

    Public URL_SRD_SETUP As String
    Public URL_SRCH_TOOLS As String
    Public URL_SUPPORT_DE As String
    Public URL_SUPPORT_FR As String
    Public URL_BESTELLUNG_DE As String
    Public URL_BESTELLUNG_FR As String
    Public URL_FEATURE_DE As String
    Public URL_FEATURE_FR As String
    Public URL_KONTAKT_DE As String
    Public URL_KONTAKT_FR As String
    Public URL_ANLEITUNG_DE As String
    Public URL_ANLEITUNG_FR As String

    ''' <summary>
    ''' Starts as an empty string rather than Nothing.
    ''' </summary>
    Public LogTicketNr As String = ""

    Public Priority As String = "Mittel"
    Public AppStart As Boolean = False




End Module
