Imports Xunit.Runners

''' <summary>
''' Runs every test in this assembly, one at a time, and ends with "N passed, N failed". The
''' tests run in this process with no command line of their own, because the main form reads the
''' process's command line as files to play.
''' </summary>
Public Module TestRunner

    Private Finished As New Threading.ManualResetEvent(False)
    Private Passed, Failed As Integer

    Public Function Main() As Integer
        ' YPLAY2_DRIVE makes this process a user of the program instead (AppDriver.Drive).
        If Environment.GetEnvironmentVariable("YPLAY2_DRIVE") <> "" Then Return AppDriver.Drive(Environment.GetEnvironmentVariable("YPLAY2_DRIVE"))
        Using Runner As AssemblyRunner = AssemblyRunner.WithoutAppDomain(GetType(TestRunner).Assembly.Location)
            Runner.OnTestPassed = Sub(Info) Threading.Interlocked.Increment(Passed)
            Runner.OnTestFailed = Sub(Info)
                                                Threading.Interlocked.Increment(Failed)
                                                Console.WriteLine("FAIL " & Info.TestDisplayName & ": " & Info.ExceptionMessage & vbLf & Info.ExceptionStackTrace)
                                            End Sub
            Runner.OnExecutionComplete = Sub(Info) Finished.Set()
            ' YPLAY2_TEST names a part of the tests' names to run only those.
            Dim Only As String = Environment.GetEnvironmentVariable("YPLAY2_TEST")
            If Only <> "" Then Runner.TestCaseFilter = Function(T) T.DisplayName.Contains(Only)
            Runner.Start(parallel:=False)
            Finished.WaitOne()
            Do While Runner.Status <> AssemblyRunnerStatus.Idle
                Threading.Thread.Sleep(100)
            Loop
        End Using
        Console.WriteLine(Passed & " passed, " & Failed & " failed")
        Return If(Failed = 0 AndAlso Passed > 0, 0, 1)
    End Function

End Module
