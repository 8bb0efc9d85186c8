' Fetches new text files from an FTP folder into a local IFTP folder and hands that folder to an
' external converter, uploads files the user picks to another FTP folder, and fills an Excel
' workbook with time bookings read from SQL Server. DownloadIFTP lists the remote folder, skips
' names already present in IFTP, Processed or Processed\Error, downloads the rest and then starts
' the converter without waiting; IsInsideFolder guards each listed name. Zeiterfassung runs two
' database passes: the first writes booking times row by row and collects the Artikel IDs, the
' second writes one name per collected ID onto the same rows. All of it runs on the UI thread,
' reports progress in text boxes and appends each step and error to one log file under appPath.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Net
Imports System.Threading
Imports System.IO.Compression
Imports MimeKit
Imports MailKit
Imports MailKit.Net.Imap
Imports MailKit.Search
Imports MailKit.Security
Imports MailKit.Net.Smtp
Imports Microsoft.Win32
Imports Microsoft.Office.Interop
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "FUNCTIONS"
    ''' <summary>
    ''' Resolves name against the base folder and returns True only if the result lies inside it.
    ''' With base C:\app\IFTP, "a.txt" gives C:\app\IFTP\a.txt and passes, while "..\a.txt" gives
    ''' C:\app\a.txt and fails. A rooted name such as D:\a.txt replaces the base in Path.Combine and
    ''' also fails.
    ''' </summary>
    Private Function IsInsideFolder(baseFolder As String, name As String) As Boolean
        Dim basePath As String = Path.GetFullPath(baseFolder)
        ' The trailing separator keeps sibling folders with the same prefix out: without it,
        ' C:\app\IFTP2\a.txt would start with C:\app\IFTP and pass.
        If Not basePath.EndsWith(Path.DirectorySeparatorChar.ToString()) Then basePath &= Path.DirectorySeparatorChar
        Dim target As String
        Try
            ' GetFullPath collapses "." and ".." segments, and that is what makes the prefix test
            ' below meaningful.
            target = Path.GetFullPath(Path.Combine(basePath, name))
        Catch ex As Exception
            ' A name that cannot be combined or resolved, for example one with characters that are
            ' illegal in a path, counts as outside.
            Return False
        End Try
        ' Case is ignored, which matches how Windows compares paths.
        Return target.StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
    End Function
    ''' <summary>
    ''' Returns False only when folder creation, the listing or the final steps fail; a single
    ''' failed download is logged inside the loop and the run goes on. True says nothing about
    ''' whether the converter later succeeds.
    ''' </summary>
    Private Function DownloadIFTP() As Boolean
        Try
            ' The three folders are created up front because the existence checks below call
            ' Directory.GetFiles on each one, and that call throws if the folder is missing.
            If Not System.IO.Directory.Exists(appPath & "\LANDANIX-CH-Taskbar\IFTP\") Then System.IO.Directory.CreateDirectory(appPath & "\LANDANIX-CH-Taskbar\IFTP\")
            If Not System.IO.Directory.Exists(appPath & "\LANDANIX-CH-Taskbar\IFTP\Processed\") Then System.IO.Directory.CreateDirectory(appPath & "\LANDANIX-CH-Taskbar\IFTP\Processed\")
            If Not System.IO.Directory.Exists(appPath & "\LANDANIX-CH-Taskbar\IFTP\Processed\Error\") Then System.IO.Directory.CreateDirectory(appPath & "\LANDANIX-CH-Taskbar\IFTP\Processed\Error\")

            TextBox_PriretroFlex.Text = " Download anfordern - Bitte warten"
            Dim request As WebRequest = WebRequest.Create(Pfad_IFTP_TextBox.Text)
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[DowsnloadIFTP] OPEN: " & Pfad_IFTP_TextBox.Text & " [/DowsnloadIFTP]" & vbNewLine, True)
            request.Credentials = New NetworkCredential(User_IFTP_TextBox.Text, Pass_IFTP_TextBox.Text)
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[DowsnloadIFTP] LOGIN: " & User_IFTP_TextBox.Text & " [/DowsnloadIFTP]" & vbNewLine, True)
            ' NLST returns bare file names, one per line. The loop uses each name both as the
            ' local file name and as a suffix appended to the typed address for its download, so
            ' that address has to end with a slash.
            request.Method = "NLST"
            Using response As WebResponse = request.GetResponse()
                Using reader As StreamReader = New StreamReader(response.GetResponseStream())
                    ' Each line read is one remote name. When its checkbox is on, the detail log
                    ' records every line before any filtering.
                    Do While Not reader.EndOfStream
                        Dim TXT = reader.ReadLine
                        If IFTP_DETAIL_LOG_CheckBox.Checked = True Then My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[DowsnloadIFTP] ReadLine: " & TXT & " [/DowsnloadIFTP]" & vbNewLine, True)

                        ' Only names ending in lowercase ".txt" that stay inside the IFTP folder
                        ' are handled; ".TXT" or "..\a.txt" are skipped, and so is a name shorter
                        ' than that, such as "a".
                        If TXT.EndsWith(".txt") AndAlso IsInsideFolder(appPath & "\LANDANIX-CH-Taskbar\IFTP\", TXT) Then
                            ' The name itself is the pattern, so only a local file of that very
                            ' name counts: remote "1.txt" is still fetched when "21.txt" exists.
                            ' The folders are checked in the order IFTP, Processed,
                            ' Processed\Error, and the first hit stops the search.
                            Dim aFile() As String = Directory.GetFiles(appPath & "\LANDANIX-CH-Taskbar\IFTP\", TXT)
                            If aFile.Length > 0 Then
                                If IFTP_DETAIL_LOG_CheckBox.Checked = True Then My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[DowsnloadIFTP] Exists: " & appPath & "\LANDANIX-CH-Taskbar\IFTP\" & TXT & " [/DowsnloadIFTP]" & vbNewLine, True)
                            Else
                                aFile = Directory.GetFiles(appPath & "\LANDANIX-CH-Taskbar\IFTP\Processed\", TXT)
                                If aFile.Length > 0 Then
                                    If IFTP_DETAIL_LOG_CheckBox.Checked = True Then My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[DowsnloadIFTP] Exists: " & appPath & "\LANDANIX-CH-Taskbar\IFTP\Processed\" & TXT & " [/DowsnloadIFTP]" & vbNewLine, True)
                                Else
                                    aFile = Directory.GetFiles(appPath & "\LANDANIX-CH-Taskbar\IFTP\Processed\Error\", TXT)
                                    If aFile.Length > 0 Then
                                        If IFTP_DETAIL_LOG_CheckBox.Checked = True Then My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[DowsnloadIFTP] Exists: " & appPath & "\LANDANIX-CH-Taskbar\IFTP\Processed\Error\" & TXT & " [/DowsnloadIFTP]" & vbNewLine, True)
                                    Else
                                        ' A failed download is logged and affects only this name;
                                        ' the loop carries on with the next listed line.
                                        Try
                                            TextBox_PriretroFlex.Text = " Try2Download: " & TXT
                                            If IFTP_DETAIL_LOG_CheckBox.Checked = True Then My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[DowsnloadIFTP]  Try2Download: " & TXT & " [/DowsnloadIFTP]" & vbNewLine, True)
                                            ' Only an address that starts with "ftp." gets the scheme; one that
                                            ' has it already, such as "ftp://ftp.host/", stays as it is.
                                            My.Computer.Network.DownloadFile(System.Text.RegularExpressions.Regex.Replace(Pfad_IFTP_TextBox.Text, "^ftp\.", "ftp://") & TXT, appPath & "\LANDANIX-CH-Taskbar\IFTP\" & TXT, User_IFTP_TextBox.Text, Pass_IFTP_TextBox.Text, False, 5000, True)
                                            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[DowsnloadIFTP]  Downloaded: " & TXT & " [/DowsnloadIFTP]" & vbNewLine, True)
                                        Catch ex As Exception
                                            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[TryDowsnloadIFTP]" & vbNewLine & ex.Message & vbNewLine & "[/TryDowsnloadIFTP]" & vbNewLine, True)
                                        End Try
                                    End If
                                End If
                            End If
                        End If
                    Loop
                End Using
            End Using
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[DowsnloadIFTP] TRUE [/DowsnloadIFTP]" & vbNewLine, True)
            ' The count covers every .txt file now in IFTP, so files left over from earlier runs
            ' are included along with this run's downloads. Names skipped because they sit in
            ' Processed are not counted.
            Dim count As Integer = System.IO.Directory.GetFiles(appPath & "\LANDANIX-CH-Taskbar\IFTP\", "*.txt").Count
            TextBox_PriretroFlex.Text = count.ToString & " New Files"
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[DowsnloadIFTP] " & count.ToString & " New Files [/DowsnloadIFTP]" & vbNewLine, True)

            ' Example: with converter C:\conv.exe the command line becomes "C:\conv.exe"
            ' "…\IFTP\\", and the folder comes from appPath.
            Dim txtPathEx = """" & Pdf2SrFlex_TextBox.Text & """ """ & appPath & "\LANDANIX-CH-Taskbar\IFTP\\"""
            ' Wait is False, so this returns at once and the TRUE logged below does not mean
            ' conversion finished. The converter and the folder are quoted, so a space in either
            ' does not split them; the folder's closing backslash is doubled so that it does not
            ' escape the quote, and the converter gets "...\IFTP\".
            Shell(txtPathEx, AppWinStyle.MinimizedFocus, False)

            TextBox_PriretroFlex.Text = " Files berteit für FLEX"
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[ConvertIFTP] TRUE [/ConvertIFTP]" & vbNewLine, True)
            Return True
        Catch ex As Exception
            ' Any exception outside the per-file Try lands here, such as a failed listing, a log
            ' write or the Shell call. It is logged and the function returns False.
            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[DowsnloadIFTP]" & vbNewLine & ex.Message & vbNewLine & "[/DowsnloadIFTP]" & vbNewLine, True)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' TOOLS: uploads the chosen files to the FTP Upload folder of the CFG. The first failure ends
    ''' the run; FTP_Upload_TextBox then says so and the log holds the error.
    ''' </summary>
    Private Sub FTP_Upload_Button_Click(sender As Object, e As EventArgs) Handles FTP_Upload_Button.Click
        ' The dialog starts in the program folder and allows several files. Cancelling does
        ' nothing and writes no log.
        OpenFileDialog1.InitialDirectory = Application.StartupPath
        OpenFileDialog1.Multiselect = True
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim count As Integer = 0
            Try
                ' Files are sent one at a time in the dialog's order. Refresh repaints the status
                ' box at once, because this loop blocks the UI thread until every upload has
                ' ended.
                For Each Datei As String In OpenFileDialog1.FileNames
                    FTP_Upload_TextBox.Text = " Upload: " & Path.GetFileName(Datei)
                    FTP_Upload_TextBox.Refresh()
                    My.Computer.Network.UploadFile(Datei, Pfad_FTP_Upload_TextBox.Text & Path.GetFileName(Datei), User_FTP_Upload_TextBox.Text, Pass_FTP_Upload_TextBox.Text, False, 10000)
                    My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[FTP_Upload] Uploaded: " & Datei & " [/FTP_Upload]" & vbNewLine, True)
                    count += 1
                Next
                ' This line is reached only when every file went up. After a failure, files sent
                ' earlier are not undone and the count is not shown.
                FTP_Upload_TextBox.Text = count.ToString & " Files Uploaded"
            Catch ex As Exception
                FTP_Upload_TextBox.Text = "Fehler - Siehe LOG"
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[FTP_Upload]" & vbNewLine & ex.Message & vbNewLine & "[/FTP_Upload]" & vbNewLine, True)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Makes sure the workbook exists, downloading it if absent. Fills sheet SQL_DATA with the
    ''' Buchung rows for the model ID and then the Artikel names, and saves and opens the workbook
    ''' only if both passes succeed. Logged failures still return True. Excel is quit on every
    ''' path, also when the workbook is missing, does not open or cannot be saved.
    ''' </summary>
    Private Function Zeiterfassung() As Boolean
        ' Declared outside the Try so that the Finally block can reach Excel whatever happened.
        Dim objApp As Excel.Application = Nothing
        Try
            Dim sqlConB As String = "SELECT Artikel_ID, ZeitRaus ,ZeitRein FROM Buchung where Modell_ID = @Modell_ID"
            Dim sqlConC As String = "SELECT  Bezeichnung From Artikel WHERE Artikel_ID ="
            Dim objWorkBook As Excel.Workbook
            Dim objWorkSheet As Excel.Worksheet
            ' Excel starts before anything else, so it is already running even when the workbook
            ' later turns out to be missing.
            objApp = New Excel.Application
            Dim filePath As String = System.IO.Path.GetFullPath(appPath & "\LANDANIX-CH-Taskbar\")
            Dim fileName As String = "Zeiterfassung_Mitarbeiter.xlsx"
            Dim excelList As New List(Of String)
            Dim Dl_XLS As Boolean = False
            Dim XLS_WO As Boolean = False
            Dim XLS_Sql As Boolean = True
            Dim XLS_SqlE As Boolean = True
            ' Example: instance SQL01 gives Server=SQL01;Database=sr.db;User Id=sa;Password=…;
            ' once the login part is appended.
            Dim sServer As String = "Server=" & SQLinstance_TextBox.Text & ";Database=sr.db;"
            ' Exactly one of the two checkbox tests below is true, so the login part is always set
            ' before the connection string is built.
            Dim SQLServerLoginPW As String
            ' The sa password is a setting of the program's config file (App.config).
            If SQL_Version2014_CheckBox.Checked = False Then SQLServerLoginPW = "User Id=sa;Password=" & System.Configuration.ConfigurationManager.AppSettings("SqlPassword") & ";"
            If SQL_Version2014_CheckBox.Checked = True Then SQLServerLoginPW = "User Id=sa;Password=" & System.Configuration.ConfigurationManager.AppSettings("SqlPassword2014") & ";"

            ' LOAD XLS
            Try
                ' The workbook is fetched from ServerURL only when it is absent. An existing copy
                ' is reused as it is, including whatever earlier runs wrote into it.
                If Not File.Exists(appPath & "\LANDANIX-CH-Taskbar\Zeiterfassung_Mitarbeiter.xlsx") Then
                    My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[Zeiterfassung_Mitarbeiter.xlsx_Exists] FALSE [/Zeiterfassung_Mitarbeiter.xlsx_Exists]" & vbNewLine, True)
                    Try
                        TextBox_Zeiterfassung.Text = "Download XLS"
                        TextBox_Zeiterfassung.Refresh()
                        My.Computer.Network.DownloadFile(ServerURL & "/XLS/Zeiterfassung_Mitarbeiter.xlsx", appPath & "\LANDANIX-CH-Taskbar\Zeiterfassung_Mitarbeiter.xlsx", Nothing, Nothing, False, 10000, True)
                        ' Set once the file is here, so a failed report below does not hide it.
                        Dl_XLS = True
                        ' After the file is saved, the download is reported to ServerURL with the
                        ' texts of Label_MSG_Version, Label_GetLic and Label_GetPcName plus the
                        ' file name, joined by ||.
                        web.DownloadString(ServerURL & "LOG/Log_XLS.php?info=" & Label_MSG_Version.Text & "||" & Label_GetLic.Text & "||" & Label_GetPcName.Text & "||" & "Zeiterfassung_Mitarbeiter.xlsx")
                        My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[Download_Zeiterfassung_Mitarbeiter.xlsx] TRUE [/Zeiterfassung_Mitarbeiter.xlsx]" & vbNewLine, True)
                    Catch ex2 As Exception
                        My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[Download_Zeiterfassung_Mitarbeiter.xlsx]" & vbNewLine & ex2.Message & vbNewLine & "[/Download_Zeiterfassung_Mitarbeiter.xlsx]" & vbNewLine, True)
                    End Try
                Else
                    Dl_XLS = True
                    My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[Zeiterfassung_Mitarbeiter.xlsx_Exists] TRUE [/Zeiterfassung_Mitarbeiter.xlsx_Exists]" & vbNewLine, True)
                End If
            Catch ex2 As Exception
                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[Zeiterfassung_Mitarbeiter.xlsx_Exists]" & vbNewLine & ex2.Message & vbNewLine & "[/Zeiterfassung_Mitarbeiter.xlsx_Exists]" & vbNewLine, True)
            End Try
            ' Without the workbook nothing else runs: the user sees a message box and the function
            ' still returns True.
            If Dl_XLS = True Then
                ' Open sits outside the inner Try blocks. If it throws, the outer Catch returns
                ' False and only the Finally block quits Excel.
                objWorkBook = objApp.Workbooks.Open(filePath & fileName)
                ' This one-second pause blocks the UI thread before any cell is touched.
                Thread.Sleep(1000)
                Try
                    TextBox_Zeiterfassung.Text = "XLS - Open"
                    TextBox_Zeiterfassung.Refresh()

                    ' Row 1 holds the headers and data start on row 2. If the SQL_DATA sheet is
                    ' missing, the Catch clears XLS_SqlE, so the workbook is later closed without
                    ' saving, although the query below still runs.
                    objWorkSheet = objWorkBook.Sheets("SQL_DATA")
                    objWorkSheet.Cells(1, 1) = "Datum"
                    objWorkSheet.Cells(1, 2) = "Mittarbeiter"
                    objWorkSheet.Cells(1, 3) = "Von"
                    objWorkSheet.Cells(1, 4) = "bis"

                    XLS_WO = True
                    My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[Zeiterfassung_Mitarbeiter.xlsx_Open] TRUE [/Zeiterfassung_Mitarbeiter.xlsx_Open]" & vbNewLine, True)
                Catch ex2 As Exception
                    XLS_SqlE = False
                    My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[XLS - Open]" & vbNewLine & ex2.Message & vbNewLine & "[/XLS - OPEN]" & vbNewLine, True)
                End Try

                ' SQL_Query 
                Try
                    TextBox_Zeiterfassung.Text = "SQL -query_Mitarbeiterlog"
                    TextBox_Zeiterfassung.Refresh()

                    Dim I_Artikel As Integer
                    ' Reader row n goes to sheet row n+1, so the third booking lands on row 4.
                    I_Artikel = 2
                    Dim ConnectionStringQ = sServer & SQLServerLoginPW
                    Using connectionr As New SqlConnection(ConnectionStringQ)
                        Dim con As New SqlCommand(sqlConB, connectionr)
                        ' The model ID from the text box is passed as a string parameter. All
                        ' bookings of that model are read in whatever order the server returns,
                        ' since the query has no ORDER BY.
                        con.Parameters.AddWithValue("@Modell_ID", Zeiterfassungs_Model_ID_TextBox.Text)
                        connectionr.Open()
                        Dim readerX As SqlDataReader
                        readerX = con.ExecuteReader()

                        ' A failure on any row is logged, clears XLS_SqlE and leaves that row
                        ' incomplete. The counter still advances, and the cleared flag later skips
                        ' both the name pass and the save.
                        While readerX.Read
                            Try
                                objWorkSheet = objWorkBook.Sheets("SQL_DATA")

                                ' The ID is collected first, so its position in excelList matches
                                ' the sheet row the name pass will write to.
                                excelList.Add(readerX.GetValue(0))
                                ' A ZeitRaus equal to the marker 1899-12-30 00:00:00.000 is
                                ' written as X in both column A and column C. Any other value goes
                                ' in full to column C, and its date part alone, through the
                                ' late-bound .date, goes to column A.
                                If readerX.GetValue(1) = "1899-12-30 00:00:00.000" Then
                                    objWorkSheet.Cells(I_Artikel, 3) = "X"
                                    objWorkSheet.Cells(I_Artikel, 1) = "X"
                                Else
                                    objWorkSheet.Cells(I_Artikel, 3) = readerX.GetValue(1)
                                    objWorkSheet.Cells(I_Artikel, 1) = readerX.GetValue(1).date
                                End If
                                ' ZeitRein is handled the same way for column D.
                                If readerX.GetValue(2) = "1899-12-30 00:00:00.000" Then objWorkSheet.Cells(I_Artikel, 4) = "X" Else objWorkSheet.Cells(I_Artikel, 4) = readerX.GetValue(2)
                            Catch ex3 As Exception
                                XLS_SqlE = False
                                My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[XLS - Mitarbeiterlog]" & vbNewLine & ex3.Message & vbNewLine & "[/XLS - Mitarbeiterlog]" & vbNewLine, True)
                            End Try
                            I_Artikel = I_Artikel + 1
                        End While
                        readerX.Close()
                    End Using
                Catch ex2 As Exception
                    ' A failed connection or query clears XLS_Sql. That skips the name pass and
                    ' closes the workbook unsaved, so rows written before the failure are
                    ' discarded too.
                    XLS_Sql = False
                    My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[SQL -query_Mitarbeiterlog]" & vbNewLine & ex2.Message & vbNewLine & "[/SQL -query_Mitarbeiterlog]" & vbNewLine, True)
                End Try

                ' The name pass runs only when both the query and every row write succeeded.
                If XLS_Sql = True Then
                    If XLS_SqlE = True Then
                        Try
                            TextBox_Zeiterfassung.Text = "SQL -query_MitarbeiterName"
                            TextBox_Zeiterfassung.Refresh()

                            Dim I_Artikel As Integer
                            I_Artikel = 2
                            ' Each ID gets its own query and the row counter advances once per
                            ' ID, so the names stay on the rows of the first pass: an ID without
                            ' a name leaves its row empty, and of several names the last stays.
                            For Each Artikel_ID As String In excelList
                                ' A new connection is opened and closed for every collected ID, so
                                ' n bookings cost n extra round trips.
                                Dim ConnectionStringQ = sServer & SQLServerLoginPW
                                Using connectionr As New SqlConnection(ConnectionStringQ)
                                    ' The fixed text ends with "=", so appending the parameter
                                    ' name gives "… WHERE Artikel_ID =@Artikel_ID".
                                    Dim con As New SqlCommand(sqlConC & "@Artikel_ID", connectionr)
                                    con.Parameters.AddWithValue("@Artikel_ID", Artikel_ID)
                                    connectionr.Open()
                                    Dim readerX As SqlDataReader
                                    readerX = con.ExecuteReader()

                                    While readerX.Read
                                        Try
                                            objWorkSheet = objWorkBook.Sheets("SQL_DATA")
                                            ' The name goes into column B of the row that belongs
                                            ' to this ID.
                                            objWorkSheet.Cells(I_Artikel, 2) = readerX.GetValue(0)

                                        Catch ex3 As Exception
                                            XLS_SqlE = False
                                            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[XLS -MitarbeiterName]" & vbNewLine & ex3.Message & vbNewLine & "[/XLS -MitarbeiterName]" & vbNewLine, True)
                                        End Try
                                    End While
                                    readerX.Close()
                                End Using
                                I_Artikel = I_Artikel + 1
                            Next
                        Catch ex2 As Exception
                            ' A failure here clears XLS_Sql, which again leads to closing without
                            ' saving.
                            XLS_Sql = False
                            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[SQL -query_MitarbeiterName]" & vbNewLine & ex2.Message & vbNewLine & "[/SQL -query_MitarbeiterName]" & vbNewLine, True)
                        End Try
                    End If
                End If

                ' Saving needs both flags to be True; if either is False, its Else branch closes
                ' the workbook without saving.
                If XLS_Sql = True Then
                    If XLS_SqlE = True Then
                        ' XLS - Save and Close
                        Try
                            ' Save writes back into the file that was opened, and Excel is quit
                            ' before that file is handed to the shell.
                            objWorkBook.Save()
                            objWorkBook.Close()
                            objApp.Quit()
                            TextBox_Zeiterfassung.Text = "XLS - Close"
                            TextBox_Zeiterfassung.Refresh()

                            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[Zeiterfassung_Mitarbeiter.xlsx_Close] TRUE [/Zeiterfassung_Mitarbeiter.xlsx_Close]" & vbNewLine, True)
                            ' Process.Start opens the saved workbook with the program associated
                            ' with .xlsx files.
                            System.Diagnostics.Process.Start(filePath & fileName)

                            TextBox_Zeiterfassung.Text = "FINISH"
                            TextBox_Zeiterfassung.Refresh()
                        Catch ex2 As Exception
                            ' A failed save or start is only logged, and the function still
                            ' returns True.
                            My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[XLS - Save and Close]" & vbNewLine & ex2.Message & vbNewLine & "[/XLS - Save and Close]" & vbNewLine, True)
                        End Try
                    Else
                        ' Close(False) discards the cell writes, so a partial result never reaches
                        ' the file.
                        objWorkBook.Close(False)
                        objApp.Quit()
                        TextBox_Zeiterfassung.Text = "Fehler - Siehe LOG"
                        TextBox_Zeiterfassung.Refresh()
                        My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[Zeiterfassung_Mitarbeiter.xlsx_Close] ERROR - NO SAVE [/Zeiterfassung_Mitarbeiter.xlsx_Close]" & vbNewLine, True)
                    End If
                Else
                    objWorkBook.Close(False)
                    objApp.Quit()
                    TextBox_Zeiterfassung.Text = "Fehler - Siehe LOG"
                    TextBox_Zeiterfassung.Refresh()
                    My.Computer.FileSystem.WriteAllText(appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[Zeiterfassung_Mitarbeiter.xlsx_Close] ERROR - NO SAVE [/Zeiterfassung_Mitarbeiter.xlsx_Close]" & vbNewLine, True)
                End If
            Else
                MsgBox("Zeiterfassung_Mitarbeiter.xlsx wurde nicht gefunden")
            End If

            ' True means the steps ran to the end, not that the workbook was saved. Only an
            ' exception that escapes the inner handlers gives False.
            Return True
        Catch ex As Exception
            Return False
        Finally
            ' This runs on every path, including after the Quit calls above, so Quit is requested
            ' even when an exception escapes.
            If objApp IsNot Nothing Then objApp.Quit()
        End Try
    End Function
#End Region
End Class
