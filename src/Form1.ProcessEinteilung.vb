' Refreshes an Excel workbook with the open orders, their effort, the staff list and the next 60
' days, all read from SQL Server. The template is looked up in the program folder under
' Variables.appPath and downloaded from Variables.ServerURL if it is not there, then opened
' through Excel interop. Before the SrProcess sheet is cleared, its order IDs and their
' Mitarbeiter, Datum and Zeit columns are copied to the Index sheet, so earlier assignments can be
' carried over to orders that are still open. Each stage catches and logs its own errors and may
' clear a flag. The filled arrays are written, saved and opened only when all flags stay True.
Imports System.Data.SqlClient
Imports System.Threading
Imports System.IO
Imports System.Text.RegularExpressions
Imports Microsoft.Office.Interop

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Excel is quit on every path, also when the template is missing, the workbook does not open
    ''' or cannot be saved.
    ''' </summary>
    Private Function ProcessEinteilung() As Boolean
        ' Declared outside the Try so that the Finally block can still reach the Excel instance
        ' when any step throws.
        Dim xlApp As Excel.Application = Nothing
        Try

            ' The column order here fixes the GetValue indexes used below: 0 Kunde_ID, 1
            ' Bezeichnung, 2 Lieferdatum, 3 Vorgang_ID, 4 V_Vorgang_ID, 5 VorgangStatus, 6
            ' LicNummer.
            Dim Query_Process As String = "SELECT Kunde_ID, Bezeichnung, Lieferdatum, Vorgang_ID, V_Vorgang_ID,VorgangStatus,LicNummer  FROM Vorgang "
            Dim Query_Kellner As String = "SELECT Name, Vorname, V_Kellner_ID  FROM Kellner order by Name ASC"
            Dim Query_Prozess_ModellID As String = "SELECT  Modell_ID From Buchung WHERE Vorgang_ID ="
            Dim Query_Modell_ProcessAW As String = "SELECT Verkaufspreis From Modell WHERE Modell_ID="
            Dim Query_Kunde_Name As String = "SELECT Name, Vorname, V_Kunde_ID From Kunde WHERE Kunde_ID="
            ' Excel is started before the template is known to exist, so the Finally block must
            ' quit it even when no workbook is ever opened.
            xlApp = New Excel.Application()
            Dim xlWorkBook As Excel.Workbook
            Dim xlWorkSheet As Excel.Worksheet
            Dim range As Excel.Range
            ' filePath ends in a backslash, so XLS_File is appended to it directly when the
            ' workbook is opened and when it is started at the end.
            Dim filePath As String = Path.GetFullPath(Variables.appPath & "\LANDANIX-CH-Taskbar\")
            Dim XLS_File As String
            If Light_CheckBox.Checked = True Then
                XLS_File = "Process_Mitarbeiter_Light.xlsx"
            Else
                XLS_File = "Process_Mitarbeiter.xlsx"
            End If
            ' The template is opened only if DownloadXLS_Success is True. The other three flags
            ' start so that they gate the final write: any stage that fails clears
            ' xlsWrite_Success or IndexXLS_Success, and the workbook is then closed without
            ' saving.
            Dim DownloadXLS_Success As Boolean = False
            Dim OpenXLS_Success As Boolean = False
            Dim IndexXLS_Success As Boolean = True
            Dim xlsWrite_Success As Boolean = True
            Dim AWProcessArray As New List(Of String)
            Dim AWTimespanArray As New List(Of String)
            Dim KundeArray As New List(Of String)
            Dim Row_Once As Integer
            Dim Row_Deleted As Integer
            Dim Times As Integer
            Dim Aufwand_Process As Integer
            Dim Count_Process As Integer
            ' VB array bounds are inclusive, so these hold 501x10, 201x2 and 71x2 cells. That
            ' matches the target ranges A1:J501, A1:A201 and A1:A71 written at the end.
            Dim xlsAllProcess(500, 9)
            Dim xlsAllMitarbeiter(200, 1)
            Dim xlsBelegung(70, 1)
            Dim SQL_Connection As String
            ' Every connection string below is this server and database part followed by the
            ' credentials in SQL_Connection.
            Dim Target_Connection As String = "Server=" & SQLinstance_TextBox.Text & ";Database=sr.db;"

            ' The checkbox chooses the credentials, which are appended to Target_Connection
            ' for every connection below. The sa password is a setting of the program's config
            ' file (App.config).
            If SQL_Version2014_CheckBox.Checked = False Then
                SQL_Connection = "User Id=sa;Password=" & System.Configuration.ConfigurationManager.AppSettings("SqlPassword") & ";"
            Else
                SQL_Connection = "User Id=sa;Password=" & System.Configuration.ConfigurationManager.AppSettings("SqlPassword2014") & ";"
            End If

            'Copy File
            Try
                ' A missing template is fetched from the server. A template already on disk is
                ' reused as it stands and never refreshed.
                If Not System.IO.File.Exists(Variables.appPath & "\LANDANIX-CH-Taskbar\" & XLS_File) Then
                    My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[" & XLS_File & "_Exists] FALSE [/" & XLS_File & "_Exists] " & vbNewLine, True)
                    Try
                        TextBox_ProcessEinteilung.Text = "Download XLS"
                        TextBox_ProcessEinteilung.Refresh()
                        ' The arguments give no credentials, no progress UI, a 10000 ms connection
                        ' timeout and overwrite of any file at the target. A failure here leaves
                        ' DownloadXLS_Success False and ends in the message box instead of opening
                        ' Excel.
                        My.Computer.Network.DownloadFile(Variables.ServerURL & "/XLS/" & XLS_File, Variables.appPath & "\LANDANIX-CH-Taskbar\" & XLS_File, Nothing, Nothing, False, 10000, True)
                        ' Set before the report below, so the downloaded template is opened even
                        ' when the report fails.
                        DownloadXLS_Success = True
                        Variables.web.DownloadString(Variables.ServerURL & "LOG/Log_XLS.php?info=" & Label_MSG_Version.Text & "||" & Label_GetLic.Text & "||" & Label_GetPcName.Text & "||" & XLS_File)
                        My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[Download_" & XLS_File & "] TRUE [/Download_" & XLS_File & "]" & vbNewLine, True)
                    Catch ex As Exception
                        My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[Download_" & XLS_File & "]" & vbNewLine & ex.Message & vbNewLine & "[/Download_" & XLS_File & "]" & vbNewLine, True)
                    End Try
                Else
                    DownloadXLS_Success = True
                    My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[" & XLS_File & "_Exists] TRUE [/" & XLS_File & "_Exists]" & vbNewLine, True)
                End If
            Catch ex As Exception
                My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[" & XLS_File & "_Exists]" & vbNewLine & ex.Message & vbNewLine & "[/" & XLS_File & "_Exists]" & vbNewLine, True)
            End Try

            'Open file
            If DownloadXLS_Success = True Then
                TextBox_ProcessEinteilung.Text = "Open XLS"
                TextBox_ProcessEinteilung.Refresh()
                ' No inner Try guards Open. If it throws, the outer catch logs it and returns
                ' False.
                xlWorkBook = xlApp.Workbooks.Open(filePath & XLS_File)

                Thread.Sleep(1000)
                OpenXLS_Success = True
                My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[" & XLS_File & "_Open] TRUE [/" & XLS_File & "_Open]" & vbNewLine, True)
                'Delete First
                Try
                    TextBox_ProcessEinteilung.Text = "INDEXING XLS"
                    TextBox_ProcessEinteilung.Refresh()
                    ' Index A:D is emptied first so that rows left from a longer earlier list
                    ' cannot match an order in this run.
                    xlWorkSheet = xlWorkBook.Sheets("Index")
                    xlWorkSheet.Columns.Range("A:D").ClearContents()
                    xlWorkSheet = xlWorkBook.Sheets("SrProcess")
                    ' SrProcess column C holds the V_Vorgang_ID and H:J hold Mitarbeiter, Datum
                    ' and Zeit from the last run. They are copied to Index A and B:D before
                    ' SrProcess is cleared, because clearing first would lose them.
                    range = xlWorkSheet.Columns.Range("C2:C500")
                    xlWorkSheet = xlWorkBook.Sheets("Index")
                    range.Copy(xlWorkSheet.Columns.Range("A1"))
                    xlWorkSheet = xlWorkBook.Sheets("SrProcess")
                    range = xlWorkSheet.Columns.Range("H2:J500")
                    xlWorkSheet = xlWorkBook.Sheets("Index")
                    range.Copy(xlWorkSheet.Columns.Range("B1"))
                    xlWorkSheet = xlWorkBook.Sheets("SrProcess")
                    ' Cleared only after the copy above, so the old assignments survive in Index.
                    xlWorkSheet.Columns.Range("A:J").ClearContents()

                    ' xlsAllProcess Array via SQL read line by line
                    xlsAllProcess(0, 0) = "Kunde ID"
                    ' Row 0 of xlsAllProcess is the header, so order rows start at index 1.
                    xlsAllProcess(0, 1) = "Kunde"
                    xlsAllProcess(0, 2) = "Vorgang ID"
                    xlsAllProcess(0, 3) = "Process"
                    xlsAllProcess(0, 4) = "Deadline"
                    xlsAllProcess(0, 5) = "Total_AW"
                    xlsAllProcess(0, 6) = "Aufwand"
                    xlsAllProcess(0, 7) = "Mitarbeiter"
                    xlsAllProcess(0, 8) = "Datum"
                    xlsAllProcess(0, 9) = "Zeit"
                    xlWorkSheet = xlWorkBook.Sheets("Mitarbeiter")
                    xlWorkSheet.Columns.Item("A").ClearContents()
                    xlWorkSheet = xlWorkBook.Sheets("Datum")
                    xlWorkSheet.Columns.Item("A").ClearContents()
                Catch ex As Exception
                    ' A failure while indexing or clearing blocks the final write, so a
                    ' half-cleared workbook is not saved.
                    xlsWrite_Success = False
                    My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[" & XLS_File & "_Index]" & vbNewLine & ex.Message & vbNewLine & "[/" & XLS_File & "_Index]" & vbNewLine, True)
                End Try

                'Read Main Process from SQL
                Try
                    ' The returned row caps the Index range searched for each order. If Find
                    ' returns Nothing, the .Row access throws into this block's catch,
                    ' IndexXLS_Success goes False and nothing is saved.
                    Row_Deleted = xlWorkBook.Sheets("Index").Range("A:A").Find("").Row 'Get First row
                    Dim cFiliale As Boolean
                    Using cnXls As New SqlConnection(Target_Connection & SQL_Connection)
                        Count_Process = 1
                        Dim cmd As New SqlCommand(Query_Process, cnXls)
                        cnXls.Open()
                        ' This reader stays open for the whole loop. For that reason each lookup
                        ' inside it opens its own connection instead of reusing cnXls.
                        Dim reader As SqlDataReader = cmd.ExecuteReader()
                        While reader.Read() ' Lesen Sie alle Zeilen aus SQL
                            ' Only orders with VorgangStatus below 4 are listed.
                            If reader.GetValue(5) < 4 Then

                                If Nur_Eigene_Filiale_CheckBox.Checked = True Then
                                    ' The regex takes the text between the first two hyphens of
                                    ' Label_GetLic.Text. With "AB-12-XY" it yields "12", and an
                                    ' order is kept when its LicNummer contains "12".
                                    If reader.GetValue(6).ToString().Contains(Regex.Match(Label_GetLic.Text, "-(.*?)-").Groups(1).Value) Then
                                        cFiliale = True
                                    Else
                                        cFiliale = False
                                    End If
                                Else
                                    cFiliale = True
                                End If

                                If cFiliale = True Then
                                    ' Column 2 gets V_Vorgang_ID, which is also the key looked up
                                    ' in Index below. Columns 3 and 4 get Bezeichnung and
                                    ' Lieferdatum.
                                    xlsAllProcess(Count_Process, 2) = reader.GetValue(4).ToString
                                    xlsAllProcess(Count_Process, 3) = reader.GetValue(1)
                                    xlsAllProcess(Count_Process, 4) = reader.GetValue(2)
                                    AWProcessArray.Add(reader.GetValue(3))
                                    ' KundeArray gains exactly one entry per kept order, in row
                                    ' order. The customer block below relies on that to put each
                                    ' name on the right row.
                                    KundeArray.Add(reader.GetValue(0))
                                    Dim Process As String = reader.GetValue(3)

                                    ' The effort total is reset for each order, since it is summed
                                    ' across this order's bookings only.
                                    Aufwand_Process = 0

                                    ' Query List of Model_ID read from Process
                                    Using cnModelID As New SqlConnection(Target_Connection & SQL_Connection)
                                        ' Only bookings of this Vorgang_ID whose Preisgruppe has
                                        ' Preisgruppeart '32' are collected. The Modell_IDs gather
                                        ' in AWTimespanArray.
                                        Dim cmdModellID_Process As New SqlCommand(Query_Prozess_ModellID & "@Vorgang_ID" & " And Preisgruppe_ID IN(SELECT Preisgruppe_ID from Preisgruppe where Preisgruppeart = '32')", cnModelID)
                                        cmdModellID_Process.Parameters.AddWithValue("@Vorgang_ID", Process)
                                        cnModelID.Open()
                                        Dim readerModellID_Process As SqlDataReader = cmdModellID_Process.ExecuteReader()
                                        While readerModellID_Process.Read()
                                            AWTimespanArray.Add(readerModellID_Process.GetValue(0))
                                        End While
                                        readerModellID_Process.Close()
                                    End Using

                                    ' Query Total_AW read from Process Model_ID and check in Buchung
                                    Try
                                        ' Each collected Modell_ID adds its Verkaufspreis to
                                        ' Aufwand_Process. Two bookings with values 5 and 10 give
                                        ' 15, and a repeated Modell_ID is counted each time.
                                        For Each ModellID_Process In AWTimespanArray
                                            Using cnModelAW As New SqlConnection(Target_Connection & SQL_Connection)
                                                Dim cmdModellAW As New SqlCommand(Query_Modell_ProcessAW & "@Modell_ID", cnModelAW)
                                                cmdModellAW.Parameters.AddWithValue("@Modell_ID", ModellID_Process)
                                                cnModelAW.Open()
                                                Dim readerModellAW As SqlDataReader = cmdModellAW.ExecuteReader()
                                                While readerModellAW.Read()
                                                    Aufwand_Process += readerModellAW.GetValue(0)
                                                    TextBox_ProcessEinteilung.Text = "SQL -query_AW: " & Process & " / " & Aufwand_Process.ToString
                                                    TextBox_ProcessEinteilung.Refresh()
                                                End While
                                                readerModellAW.Close()
                                            End Using

                                        Next

                                    Catch ex As Exception
                                        ' A failure here is only logged. The order still gets
                                        ' whatever partial sum was reached, and no flag is
                                        ' cleared.
                                        My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[SQL -query_Process-Get-AW]" & vbNewLine & ex.Message & vbNewLine & "[/SQL -query_Process-Get-AW]" & vbNewLine, True)
                                    End Try

                                    Try
                                        xlsAllProcess(Count_Process, 5) = Aufwand_Process
                                        ' Each unit of Aufwand_Process counts as 6 minutes. 15
                                        ' gives 90 minutes, shown as "01:30:00", and 300 gives 30
                                        ' hours, shown as "1.06:00:00".
                                        xlsAllProcess(Count_Process, 6) = TimeSpan.FromMinutes(Aufwand_Process * 6).ToString
                                        ' Clearing here keeps the next order's sum to its own
                                        ' Modell_IDs.
                                        AWTimespanArray.Clear()
                                    Catch ex As Exception
                                        xlsWrite_Success = False
                                        My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[SQL -query_Process-AW-Write2XLS]" & vbNewLine & ex.Message & vbNewLine & "[/SQL -query_Process-AW-Write2XLS]" & vbNewLine, True)

                                    End Try

                                    Try
                                        ' The order's V_Vorgang_ID is looked up in Index
                                        ' column A, as the whole cell, so "V-1001" does not
                                        ' find "V-10010", and its earlier Mitarbeiter, Datum
                                        ' and Zeit are carried back into columns 7 to 9. For an
                                        ' order not yet in Index, Find returns Nothing and the
                                        ' .Row access throws. The empty catch then leaves
                                        ' columns 7 to 9 blank.
                                        Row_Once = xlWorkBook.Sheets("Index").Range("A1:A" & Row_Deleted.ToString).Find(reader.GetValue(4).ToString, LookAt:=Excel.XlLookAt.xlWhole).Row
                                        xlsAllProcess(Count_Process, 7) = xlWorkBook.Sheets("Index").Cells(Row_Once, 2)
                                        xlsAllProcess(Count_Process, 8) = xlWorkBook.Sheets("Index").Cells(Row_Once, 3)
                                        xlsAllProcess(Count_Process, 9) = xlWorkBook.Sheets("Index").Cells(Row_Once, 4)
                                    Catch ex As Exception

                                    End Try

                                    ' Only kept orders advance the row, so the filled rows stay
                                    ' contiguous. A 501st kept order overflows the array, throws
                                    ' into the catch below and blocks the save.
                                    Count_Process += 1

                                End If

                            End If
                        End While ' Fertig alle Zeilen von SQL gelesen
                        reader.Close()
                    End Using
                Catch ex As Exception
                    ' A failed order read, Index lookup bound or array overflow ends the whole
                    ' loop here and prevents the save.
                    IndexXLS_Success = False
                    My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[SQL -query_Process]" & vbNewLine & ex.Message & vbNewLine & "[/SQL -query_Process]" & vbNewLine, True)
                End Try

                'Read Kunde from KundeID from SQL
                Try
                    ' Restarts at row 1 to walk the same order rows again in the same order.
                    Count_Process = 1
                    TextBox_ProcessEinteilung.Text = "SQL -query_Kunde_Name"
                    TextBox_ProcessEinteilung.Refresh()
                    ' KundeArray was filled in the same order as rows 1 onward of
                    ' xlsAllProcess. Count_Process advances once per ID, so each name lands on
                    ' its own order: a Kunde_ID without a row leaves its order's customer
                    ' empty, and of several rows the last stays.
                    For Each KundeID In KundeArray
                        ' Each customer gets its own query and connection. A failure on any ID
                        ' stops the remaining names and blocks the save.
                        Using cnKunde As New SqlConnection(Target_Connection & SQL_Connection)
                            Dim cmdKunde As New SqlCommand(Query_Kunde_Name & "@Kunde_ID", cnKunde)
                            cmdKunde.Parameters.AddWithValue("@Kunde_ID", KundeID)
                            cnKunde.Open()
                            Dim reader As SqlDataReader = cmdKunde.ExecuteReader()
                            While reader.Read()
                                ' Column 1 becomes "Name Vorname". Column 0 gets V_Kunde_ID, not
                                ' the Kunde_ID used for the lookup.
                                xlsAllProcess(Count_Process, 1) = reader.GetValue(0).ToString & " " & reader.GetValue(1).ToString
                                xlsAllProcess(Count_Process, 0) = reader.GetValue(2).ToString
                            End While
                        End Using
                        Count_Process += 1
                    Next
                Catch ex As Exception
                    IndexXLS_Success = False
                    My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[SQL -query_Kunde_Name]" & vbNewLine & ex.Message & vbNewLine & "[/SQL -query_Kunde_Name]" & vbNewLine, True)
                End Try

                'Read Mitarbeiter from SQL
                Try
                    TextBox_ProcessEinteilung.Text = "SQL -query_Mittarbeiter"
                    TextBox_ProcessEinteilung.Refresh()
                    Using cnMitarbeiter As New SqlConnection(Target_Connection & SQL_Connection)
                        ' The staff list has no header row, so names start at index 0 and fill the
                        ' column without gaps.
                        Count_Process = 0
                        Dim cmdMitarbeiter As New SqlCommand(Query_Kellner, cnMitarbeiter)
                        cnMitarbeiter.Open()
                        Dim reader As SqlDataReader = cmdMitarbeiter.ExecuteReader()
                        While reader.Read()
                            ' Rows whose Name contains "Administrator" or whose V_Kellner_ID
                            ' contains "cga" are skipped. The check is case-sensitive. More than
                            ' 201 remaining names overflow the array and block the save.
                            If reader.GetValue(0).ToString.Contains("Administrator") = False And reader.GetValue(2).ToString.Contains("cga") = False Then
                                ' Only column 0 of xlsAllMitarbeiter is filled, and it is the one
                                ' column the target range takes.
                                xlsAllMitarbeiter(Count_Process, 0) = reader.GetValue(0) + " " + reader.GetValue(1)
                                Count_Process += 1
                            End If
                        End While
                        reader.Close()
                    End Using
                Catch ex As Exception
                    IndexXLS_Success = False
                    My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[SQL -query_Mittarbeiter]" & vbNewLine & ex.Message & vbNewLine & "[/SQL -query_Mittarbeiter]" & vbNewLine, True)
                End Try

                'calculate datum
                Try
                    TextBox_ProcessEinteilung.Text = "XLS - Datum"
                    TextBox_ProcessEinteilung.Refresh()
                    ' Fills rows 0 to 59 with today and the next 59 days. Rows 60 to 70 stay
                    ' empty, and so do the cells below the dates in the sheet.
                    For Times = 0 To 59
                        If Times > 0 Then
                            xlsBelegung(Times, 0) = Today.AddDays(Times)
                        Else
                            xlsBelegung(Times, 0) = Today
                        End If
                    Next
                Catch ex As Exception
                    xlsWrite_Success = False
                    My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[XLS - Datum]" & vbNewLine & ex.Message & vbNewLine & "[/XLS - Datum]" & vbNewLine, True)
                End Try

                'Write and Save
                Try

                    ' The nested checks close the workbook without saving whenever an index, SQL
                    ' or write stage has failed. The arrays go into the sheet only when every flag
                    ' is still True.
                    If xlsWrite_Success = True Then
                        If OpenXLS_Success = True Then
                            If IndexXLS_Success = True Then
                                TextBox_ProcessEinteilung.Text = "Write 2 XLS"
                                TextBox_ProcessEinteilung.Refresh()
                                xlWorkSheet = xlWorkBook.Sheets("SrProcess")
                                ' Each array is assigned in one call, and the cell count of the
                                ' range matches the array, so one call fills the whole block.
                                xlWorkSheet.Range("A1:J501").Value = xlsAllProcess
                                xlWorkSheet = xlWorkBook.Sheets("Mitarbeiter")
                                ' The range is one column wide, so only the first column of the
                                ' two-column array is written.
                                xlWorkSheet.Range("A1:A201").Value = xlsAllMitarbeiter
                                xlWorkSheet = xlWorkBook.Sheets("Datum")
                                xlWorkSheet.Range("A1:A71").Value = xlsBelegung
                                TextBox_ProcessEinteilung.Text = "XLS - Close"
                                TextBox_ProcessEinteilung.Refresh()
                                xlWorkBook.Save()
                                xlWorkBook.Close()
                                xlApp.Quit()
                                My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[" & XLS_File & "_Close] TRUE [/" & XLS_File & "_Close]" & vbNewLine, True)
                                ' Starts the saved file with its associated program, after the
                                ' interop instance has closed the workbook and quit.
                                Process.Start(filePath & XLS_File)
                                TextBox_ProcessEinteilung.Text = "FINISH"
                                TextBox_ProcessEinteilung.Refresh()
                            Else
                                ' Closing with False discards this run's changes, including the
                                ' cleared sheets. The file on disk keeps its previous content for
                                ' the next run.
                                xlWorkBook.Close(False)
                                xlApp.Quit()
                                TextBox_ProcessEinteilung.Text = "Fehler - Siehe LOG"
                                TextBox_ProcessEinteilung.Refresh()
                                My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[" & XLS_File & "_Close] ERROR - NO SAVE [/" & XLS_File & "_Close]" & vbNewLine, True)
                            End If
                        End If
                    Else
                        xlWorkBook.Close(False)
                        xlApp.Quit()
                        TextBox_ProcessEinteilung.Text = "Fehler - Siehe LOG"
                        TextBox_ProcessEinteilung.Refresh()
                        My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & "[" & XLS_File & "_Close] ERROR - NO SAVE [/" & XLS_File & "_Close]" & vbNewLine, True)
                    End If

                Catch ex As Exception
                    ' A write or save failure is only logged. The function still returns True.
                    My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[XLS - Close]" & vbNewLine & ex.Message & vbNewLine & "[/XLS - Close]" & vbNewLine, True)
                End Try


            Else
                ' Reached when the template was neither on disk nor downloaded. No workbook is
                ' opened.
                MsgBox(XLS_File & " wurde nicht gefunden")
            End If

            ' True means only that no exception reached the outer catch. A stage may still have
            ' failed, logged its error and skipped the save.
            Return True

        Catch ex As Exception
            TextBox_ProcessEinteilung.Text = "Fehler - Siehe LOG"
            TextBox_ProcessEinteilung.Refresh()
            My.Computer.FileSystem.WriteAllText(Variables.appPath & "\LANDANIX-CH-Taskbar\LANDANIX-CH-Taskbar-LOG.txt", DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss ") & vbNewLine & "[ProcessEinteilung]" & vbNewLine & ex.Message & vbNewLine & "[/ProcessEinteilung]" & vbNewLine, True)
            ' Reached mainly when the workbook cannot be opened or when code outside the stage
            ' blocks throws.
            Return False
        Finally
            If xlApp IsNot Nothing Then xlApp.Quit()
        End Try
    End Function

End Class
