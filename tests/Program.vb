Module Program
    Function Main(ByVal args As String()) As Integer
        Dim result As Integer = Xunit.Runner.InProc.SystemConsole.ConsoleRunner.Run(args).GetAwaiter().GetResult()
        ' The runner starts a timer on the thread pool as it returns; under Mono that start
        ' aborts the process when it meets the runtime's shutdown, so let it start first.
        Threading.Thread.Sleep(500)
        Return result
    End Function
End Module
