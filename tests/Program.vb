''' <summary>
''' The tests' entry point. xunit's runner queues a thread that starts a timer as the run ends; Mono
''' aborts when it shuts down while that timer is being made, so the runner's thread gets time first.
''' </summary>
Public Class Program

    Public Shared Function Main(ByVal args() As String) As Integer
        Dim result As Integer = Xunit.Runner.InProc.SystemConsole.ConsoleRunner.Run(args).GetAwaiter().GetResult()
        Threading.Thread.Sleep(500)
        Return result
    End Function

End Class
