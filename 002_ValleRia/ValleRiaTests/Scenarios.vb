''' <summary>
''' Jobs that end with the program's own End, so each runs in a process of its own:
''' "ValleRiaTests.exe scenario name" exits 0 only where ValleRia ended it.
''' </summary>
Module Scenarios

    Public Function Run(ByVal name As String) As Integer
        Ui.Reset()
        Select Case name
            Case "closecompletely"
                Ui.Logon("ADMIN", "override")
                Ui.Run(Sub(f) f.btnCloseCompletely.PerformClick())
            Case "shutdown"
                Ui.Logon("XX", modal:=True)
                Dim dialog As ValleRia.frmShutdown = Ui.OpenForm(Of ValleRia.frmShutdown)()
                Ui.Run(Sub(f) dialog.btnShutdown.PerformClick())
        End Select
        Thread.Sleep(10000)
        Return 1
    End Function

    Public Function Mono(ByVal arguments As String) As Process
        Return Process.Start(New ProcessStartInfo("mono", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
    End Function

    ' What the process printed, once it has ended by itself.
    Public Function Ended(ByVal child As Process) As String
        Dim exited As Boolean = child.WaitForExit(60000)
        If Not exited Then child.Kill()
        Assert.True(exited AndAlso child.ExitCode = 0, "the program did not end by itself")
        Return child.StandardOutput.ReadToEnd()
    End Function

    Public Function Child(ByVal name As String) As String
        Return Ended(Mono("""" & GetType(Scenarios).Assembly.Location & """ scenario " & name))
    End Function

End Module
