' Zeiterfassung and Process-Einteilung: SQL Server data (the stand-in) into the workbooks.
Imports ClosedXML.Excel

Module WorkbookTests
    Private Function Sheet(file As String, name As String) As IXLWorksheet
        Return New XLWorkbook(file).Worksheet(name)
    End Function

    ''' <summary>
    ''' Clicks the Zeiterfassung tool button and then reads back the SQL_DATA sheet it saved,
    ''' checking the header, the row order, the booking times, the X marker for a missing time out,
    ''' the end of the rows, and the reported template download.
    ''' </summary>
    Public Sub ZeiterfassungFillsTheWorkbookWithTheModelsBookings()
        Dim app As String = Install()
        Dim form As Form1 = StartForm()
        form.Tab_Main.SelectedTab = form.Tab_TOOLS
        form.cmdZeiterfassung.PerformClick()
        Dim file As String = app & "/LANDANIX-CH-Taskbar/Zeiterfassung_Mitarbeiter.xlsx"
        ' The close entry in the program log is checked before the file is opened, and the whole
        ' log goes into the message so a failed save can be diagnosed.
        Check(ProgramLog(app).Contains("[Zeiterfassung_Mitarbeiter.xlsx_Close] TRUE"), "saved: " & ProgramLog(app))
        Dim data As IXLWorksheet = Sheet(file, "SQL_DATA")
        Check(data.Cell(1, 2).GetString() = "Mittarbeiter", "headers")
        Check(data.Cell(2, 2).GetString() = "Anna Muster" AndAlso data.Cell(3, 2).GetString() = "Beat Beispiel", "names by Artikel_ID")
        Check(data.Cell(2, 3).GetDateTime() = New DateTime(2026, 12, 1, 8, 0, 0) AndAlso data.Cell(2, 4).GetDateTime() = New DateTime(2026, 12, 1, 12, 0, 0), "times of the first booking")
        ' Column 1 must hold only the date part of the booking at midnight, while columns 3 and 4
        ' keep the full times.
        Check(data.Cell(2, 1).GetDateTime() = New DateTime(2026, 12, 1), "date from ZeitRaus")
        Check(data.Cell(3, 4).GetString() = "X", "no time out is X")
        ' Row 4 must be empty, so only the two seeded bookings may appear.
        Check(data.Cell(4, 2).IsEmpty(), "only the bookings of model 900")
        ' The report must hold both the log path and a record that joins licence, host name and
        ' file name with double bars.
        Check(Reports().Contains("LOG/Log_XLS.php") AndAlso Reports().Contains("CH-1234-AB||" & Net.Dns.GetHostName() & "||Zeiterfassung_Mitarbeiter.xlsx"), "template download reported")
    End Sub

    ''' <summary>Runs a statement on the SQL Server stand-in's database sr.db.</summary>
    Private Sub Sql(statement As String)
        ' Each call opens and closes its own connection, so statements do not share a transaction
        ' and each one takes effect at once; ExecuteNonQuery's row count is ignored.
        Using connection As New Data.SqlClient.SqlConnection("Server=127.0.0.1;Database=sr.db;User Id=sa;Password=;")
            connection.Open()
            Using command As New Data.SqlClient.SqlCommand(statement, connection)
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Sub ProcessEinteilungWritesOpenOrdersWithEffortStaffAndDates()
        Dim app As String = Install()
        Dim form As Form1 = StartForm()
        form.Tab_Main.SelectedTab = form.Tab_TOOLS
        ' Snapshot taken before the failing run, so that afterwards the count can show that no
        ' extra instance was left behind.
        Dim running As Integer = Microsoft.Office.Interop.Excel.Application.Running
        ' Redirects the server address so the template download cannot succeed; the next line
        ' restores it before the second click, which must find the template.
        Variables.ServerURL = "http://127.0.0.1:9/SR/SR-CH-Taskbar/"
        form.cmdProcessEinteilung.PerformClick()
        Variables.ServerURL = "http://updates.example/SR/SR-CH-Taskbar/"
        Check(Dialogs.Said("Process_Mitarbeiter.xlsx wurde nicht gefunden") AndAlso Microsoft.Office.Interop.Excel.Application.Running = running, "without the template: said so, and no Excel is left running")
        form.cmdProcessEinteilung.PerformClick()
        Dim file As String = app & "/LANDANIX-CH-Taskbar/Process_Mitarbeiter.xlsx"
        Check(ProgramLog(app).Contains("[Process_Mitarbeiter.xlsx_Close] TRUE"), "saved: " & ProgramLog(app))
        Dim orders As IXLWorksheet = Sheet(file, "SrProcess")
        Check(orders.Cell(1, 3).GetString() = "Vorgang ID", "header row")
        Check(orders.Cell(2, 3).GetString() = "V-1001" AndAlso orders.Cell(2, 1).GetString() = "K-501" AndAlso orders.Cell(2, 2).GetString() = "Meier Hans", "first order with its customer")
        ' Column 6 must sum only the effort of price group 32, giving 15, and column 7 must hold
        ' the text 01:30:00; the actual value goes into the message.
        Check(orders.Cell(2, 6).GetDouble() = 15 AndAlso orders.Cell(2, 7).GetString() = "01:30:00", "effort of price group 32 only: " & orders.Cell(2, 6).Value.ToString())
        ' An empty row 4 after the two open orders shows that orders of status 4 and above were
        ' skipped.
        Check(orders.Cell(3, 3).GetString() = "V-1002" AndAlso orders.Cell(4, 3).IsEmpty(), "status 4 and above left out")
        Dim staff As IXLWorksheet = Sheet(file, "Mitarbeiter")
        Check(staff.Cell(1, 1).GetString() = "Berger Lea" AndAlso staff.Cell(2, 1).GetString() = "Zbinden Urs" AndAlso staff.Cell(3, 1).IsEmpty(), "staff without Administrator and cga")
        ' The Datum sheet runs for 60 rows, so row 1 is today and row 60 is today plus 59 days.
        Check(Sheet(file, "Datum").Cell(1, 1).GetDateTime() = Today AndAlso Sheet(file, "Datum").Cell(60, 1).GetDateTime() = Today.AddDays(59), "60 dates from today")

        ' The customer of V-1001 has been deleted: its order has none, and V-1002 keeps its own.
        Sql("UPDATE Vorgang SET Kunde_ID = 9 WHERE Vorgang_ID = 1")
        ' Finally restores the customer link even if the click throws, so the seeded data is
        ' unchanged for later tests.
        Try
            form.cmdProcessEinteilung.PerformClick()
        Finally
            Sql("UPDATE Vorgang SET Kunde_ID = 1 WHERE Vorgang_ID = 1")
        End Try
        orders = Sheet(file, "SrProcess")
        ' Row 2 must have no customer name, which shows the previous order's customer is not
        ' carried over, while row 3 still gets its own.
        Check(orders.Cell(2, 3).GetString() = "V-1001" AndAlso orders.Cell(2, 2).IsEmpty() AndAlso orders.Cell(3, 2).GetString() = "Rochat Anne" AndAlso orders.Cell(3, 1).GetString() = "K-502", "each customer on its own order: " & orders.Cell(2, 2).GetString())
    End Sub

    Public Sub ProcessEinteilungKeepsAssignmentsAndLightOwnBranchFilters()
        Dim app As String = Install()
        Dim form As Form1 = StartForm()
        form.Tab_Main.SelectedTab = form.Tab_TOOLS
        ' Answers Yes in advance to the confirmation that the checkbox click raises, so the branch
        ' filter is switched on.
        Dialogs.Answer = DialogResult.Yes
        Click(form, "Nur_Eigene_Filiale_CheckBox_Click")
        Check(form.Nur_Eigene_Filiale_CheckBox.Checked AndAlso Dialogs.Said("Nur eigene Filiale Auswerten?"), "own branch asked and set")
        form.Light_CheckBox.Checked = True
        form.cmdProcessEinteilung.PerformClick()
        Dim file As String = app & "/LANDANIX-CH-Taskbar/Process_Mitarbeiter_Light.xlsx"
        Check(IO.File.Exists(file) AndAlso Not IO.File.Exists(app & "/LANDANIX-CH-Taskbar/Process_Mitarbeiter.xlsx"), "the Light template is used")
        ' The last run listed the order V-10010 (since closed) before V-1001, each assigned.
        Using book As New XLWorkbook(file)
            Dim sheet As IXLWorksheet = book.Worksheet("SrProcess")
            sheet.Cell(2, 3).Value = "V-10010"
            sheet.Cell(2, 8).Value = "Zbinden Urs"
            sheet.Cell(3, 3).Value = "V-1001"
            sheet.Cell(3, 8).Value = "Berger Lea"
            book.Save()
        End Using
        form.cmdProcessEinteilung.PerformClick()
        Dim orders As IXLWorksheet = Sheet(file, "SrProcess")
        Check(orders.Cell(2, 3).GetString() = "V-1001" AndAlso orders.Cell(3, 3).IsEmpty(), "only the licence's branch (1234)")
        ' V-1001 moves from row 3 to row 2 yet keeps its own assignee rather than the one that row
        ' 2 held, so assignments are matched by order ID, not by row.
        Check(orders.Cell(2, 8).GetString() = "Berger Lea", "the order's own assignment survives the rebuild: " & orders.Cell(2, 8).GetString())
    End Sub
End Module
