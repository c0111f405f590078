Imports System.Threading
Imports Xunit.Runners

''' <summary>
''' Runs this assembly's tests in its own process. It is started as Setup.exe is, with the six
''' arguments (SQL=... CUSTID=... BIT=... MODE=... ORDERNO=... SQL_VER=...), so that
''' frmInstaller_Load finds the seven it counts; it ends with xunit's summary line.
''' </summary>
Public Module TestHost
    Private total, passed, failed, skipped As Integer
    Private current As String
    Private finished As Boolean

    Private Sub Summary(errors As Integer)
        Console.WriteLine("   Setup.Tests  Total: {0}, Errors: {1}, Failed: {2}, Skipped: {3}", total, errors, failed, skipped)
    End Sub

    Public Function Main(args As String()) As Integer
        Dim scenario As String = Environment.GetEnvironmentVariable("SETUP_TESTS_SCENARIO")
        If scenario <> "" Then Return RunScenario(scenario)
        Dim done As New ManualResetEvent(False)
        ' The program ends the process (End) on its error paths: that is reported as an error.
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub()
                                                            If finished Then Return
                                                            Console.WriteLine("    [END ] the program ended the process during " & current)
                                                            total = passed + failed + skipped + 1
                                                            Summary(1)
                                                            Environment.ExitCode = 1
                                                        End Sub
        ' Not disposed: its worker still waits on its handles after it reports Idle.
        Dim runner As AssemblyRunner = AssemblyRunner.WithoutAppDomain(GetType(TestHost).Assembly.Location)
        runner.OnTestStarting = Sub(info)
                                    current = info.TestDisplayName
                                    Console.WriteLine("    [....] " & current)
                                End Sub
        runner.OnTestPassed = Sub(info)
                                  passed += 1
                                  Console.WriteLine("    [PASS] " & info.TestDisplayName)
                              End Sub
        runner.OnTestSkipped = Sub(info)
                                   skipped += 1
                                   Console.WriteLine("    [SKIP] " & info.TestDisplayName)
                               End Sub
        runner.OnTestFailed = Sub(info)
                                  failed += 1
                                  Console.WriteLine("    [FAIL] " & info.TestDisplayName & vbLf & info.ExceptionMessage & vbLf & info.ExceptionStackTrace)
                              End Sub
        runner.OnExecutionComplete = Sub(info)
                                         total = info.TotalTests
                                         done.Set()
                                     End Sub
        runner.Start(New AssemblyRunnerStartOptions With {.Parallel = False})
        done.WaitOne()
        While runner.Status <> AssemblyRunnerStatus.Idle
            Thread.Sleep(50)
        End While
        finished = True
        Summary(0)
        ' Exit at once: Mono aborts when it shuts down threads that the program's forms left behind.
        Environment.Exit(If(failed = 0 And total > 0, 0, 1))
        Return 1
    End Function

    ''' <summary>One scenario of Program.RunEnding, in this process: "[END ]" when the program ends it.</summary>
    Private Function RunScenario(scenario As String) As Integer
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() If Not finished Then Console.WriteLine("[END ] the program ended the process")
        log4net.Config.BasicConfigurator.Configure(log4net.LogManager.GetRepository(GetType(frmInstaller).Assembly))
        Dim names As String() = scenario.Split("."c)
        GetType(TestHost).Assembly.GetType("Setup.Tests." & names(0)).GetMethod(names(1)).Invoke(Nothing, Nothing)
        finished = True
        Console.WriteLine("[DONE] the scenario returned")
        Environment.Exit(0)
        Return 0
    End Function
End Module
