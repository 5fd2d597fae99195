''' <summary>
''' The test exe's entry point. As xunit's runner returns, it queues a watchdog on the thread pool
''' that starts a timer; Mono aborts when it shuts down just as that timer starts, so the
''' watchdog gets a moment first.
''' </summary>
Module Program
    Function Main(ByVal args() As String) As Integer
        Dim result = Xunit.Runner.InProc.SystemConsole.ConsoleRunner.Run(args).GetAwaiter().GetResult()
        Threading.Thread.Sleep(200)
        Return result
    End Function
End Module
