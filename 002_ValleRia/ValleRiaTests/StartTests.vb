''' <summary>
''' Checks what Form1 shows and sets up at start, before any log on. That covers the full-screen
''' black cover, the login panel placed from the settings, the Run registry entry, and the listener
''' on the port above the settings' port. It also checks the blinking PC name with the MB
''' downloaded.
''' </summary>
Public Class StartTests
    Inherits FormTest

    <Fact>
    Public Sub StartsToTheCoverWithTheLoginPanelFromTheSettings()
        Ui.Run(Sub(f)
                   Assert.Equal(Color.Black, f.BackColor)
                   Assert.Equal(FormBorderStyle.None, f.FormBorderStyle)
                   Assert.True(f.TopMost)
                   Assert.True(f.Bounds.Contains(Screen.PrimaryScreen.Bounds))
                   Assert.True(f.Panel1.Visible)
                   ' PointToScreen turns the panel's client position into screen coordinates,
                   ' which must equal the settings' 360, 360.
                   Assert.Equal(New Point(360, 360), f.PointToScreen(f.Panel1.Location))
                   Assert.Equal("&Will pay after use", f.Rdowillpayafter.Text)
               End Sub)
        ' The registry value name ends with a space, as written here.
        Dim run As Object = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run").GetValue("RunValleRia ")
        Assert.Equal(Application.StartupPath & "\Run ValleRia.exe", run)
        ' Opening the connection is the check: it throws if nothing listens on the port above the
        ' settings' port.
        Using client As New TcpClient("localhost", ValleRia.Module1.int_portNo + 1)
        End Using
    End Sub

    <Fact>
    Public Sub ThePCNameBlinksAndShowsTheMBDownloadedOnTheCover()
        ' Red then black shows the name blinking; after 1.5 million bytes the MB count appears in
        ' front of it.
        Assert.True(Ui.WaitFor(Function(f) f.txtPCNAME.ForeColor = Color.Red))
        Assert.True(Ui.WaitFor(Function(f) f.txtPCNAME.ForeColor = Color.Black))
        Cafe.Download(1500000)
        Assert.True(Ui.WaitFor(Function(f) f.txtPCNAME.Text = " (1.5MB) " & SystemInformation.ComputerName))
    End Sub

End Class
