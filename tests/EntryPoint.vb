' The test program's entry point, in place of the one xunit generates. xunit's runner starts a timer
' on a pool thread as it returns; under Mono, exit can abort that thread while the timer scheduler is
' first being set up, and the process then dies with SIGABRT. Starting a timer first sets it up.
Friend Class EntryPoint
    Public Shared Function Main(args As String()) As Integer
        Threading.Tasks.Task.Delay(1).Wait()
        Return Xunit.Runner.InProc.SystemConsole.ConsoleRunner.Run(args).GetAwaiter().GetResult()
    End Function
End Class
