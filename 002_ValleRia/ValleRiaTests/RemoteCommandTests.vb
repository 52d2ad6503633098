''' <summary>
''' Sends commands to ValleRia's listener, on the port above the settings' one, as a single
''' BinaryWriter string from a chosen local address. The reboot command ends the program, so that
''' test runs a copy of ValleRia.exe under mono in a temporary folder with its own settings, and
''' checks the copy's output. The password command goes to the test's own Form1.
''' </summary>
Public Class RemoteCommandTests
    Inherits FormTest

    Private Shared Sub Send(ByVal port As Integer, ByVal command As String, Optional ByVal from As String = "127.0.0.1")
        ' Binding the client to the from address sets the source address that ValleRia sees, which
        ' decides whether the command is obeyed.
        Using client As New TcpClient(New IPEndPoint(IPAddress.Parse(from), 0))
            client.Connect("localhost", port)
            Dim writer As New BinaryWriter(client.GetStream())
            writer.Write(command)
        End Using
    End Sub

    <Fact>
    Public Sub TheServersRebootReachesWin32ShutdownAndEndsValleRia()
        ' ValleRia ends itself, so it runs as a process of its own, copied to a folder whose
        ' settings name port 5100, so that it listens on 5101.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "ValleRia" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        ' The copy needs the test folder's .dll and .so files beside it.
        For Each file As String In Directory.GetFiles(Application.StartupPath, "*.dll").Concat(Directory.GetFiles(Application.StartupPath, "*.so"))
            IO.File.Copy(file, Path.Combine(folder, Path.GetFileName(file)))
        Next
        IO.File.Copy(Path.Combine(Application.StartupPath, "ValleRia.exe"), Path.Combine(folder, "ValleRia.exe"))
        ' Only the port changes in the copied settings, so the copy does not clash with the test's
        ' own Form1 on 5000 and 5001.
        IO.File.WriteAllText(Path.Combine(folder, "database1.sql"), IO.File.ReadAllText(Path.Combine(Application.StartupPath, "database1.sql")).Replace(", 5000,", ", 5100,"))
        Dim valleRia As Process = Scenarios.Mono("""" & Path.Combine(folder, "ValleRia.exe") & """")
        Try
            ' The copy needs time to start listening, so a refused connection is retried every 200
            ' ms; after 30 seconds the SocketException is no longer caught and the test fails.
            Dim deadline As Date = Now.AddSeconds(30)
            Do
                Try
                    Send(5101, "03noah")
                    Exit Do
                Catch ex As SocketException When Now < deadline
                    Thread.Sleep(200)
                End Try
            Loop
            ' Scenarios.Ended requires the copy to exit by itself with code 0, and its output must
            ' show Win32Shutdown with flags 6.
            Assert.Contains("Win32Shutdown Flags=6", Scenarios.Ended(valleRia))
        Finally
            ' Kill only if the copy still runs, then remove the folder with everything copied to
            ' it.
            If Not valleRia.HasExited Then valleRia.Kill()
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub TheServersPasswordCommandSetsTheOverridePassword()
        ' The settings name localhost as the server, so a PC at 127.5.0.1 is not obeyed.
        Send(ValleRia.Module1.int_portNo + 1, "stranger04noah", "127.5.0.1")
        ' The command takes effect in the background, so the test waits before the log on checks
        ' it.
        Thread.Sleep(3000)
        Ui.Logon("ADMIN", "stranger")
        Assert.Equal("Wrong password!", Ui.Feedback())
        Send(ValleRia.Module1.int_portNo + 1, "fresh04noah")
        Thread.Sleep(3000)
        Ui.Logon("ADMIN", "fresh")
        Assert.True(Ui.Run(Function(f) f.GroupBoxClientAdmin.Visible))
    End Sub

End Class
