Imports System.Threading
Imports Xunit.Runners

''' <summary>
''' Runs this assembly's tests in its own process. It is started as Setup.exe is, with the six
''' arguments (SQL=... CUSTID=... BIT=... MODE=... ORDERNO=... SQL_VER=...), so that
''' frmInstaller_Load finds the seven it counts; it ends with xunit's summary line.
''' </summary>
Public Module TestHost
    Public Function Main(args As String()) As Integer
        Dim total, failed, skipped As Integer
        Dim done As New ManualResetEvent(False)
        Using runner As AssemblyRunner = AssemblyRunner.WithoutAppDomain(GetType(TestHost).Assembly.Location)
            runner.OnTestPassed = Sub(info) Console.WriteLine("    [PASS] " & info.TestDisplayName)
            runner.OnTestSkipped = Sub(info) Console.WriteLine("    [SKIP] " & info.TestDisplayName)
            runner.OnTestFailed = Sub(info) Console.WriteLine("    [FAIL] " & info.TestDisplayName & vbLf & info.ExceptionMessage & vbLf & info.ExceptionStackTrace)
            runner.OnExecutionComplete = Sub(info)
                                             total = info.TotalTests
                                             failed = info.TestsFailed
                                             skipped = info.TestsSkipped
                                             done.Set()
                                         End Sub
            runner.Start(New AssemblyRunnerStartOptions With {.Parallel = False})
            done.WaitOne()
            While runner.Status <> AssemblyRunnerStatus.Idle
                Thread.Sleep(50)
            End While
        End Using
        Console.WriteLine("   Setup.Tests  Total: {0}, Errors: 0, Failed: {1}, Skipped: {2}", total, failed, skipped)
        ' Exit at once: Mono aborts when it shuts down threads that the program's forms left behind.
        Environment.Exit(If(failed = 0 And total > 0, 0, 1))
        Return 1
    End Function
End Module
