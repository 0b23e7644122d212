Imports System.Threading
Imports Xunit.Runners

''' <summary>
''' Runs the tests in this process, so that Application.StartupPath, where the program keeps its
''' AppData, is this folder. An argument runs only the tests whose name holds it.
''' </summary>
Module Runner
    Function Main(ByVal args() As String) As Integer
        Dim filter = If(args.Length > 0, args(0), "")
        Dim passed = 0, failed = 0
        Dim finished As New ManualResetEvent(False)
        Using r = AssemblyRunner.WithoutAppDomain(GetType(Runner).Assembly.Location)
            r.TestCaseFilter = Function(tc) tc.DisplayName.Contains(filter)
            r.OnTestPassed = Sub(i)
                                 passed += 1
                                 Console.WriteLine("passed: " & i.TestDisplayName)
                             End Sub
            r.OnTestFailed = Sub(i)
                                 failed += 1
                                 Console.WriteLine("FAILED: " & i.TestDisplayName & vbLf & i.ExceptionMessage & vbLf & i.ExceptionStackTrace)
                             End Sub
            r.OnExecutionComplete = Sub(i) finished.Set()
            r.Start(parallel:=False)
            finished.WaitOne()
            While r.Status <> AssemblyRunnerStatus.Idle
                Thread.Sleep(50)
            End While
        End Using
        Ui.CloseScreens()
        Console.WriteLine(passed & " passed, " & failed & " failed")
        Return If(failed = 0 AndAlso passed > 0, 0, 1)
    End Function
End Module
