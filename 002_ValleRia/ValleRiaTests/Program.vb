Module Program

    ' "scenario <name>" runs one of the Scenarios, which end the process through the program's
    ' own End; anything else runs the tests.
    Function Main(ByVal args() As String) As Integer
        If args.Length = 2 AndAlso args(0) = "scenario" Then Return Scenarios.Run(args(1))
        Return Xunit.Runner.InProc.SystemConsole.ConsoleRunner.Run(args).GetAwaiter().GetResult()
    End Function

End Module
