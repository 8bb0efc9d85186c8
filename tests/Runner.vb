' Runs every public Sub of the modules named *Tests, one after the other on this thread, and
' prints "N passed, N failed".
Module Runner
    ''' <summary>
    ''' Windows Forms controls and the file dialogs answered by Dialogs need a single-threaded
    ''' apartment on this thread.
    ''' </summary>
    <STAThread>
    Function Main(args As String()) As Integer
        Dim passed As Integer = 0, failed As Integer = 0
        ' Takes public static methods declared in types ending in Tests. Any command-line
        ' arguments narrow the run to the test names given.
        Dim tests = GetType(Runner).Assembly.GetTypes().Where(Function(t) t.Name.EndsWith("Tests")).
            SelectMany(Function(t) t.GetMethods(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static).Where(Function(m) m.DeclaringType Is t)).
            Where(Function(m) args.Length = 0 OrElse args.Contains(m.Name)).ToList()
        Dialogs.Start()
        For Each test In tests
            Try
                test.Invoke(Nothing, Nothing)
                passed += 1
                Console.WriteLine("PASS " & test.DeclaringType.Name & "." & test.Name)
            Catch ex As Reflection.TargetInvocationException
                failed += 1
                Console.WriteLine("FAIL " & test.DeclaringType.Name & "." & test.Name & ": " & ex.InnerException.ToString())
            Finally
                ' Every form a test opened is disposed, pass or fail, so the next test starts with
                ' none.
                Harness.CloseForms()
            End Try
        Next
        Console.WriteLine(passed & " passed, " & failed & " failed")
        ' A non-zero exit code tells the caller that at least one test failed.
        Return If(failed = 0, 0, 1)
    End Function
End Module
