' Backs up the application folder on a background worker. It reads a license code from a label and
' an extra folder (BackupDir) from the server config. It copies the files that pass a Like-pattern
' exclusion list, and the optional standard filter, into a folder named after the license. It then
' copies the extra folder if it lies outside the application folder and zips the result. The
' previous zip is kept as a _OLD file, progress goes to Backup_TextBox through OnUi and to an
' appended log, and counts, size and status flags end up in form fields.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Drawing.Text
Imports System.IO
Imports System.Xml
Imports SR_CH_Taskbar.Form1
Imports System.IO.Compression 'ZIP
Imports System.Text.RegularExpressions
Imports System.ServiceProcess

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Tool"

    ''' <summary>
    ''' Returns True whenever the outer Try runs to its end, even if the copy or zip stage failed,
    ''' because those stages have their own handlers that only log. False comes only from an
    ''' exception elsewhere in the outer Try, such as creating the folder or renaming the old zip.
    ''' Everything above that Try runs outside any handler here.
    ''' </summary>
    Private Function Backup() As Boolean

        ' The rules below compare paths written with Windows separators. Where the system's
        ' separator is another (Mono on Linux), the paths are turned into that form first; on
        ' Windows nothing changes.
        Dim appPath As String = WinPath(Variables.appPath)

        ' The lazy group takes the text between the first two hyphens: "Key-4711-X" gives "4711",
        ' and "A-12-34-B" gives "12", not "12-34".
        Dim match As Match = Regex.Match(FromUi(Function() Label_GetLic.Text), "-(.*?)-")
        Dim Lic As String = match.Groups(1).Value

        ' An empty box gets the default backup root. Later reads of the box pick up this value, so
        ' the next run shows it too.
        If FromUi(Function() PfadBackup_TextBox.Text) = "" Then
            OnUi(Sub() PfadBackup_TextBox.Text = appPath & "\LANDANIX-CH-Taskbar\Backup")
        End If
        ' With root "C:\App\...\Backup" and code "4711", the copies go to "...\Backup\4711" and
        ' the archive is "...\Backup\4711.zip", beside that folder.
        Dim PfadBackupLic As String = FromUi(Function() PfadBackup_TextBox.Text) & "\" & Lic
        Dim PfadBackupLicZip As String = PfadBackupLic & ".zip"

        ' Counts the files actually copied, from both the application-folder walk and the
        ' extra-folder walk.
        Dim numb As Integer = 0
        ' Counts the zip's entries, one per file (and per empty folder).
        Dim numdZip As Integer = 0

        'Lese Include Verarbeitung aus SrServer.exe.Config
        '******************************************************************************************************
        Dim xml As New XmlDocument
        ' The config is loaded before the outer Try, so a missing file or malformed XML is not
        ' logged by this method.
        xml.Load(appPath & "\SrControl\Webresources\services\SrServer.exe.config")
        'Include
        Dim xmlInclude As XmlAttribute = CType(xml.SelectSingleNode("/configuration/appSettings/add[@key = 'BackupDir']/@value"), XmlAttribute)
        ' A trailing separator is trimmed so that Ordner & "\..." patterns have a single
        ' backslash: "D:\Data\" becomes "D:\Data".
        Dim Ordner As String = WinPath(xmlInclude.Value.TrimEnd(System.IO.Path.DirectorySeparatorChar))
        '******************************************************************************************************

        Try

            ' Each log line is appended (the last argument True) and starts with a timestamp,
            ' followed by a tag pair.
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[BAKPath] " & PfadBackupLic & " [/BAKPath]" & vbCrLf, True)

            ' The boxes are read once, on the UI thread, for the whole run: the filter below uses
            ' BackupStandard and BackupDebug for every file.
            Dim BackupStandard As Boolean = FromUi(Function() BackupStandard_CheckBox.Checked)
            Dim BackupDebug As Boolean = FromUi(Function() BackupDebug_CheckBox.Checked)
            ' Stays "NONE" when neither the All box nor the Standard box is checked.
            Dim Backup_Mode As String = "NONE"
            ' Standard is assigned last, so it wins when both boxes are checked. Backup_Mode only
            ' goes into the log; the filter reads BackupStandard itself.
            If FromUi(Function() BackupAll_CheckBox.Checked) = True Then
                Backup_Mode = "ALL"
            End If
            If BackupStandard = True Then
                Backup_Mode = "STANDARD"
            End If
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[BackUpStart] " & Backup_Mode & " [/BackUpStart]" & vbCrLf, True)

            ' The folder is created if missing but not emptied, so whatever it already holds is
            ' zipped along with this run's copies.
            If Not System.IO.Directory.Exists(PfadBackupLic) Then
                System.IO.Directory.CreateDirectory(PfadBackupLic)
            End If
            'Backup.ZIP Alte.zip sichern
            If File.Exists(PfadBackupLicZip) = True Then
                If File.Exists(PfadBackupLicZip & "_OLD") = True Then
                    File.Delete(PfadBackupLicZip & "_OLD")
                End If
                ' ZipFile.CreateFromDirectory below refuses an existing target file, so the
                ' current zip must be moved away first. The older _OLD copy is deleted first so
                ' the rename has a free name, which keeps exactly one previous archive.
                FileSystem.Rename(PfadBackupLicZip, PfadBackupLicZip & "_OLD")
            End If

            ' Exclusion patterns for Like. Each path and pattern is lowercased before comparing,
            ' so case does not matter. In Like, "*" also matches backslashes, so appPath &
            ' "\*.exe" drops exe files in every subfolder, not only at the top: "c:\app\sub\x.exe"
            ' matches "c:\app\*.exe".
            Dim AuslassVerzeichnisse As New List(Of String)
            AuslassVerzeichnisse.Add(appPath & "\*.exe")
            AuslassVerzeichnisse.Add(appPath & "\*.dll")
            AuslassVerzeichnisse.Add(appPath & "\*.ocx")
            AuslassVerzeichnisse.Add(appPath & "\*.mdb")
            AuslassVerzeichnisse.Add(appPath & "\*.tlb")
            AuslassVerzeichnisse.Add(appPath & "\*.wav")
            AuslassVerzeichnisse.Add(appPath & "\*.swf")
            AuslassVerzeichnisse.Add(appPath & "\*.cab")
            AuslassVerzeichnisse.Add(appPath & "\*.ldb")
            AuslassVerzeichnisse.Add(appPath & "\*.lck")
            AuslassVerzeichnisse.Add(appPath & "\*.pgk")
            AuslassVerzeichnisse.Add(appPath & "\*.pdf")
            AuslassVerzeichnisse.Add(appPath & "\*.dat")
            AuslassVerzeichnisse.Add(appPath & "\*.zip")
            AuslassVerzeichnisse.Add(appPath & "\*.txt")
            AuslassVerzeichnisse.Add(appPath & "\*.log")
            AuslassVerzeichnisse.Add(appPath & "\*.ico")
            AuslassVerzeichnisse.Add(appPath & "\*.sql")
            AuslassVerzeichnisse.Add(appPath & "\*.pep")
            AuslassVerzeichnisse.Add(appPath & "\*.ready")
            AuslassVerzeichnisse.Add(appPath & "\*.write")
            AuslassVerzeichnisse.Add(appPath & "\*.msi")
            AuslassVerzeichnisse.Add(appPath & "\*.chm")
            ' Matches numbered extensions such as "x.001" or "x.0042".
            AuslassVerzeichnisse.Add(appPath & "\*.00*")
            AuslassVerzeichnisse.Add(appPath & "\*.mdb.*")
            AuslassVerzeichnisse.Add(appPath & "\*.mdx.*")

            AuslassVerzeichnisse.Add(appPath & "\Kizzy.jpg")

            AuslassVerzeichnisse.Add(appPath & "\*_*.lic")

            AuslassVerzeichnisse.Add(appPath & "\*SrKey*.*")
            AuslassVerzeichnisse.Add(appPath & "\SrKey*.*")
            'sonderfall srf
            AuslassVerzeichnisse.Add(appPath & "\SRF\DBASE\*srf")
            'sonderfall rtf
            AuslassVerzeichnisse.Add(appPath & "\SrCheckin\*.rtf")
            'ausnahmeverzeichnisse unterhalb laufwerksverzeichnis
            AuslassVerzeichnisse.Add(appPath & "\CRM\*.*")
            AuslassVerzeichnisse.Add(appPath & "\DownLoad\*.*")
            AuslassVerzeichnisse.Add(appPath & "\LL18\*.*")
            AuslassVerzeichnisse.Add(appPath & "\LL16\*.*")
            AuslassVerzeichnisse.Add(appPath & "\Logfiles\*.*")
            AuslassVerzeichnisse.Add(appPath & "\startinfo\*.*")
            AuslassVerzeichnisse.Add(appPath & "\Manual\*.*")
            AuslassVerzeichnisse.Add(appPath & "\PrintEngine\Templates\*.*")
            AuslassVerzeichnisse.Add(appPath & "\SrControl\*.*")
            AuslassVerzeichnisse.Add(appPath & "\SqlDb\*.*")
            AuslassVerzeichnisse.Add(appPath & "\SRM\*.*")
            AuslassVerzeichnisse.Add(appPath & "\SrInet\*.*")
            AuslassVerzeichnisse.Add(appPath & "\SrErfa\*.*")
            AuslassVerzeichnisse.Add(appPath & "\SrServer\*.*")
            AuslassVerzeichnisse.Add(appPath & "\SrToPos\*.*")
            AuslassVerzeichnisse.Add(appPath & "\SrToSkischool\*.*")
            AuslassVerzeichnisse.Add(appPath & "\SrSupport\*.*")
            AuslassVerzeichnisse.Add(appPath & "\Support\*.*")

            ' These patterns begin with "*", so they match the folder wherever it lies, not only
            ' under appPath. The first one keeps the default backup folder from being copied into
            ' itself.
            AuslassVerzeichnisse.Add("*\LANDANIX-CH-Taskbar\Backup\*")
            AuslassVerzeichnisse.Add("*\LANDANIX-CH-Taskbar\Ticket\*")
            AuslassVerzeichnisse.Add("*\LANDANIX-CH-Taskbar\.rtf")
            AuslassVerzeichnisse.Add("*SrCatalog\*\pictures\*")
            AuslassVerzeichnisse.Add(appPath & "\srdump*")
            AuslassVerzeichnisse.Add("*Backup\srdump*")
            AuslassVerzeichnisse.Add("*Backup\*broken*")
            AuslassVerzeichnisse.Add("*Backup\0\*")
            AuslassVerzeichnisse.Add("*Backup\1\*")
            AuslassVerzeichnisse.Add("*Backup\2\*")
            AuslassVerzeichnisse.Add("*Backup\3\*")
            AuslassVerzeichnisse.Add("*Backup\4\*")
            AuslassVerzeichnisse.Add("*Backup\5\*")
            AuslassVerzeichnisse.Add("*Backup\6\*")
            AuslassVerzeichnisse.Add("*Backup\mkdx\0\*")
            AuslassVerzeichnisse.Add("*Backup\mkdx\1\*")
            AuslassVerzeichnisse.Add("*Backup\mkdx\2\*")
            AuslassVerzeichnisse.Add("*Backup\mkdx\3\*")
            AuslassVerzeichnisse.Add("*Backup\mkdx\4\*")
            AuslassVerzeichnisse.Add("*Backup\mkdx\5\*")
            AuslassVerzeichnisse.Add("*Backup\mkdx\6\*")
            ' The Ordner patterns are checked in both walks, because the second walk uses this
            ' same list. Without a backslash after Ordner, "*srdump*" matches any name under
            ' Ordner, at any depth, that contains "srdump".
            AuslassVerzeichnisse.Add(Ordner & "*srdump*")
            AuslassVerzeichnisse.Add(Ordner & "*broken*")
            AuslassVerzeichnisse.Add(Ordner & "\0\*")
            AuslassVerzeichnisse.Add(Ordner & "\1\*")
            AuslassVerzeichnisse.Add(Ordner & "\2\*")
            AuslassVerzeichnisse.Add(Ordner & "\3\*")
            AuslassVerzeichnisse.Add(Ordner & "\4\*")
            AuslassVerzeichnisse.Add(Ordner & "\5\*")
            AuslassVerzeichnisse.Add(Ordner & "\6\*")
            AuslassVerzeichnisse.Add(Ordner & "\mkdx\0\*")
            AuslassVerzeichnisse.Add(Ordner & "\mkdx\1\*")
            AuslassVerzeichnisse.Add(Ordner & "\mkdx\2\*")
            AuslassVerzeichnisse.Add(Ordner & "\mkdx\3\*")
            AuslassVerzeichnisse.Add(Ordner & "\mkdx\4\*")
            AuslassVerzeichnisse.Add(Ordner & "\mkdx\5\*")
            AuslassVerzeichnisse.Add(Ordner & "\mkdx\6\*")


            Try
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[BackUpCopyStart] True [/BackUpCopyStart]" & vbCrLf, True)
                OnUi(Sub() Backup_TextBox.Text = "Backup Copy Start")
                ' GetFiles collects the whole tree before the loop starts. A folder it cannot read
                ' makes it throw, and the copy stage then ends at its handler before any file is
                ' copied. Paths are put into Windows form so they can be compared with the
                ' patterns.
                For Each Path As String In System.IO.Directory.GetFiles(appPath, "*", System.IO.SearchOption.AllDirectories).Select(AddressOf WinPath)
                    Dim In_Wl As Boolean = True
                    ' The checks below run once per pattern, not once per file, so In_Wl is the
                    ' result after the last pattern. Once a pattern sets it to False, it stays
                    ' False unless the note override sets it back to True.
                    For Each stuff As String In AuslassVerzeichnisse
                        If Path.ToLower Like stuff.ToLower Then
                            In_Wl = False
                        End If
                        'Algemein
                        'Backup
                        If Path.ToLower Like "*.bak*" Then
                            Dim fInfo2 As FileInfo = My.Computer.FileSystem.GetFileInfo(Path)
                            If (Now - fInfo2.LastWriteTime).TotalHours > 25 Then
                                In_Wl = False
                            End If
                        End If
                        'Backup
                        If Path.ToLower Like "*.bak" Then
                            Dim fInfo2 As FileInfo = My.Computer.FileSystem.GetFileInfo(Path)
                            If (Now - fInfo2.LastWriteTime).TotalHours > 25 Then
                                In_Wl = False
                            End If
                        End If

                        ' This runs after the exclusion test in the same pass, so .txt files under
                        ' a note\customer folder are never dropped by a pattern or by age. In
                        ' standard mode the filter below still decides them.
                        If Path.ToLower Like "*\note\customer\*.txt" Then
                            In_Wl = True
                        End If

                        If In_Wl = True Then
                            'Nur in Wl, .bak nur copy von max 25h, .bak* explizit .bak sonst nix
                            Dim Standard_SuchModus As Boolean = False
                            ' In standard mode a file that passed the exclusions is kept only if
                            ' it matches one of the include patterns. The subfolder rule after
                            ' those patterns can still drop it.
                            If BackupStandard = True Then
                                'wird nur kopiert Wenn:
                                'mit pfadat Ordner 
                                '.bak*

                                If Path.ToLower Like Ordner.ToLower & "\*.bak*" Then
                                    Standard_SuchModus = True
                                End If

                                If Path.ToLower Like Ordner.ToLower & "\*.bak" Then
                                    Standard_SuchModus = True
                                End If

                                '.in*
                                If Path.ToLower Like Ordner.ToLower & "\*.in*" Then
                                    Standard_SuchModus = True
                                End If

                                '.cfg*
                                If Path.ToLower Like Ordner.ToLower & "\*.cfg*" Then
                                    Standard_SuchModus = True
                                End If
                                '.xml*
                                If Path.ToLower Like Ordner.ToLower & "\*.xml*" Then
                                    Standard_SuchModus = True
                                End If

                                'ignorieren ohne pfadat aber immer *.ini

                                '.ini
                                If Path.ToLower Like appPath.ToLower & "\*.ini" Then
                                    Standard_SuchModus = True
                                End If

                                '.cfg
                                If Path.ToLower Like appPath.ToLower & "\*.cfg" Then
                                    Standard_SuchModus = True
                                End If

                                '.xml
                                If Path.ToLower Like appPath.ToLower & "\*.xml" Then
                                    Standard_SuchModus = True
                                End If
                                '.xml*
                                If Path.ToLower Like appPath.ToLower & "\*.xml*" Then
                                    Standard_SuchModus = True
                                End If


                                '.bak*
                                If Path.ToLower Like appPath.ToLower & "\*.bak*" Then
                                    Standard_SuchModus = True
                                End If
                                '.bak
                                If Path.ToLower Like appPath.ToLower & "\*.bak" Then
                                    Standard_SuchModus = True
                                End If

                                'Dateien die insserwo auf laufwerk sein können im _standard-format
                                '.lic
                                If Path.ToLower Like appPath.ToLower & "\*.lic" Then
                                    Standard_SuchModus = True
                                End If


                                'Ausschließen- Backup WL Unterverzeichnisse alle 
                                If Path.ToLower Like appPath.ToLower & "\*\*" Then
                                    If Not Path.ToLower Like appPath.ToLower & "\pepper\*" Then
                                        If Not Path.ToLower Like Ordner.ToLower & "*" Then
                                            If Not Path.ToLower Like appPath.ToLower & "\backup\*" Then
                                                Standard_SuchModus = False
                                            End If
                                        End If
                                    End If
                                End If

                                ' Reached only while In_Wl is True, so in standard mode this
                                ' decides the file outright for this pass.
                                If Standard_SuchModus = True Then
                                    'Wird auf Backup gesichert...
                                    In_Wl = True
                                Else
                                    In_Wl = False
                                End If
                            Else
                                'BackupStandard_CheckBox ist NICHT Angehakt
                            End If
                        End If
                    Next

                    If In_Wl = True Then
                        Dim Datei As String = IO.Path.GetFileName(Path)
                        ' Strips appPath to get the folder relative to it. appPath "C:\App" and
                        ' folder "C:\App\Cfg\X" give "\Cfg\X", so the copy goes to
                        ' PfadBackupLic\Cfg\X. Replace compares case-sensitively and removes only
                        ' the first occurrence, the leading appPath: with appPath "\LANDANIX" the
                        ' folder "\LANDANIX\LANDANIX-CH-Taskbar" gives "\LANDANIX-CH-Taskbar".
                        Dim Untervz As String = Replace(WinPath(System.IO.Path.GetDirectoryName(Path)), appPath, "", 1, 1)

                        Dim Quelldat As String = Path
                        ' The copy keeps the folder structure below appPath under PfadBackupLic,
                        ' and the target folder is created before the copy.
                        Dim Zieldat As String = PfadBackupLic & Untervz & "\" & Datei
                        If Not System.IO.Directory.Exists(PfadBackupLic & Untervz) Then
                            System.IO.Directory.CreateDirectory(PfadBackupLic & Untervz)
                        End If

                        OnUi(Sub() Backup_TextBox.Text = "Copy: " & Quelldat)
                        ' An exception here ends the whole walk at the copy-stage handler. numb
                        ' then holds the number of files copied so far.
                        FileSystem.FileCopy(Quelldat, Zieldat)
                        numb = numb + 1

                        If BackupDebug = True Then
                            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[BackUpDebug](Mode = Standard /Save= TRUE) " & Path.ToLower & " [/BackUpDebug]" & vbCrLf, True)
                        End If

                    Else
                        If BackupDebug = True Then
                            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[BackUpDebug](Mode = Standard /Save= FALSE) " & Path.ToLower & " [/BackUpDebug]" & vbCrLf, True)
                        End If
                    End If
                Next

                Try
                    'Zusatzverzeichnis
                    If Ordner.ToLower Like appPath.ToLower & "*" Then
                        My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[BackUpIncludeTRUE] FALSE[/BackUpIncludeTRUE]" & vbCrLf, True)
                    Else
                        Try
                            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[BackUpInclude] " & Ordner & " [/BackUpInclude]" & vbCrLf, True)

                            ' This walk applies only the exclusion list and the .bak age check.
                            ' Neither the standard filter nor the note override is applied to
                            ' these files.
                            For Each Path As String In System.IO.Directory.GetFiles(Ordner, "*", System.IO.SearchOption.AllDirectories).Select(AddressOf WinPath)
                                Dim In_Wl As Boolean = True
                                For Each stuff As String In AuslassVerzeichnisse
                                    If Path.ToLower Like stuff.ToLower Then
                                        In_Wl = False
                                    End If
                                    'Backup
                                    If Path.ToLower Like "*.bak*" Then
                                        Dim fInfo2 As FileInfo = My.Computer.FileSystem.GetFileInfo(Path)
                                        If (Now - fInfo2.LastWriteTime).TotalHours > 25 Then
                                            In_Wl = False
                                        End If
                                    End If
                                    'Backup
                                    If Path.ToLower Like "*.bak" Then
                                        Dim fInfo2 As FileInfo = My.Computer.FileSystem.GetFileInfo(Path)
                                        If (Now - fInfo2.LastWriteTime).TotalHours > 25 Then
                                            In_Wl = False
                                        End If
                                    End If

                                Next
                                If In_Wl = True Then
                                    Dim Datei As String = IO.Path.GetFileName(Path)
                                    ' Strips Ordner the same way appPath is stripped above. With
                                    ' Ordner "D:\Data", the file "D:\Data\A\x.bak" is copied to
                                    ' PfadBackupLic\BackDir\A\x.bak.
                                    Dim Untervz As String = Replace(WinPath(System.IO.Path.GetDirectoryName(Path)), Ordner, "", 1, 1)

                                    Dim Quelldat As String = Path
                                    Dim Zieldat As String = PfadBackupLic & "\BackDir" & Untervz & "\" & Datei
                                    If Not System.IO.Directory.Exists(PfadBackupLic & "\BackDir" & Untervz) Then
                                        System.IO.Directory.CreateDirectory(PfadBackupLic & "\BackDir" & Untervz)
                                    End If
                                    OnUi(Sub() Backup_TextBox.Text = "Copy: " & Quelldat)
                                    FileSystem.FileCopy(Quelldat, Zieldat)
                                    numb = numb + 1
                                End If
                            Next
                            ' Set only when the extra-folder walk finishes without an exception.
                            Backup_CopyInkl = 2
                        Catch ex_Backup_ZIP As Exception
                            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbCrLf & "[BackUpIncludeTRUE] " & vbCrLf & ex_Backup_ZIP.Message & vbCrLf & "[/BackUpIncludeTRUE]" & vbCrLf, True)
                        End Try
                    End If
                    ' If the walk was skipped or failed and the value is still 0, it becomes 1. A
                    ' value of 2 from a completed walk is left as it is.
                    If Backup_CopyInkl = 0 Then
                        Backup_CopyInkl = 1
                    End If
                Catch ex_Backup_ZIP As Exception
                    My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbCrLf & "[BackUpInclude] " & vbCrLf & ex_Backup_ZIP.Message & vbCrLf & "[/BackUpInclude]" & vbCrLf, True)
                End Try

                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[BackUpCopyStop] True [/BackUpCopyStop]" & vbCrLf, True)
                OnUi(Sub() Backup_TextBox.Text = "Backup Copy Finish")
                ' Set only if the whole copy stage, including the extra folder's outer handler,
                ' got this far without an exception.
                Backup_Copy = True
            Catch ex_Backup_ZIP As Exception
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbCrLf & "[BackUpCopy] " & vbCrLf & ex_Backup_ZIP.Message & vbCrLf & "[/BackupCopy]" & vbCrLf, True)
            End Try
            ' Set even when the copy stage failed, so it shows how many files were copied before
            ' the failure.
            Backup_CopyFiles = numb.ToString

            Try
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[BackUpZipStart] True [/BackUpZipStart]" & vbCrLf, True)
                OnUi(Sub() Backup_TextBox.Text = "Backup Zip Start - this will take awhile")

                'Create ZIP
                ZipFile.CreateFromDirectory(PfadBackupLic, PfadBackupLicZip)
                'ZIP Count
                Using archive As ZipArchive = ZipFile.OpenRead(PfadBackupLicZip)
                    ' The entries are counted by opening the finished archive again, so the number
                    ' reflects what was actually written.
                    For Each entry In archive.Entries
                        numdZip = numdZip + 1
                    Next
                End Using
                Backup_ZipFiles = numdZip.ToString
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[BackUpZipStop] True [/BackUpZipStop]" & vbCrLf, True)
                OnUi(Sub() Backup_TextBox.Text = "Backup Zip Finish")
                Backup_ZIP = True

            Catch ex As Exception
                OnUi(Sub() Backup_TextBox.Text = "Error Backup ZIP- See Log")
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbCrLf & "[BackUpZip] " & vbCrLf & ex.Message & vbCrLf & "[/BackupZip]" & vbCrLf, True)
            End Try
            ' Checked on the disk rather than through Backup_ZIP, so the summary is written
            ' whenever an archive file exists at this path.
            If File.Exists(PfadBackupLicZip) = True Then
                Dim fInfo As FileInfo = My.Computer.FileSystem.GetFileInfo(PfadBackupLicZip)
                Dim info_zip As String = fInfo.Length
                ' The thresholds are 1024^3, 1024^2 and 1024. For example, 1,610,612,736 bytes
                ' divided by 1024^3 is 1.5, shown as "1.50 GB", and 5,000 bytes shows as "4.88
                ' KB".
                If CDbl(info_zip) >= 1073741824 Then
                    info_zip = Format(CDbl(info_zip) / 1024 / 1024 / 1024, "#0.00") & " GB"
                ElseIf CDbl(info_zip) >= 1048576 Then
                    info_zip = Format(CDbl(info_zip) / 1024 / 1024, "#0.00") & " MB"
                ElseIf CDbl(info_zip) >= 1024 Then
                    info_zip = Format(CDbl(info_zip) / 1024, "#0.00") & " KB"
                ElseIf CDbl(info_zip) < 1024 Then
                    info_zip = Fix(info_zip) & " Bytes"
                End If

                Backup_Size = info_zip

                'Backup freespace laufwerk
                Dim ThisDrive As String = Path.GetPathRoot(PfadBackupLicZip)
                Dim dinfo As DriveInfo = My.Computer.FileSystem.GetDriveInfo(ThisDrive)

                Dim info_bac As String = dinfo.TotalFreeSpace

                If CDbl(info_bac) >= 1073741824 Then
                    info_bac = Format(CDbl(info_bac) / 1024 / 1024 / 1024, "#0.00") & " GB"
                ElseIf CDbl(info_bac) >= 1048576 Then
                    info_bac = Format(CDbl(info_bac) / 1024 / 1024, "#0.00") & " MB"
                ElseIf CDbl(info_bac) >= 1024 Then
                    info_bac = Format(CDbl(info_bac) / 1024, "#0.00") & " KB"
                ElseIf CDbl(info_bac) < 1024 Then
                    info_bac = Fix(info_bac) & " Bytes"
                End If
                ' Removes the backslashes from the root, so "D:\" and "12.34 GB" become "D: 12.34
                ' GB".
                info_bac = Replace(ThisDrive & " " & info_bac, "\", "")
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[BackUpInfo] " & info_zip & " Size / " & numb.ToString & " Files / " & numdZip.ToString & " Entrys / " & info_bac & " Free [/BackUpInfo]" & vbCrLf, True)
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[BackUpStop] True [/BackUpStop]" & vbCrLf, True)
                OnUi(Sub() Backup_TextBox.Text = "Backup2Zip Finish: " & info_zip & " Size / " & numb.ToString & " Files / " & numdZip.ToString & " Entrys / " & info_bac & " Free")
            End If

            ' Reached after the copy and zip stages whatever their outcome, since both handle
            ' their own exceptions.
            Return True

        Catch ex_BackupButton As Exception
            ' Only errors outside the inner handlers land here, for example when the backup folder
            ' cannot be created or the old zip cannot be renamed.
            OnUi(Sub() Backup_TextBox.Text = "Error Backup- See Log")
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbCrLf & "[BackUp] " & vbCrLf & ex_BackupButton.Message & vbCrLf & "[/Backup]" & vbCrLf, True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The path with Windows separators, as the backup rules are written.
    ''' </summary>
    Private Shared Function WinPath(path As String) As String
        ' Only the platform's primary separator is replaced; on Windows the string comes back
        ' unchanged.
        Return path.Replace(System.IO.Path.DirectorySeparatorChar, "\"c)
    End Function

#End Region

#Region "Backgroundworker"

#Region "Backup"

    ''' <summary>
    ''' Runs Backup on the worker's thread. This is why Backup reads and changes controls only
    ''' through FromUi and OnUi.
    ''' </summary>
    Private Sub BackgroundWorker_Backup_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker_BackupZIP.DoWork
        ' The result is not used. The outcome reaches the user through Backup_TextBox and the log
        ' file.
        If Backup() Then

        End If
    End Sub

#End Region

#End Region

End Class
