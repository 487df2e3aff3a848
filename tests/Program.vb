Module Program
    Function Main(ByVal args As String()) As Integer
        Dim result = Xunit.Runner.InProc.SystemConsole.ConsoleRunner.Run(args).GetAwaiter().GetResult()
        ' The runner leaves a watchdog task starting on the thread pool; Mono aborts if it shuts
        ' down while that task is still being set up.
        Threading.Thread.Sleep(1000)
        Return result
    End Function
End Module
