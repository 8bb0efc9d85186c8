' Lays a fresh sample installation for each test, starts Form1 in it as the program does, and
' reads what the program and the stand-ins wrote.
Imports System.Reflection

Module Harness
    Private ReadOnly Forms As New List(Of Form)
    Private Count As Integer = 0

    Public ReadOnly Property Repo As String
        Get
            Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
            Do Until File.Exists(Path.Combine(folder, "stubs", "standins"))
                folder = Path.GetDirectoryName(folder.TrimEnd("/"c))
            Loop
            Return folder
        End Get
    End Property

    ''' <summary>The stand-ins' folder (server files, reports, mails, databases), set by .ci/run.</summary>
    Public ReadOnly Property StandInData As String
        Get
            Return If(Environment.GetEnvironmentVariable("SRCH_STANDINS"), "/tmp/srch-standins")
        End Get
    End Property

    ''' <summary>A new sample installation in a folder of its own (in capitals, as the program
    ''' upper-cases the path of LANDANIX.exe; suffix ends its name); the program's appPath points
    ''' there.</summary>
    Public Function Install(Optional withCfg As Boolean = True, Optional suffix As String = "") As String
        Count += 1
        Dim app As String = "/SRCHTEST/T" & Count.ToString("00") & suffix
        If Directory.Exists(app) Then Directory.Delete(app, True)
        Dim setup As Process = Process.Start(New ProcessStartInfo("bash", """" & Path.Combine(Repo, "stubs", "standins") & """ install """ & app & """") With {.UseShellExecute = False})
        setup.WaitForExit()
        If Not withCfg Then File.Delete(app & "/LANDANIX-CH-Taskbar/LANDANIX-CH-Taskbar-CFG.txt")
        Variables.appPath = app
        Variables.ServerURL = "http://updates.example/SR/SR-CH-Taskbar/"
        Variables.AppStart = False
        Dialogs.Messages.Clear()
        Dialogs.Answer = DialogResult.Yes
        Dialogs.FileToChoose = Nothing
        Return app
    End Function

    ''' <summary>Form1 shown as the program shows it (Form1_Load runs); its timers are stopped
    ''' unless a test wants them.</summary>
    Public Function StartForm(Optional keepTimers As Boolean = False) As Form1
        Dim form As New Form1
        Forms.Add(form)
        form.Show()
        If Not keepTimers Then
            form.CheckUpdate_Timer.Stop()
            form.CheckMessage_Timer.Stop()
            form.AutoSave_Timer.Stop()
        End If
        Pump(Function() False, 0.3)
        Return form
    End Function

    Public Sub CloseForms()
        For Each form In Forms
            form.Dispose()
        Next
        Forms.Clear()
    End Sub

    ''' <summary>Runs the message loop until the condition holds or the time is up.</summary>
    Public Function Pump(condition As Func(Of Boolean), seconds As Double) As Boolean
        Dim until As DateTime = DateTime.Now.AddSeconds(seconds)
        Do
            Application.DoEvents()
            If condition() Then Return True
            Threading.Thread.Sleep(20)
        Loop While DateTime.Now < until
        Return condition()
    End Function

    ''' <summary>Calls a private member of Form1, as its event or timer would.</summary>
    Public Function Invoke(form As Form1, name As String, ParamArray args As Object()) As Object
        Return GetType(Form1).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, args)
    End Function

    Public Sub Click(form As Form1, handler As String)
        Invoke(form, handler, form, EventArgs.Empty)
    End Sub

    Public Function ProgramLog(app As String) As String
        Dim file As String = app & "/LANDANIX-CH-Taskbar/LANDANIX-CH-Taskbar-LOG.txt"
        Return If(IO.File.Exists(file), IO.File.ReadAllText(file), "")
    End Function

    Public Function Reports() As String
        Dim file As String = Path.Combine(StandInData, "server-reports.log")
        Return If(IO.File.Exists(file), IO.File.ReadAllText(file), "")
    End Function

    Public Sub Check(condition As Boolean, what As String)
        If Not condition Then Throw New Exception(what)
    End Sub
End Module

''' <summary>Answers the dialogs the program opens (MsgBox, OpenFileDialog) and keeps their texts.</summary>
Module Dialogs
    Public ReadOnly Messages As New List(Of String)
    Public Answer As DialogResult = DialogResult.Yes
    ' What the next file dialog chooses; Nothing cancels it.
    Public FileToChoose As String = Nothing
    Private ReadOnly Ticker As New Timer With {.Interval = 100}

    Public Sub Start()
        AddHandler Ticker.Tick, AddressOf Tick
        Ticker.Start()
    End Sub

    Public Function Said(text As String) As Boolean
        Return Messages.Any(Function(m) m.Contains(text))
    End Function

    Private Sub Tick(sender As Object, e As EventArgs)
        For Each form As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If form.GetType().Name = "MessageBoxForm" Then
                Dim texts = form.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).
                    Where(Function(f) f.FieldType Is GetType(String)).Select(Function(f) CStr(f.GetValue(form)))
                Messages.Add(String.Join(" | ", texts))
                form.DialogResult = Answer
            ElseIf form.GetType().Name = "DialogForm" Then
                Dim buttons = form.Controls.OfType(Of Button)()
                If FileToChoose Is Nothing Then
                    buttons.First(Function(b) b.Text = "Cancel").PerformClick()
                Else
                    form.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = FileToChoose
                    FileToChoose = Nothing
                    buttons.First(Function(b) b.Text = "Open").PerformClick()
                End If
            End If
        Next
    End Sub
End Module
