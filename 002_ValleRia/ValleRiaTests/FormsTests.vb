''' <summary>
''' Covers the smaller windows that Form1 opens: the disclaimer before a session, the override
''' password dialog from a double click, the bandwidth splash, and the XX shutdown window. Windows
''' that hold the UI thread are opened through Ui.Post or the modal log on, found with Ui.OpenForm,
''' then worked through Ui.Run. Shutting down ends the process, so that part runs in a child through
''' Scenarios.
''' </summary>
Public Class FormsTests
    Inherits FormTest

    <Fact>
    Public Sub TheDisclaimerComesFirstAndDecliningItLogsOffAtOnce()
        Cafe.Serve()
        Dim disclaimerFile As String = Path.Combine(Application.StartupPath, "Disclaimer.rtf")
        ' The disclaimer file exists only during this test, and Finally deletes it so that later
        ' tests start without it.
        File.WriteAllText(disclaimerFile, "{\rtf1 Use at your own risk.}")
        Try
            Ui.Logon("guest", modal:=True)
            Dim disclaimer As ValleRia.frmDisclaimer = Ui.OpenForm(Of ValleRia.frmDisclaimer)()
            Assert.Contains("Use at your own risk.", Ui.Run(Function(f) disclaimer.rtbDisclaimer.Text))
            Ui.Run(Sub(f) disclaimer.btnDecline.PerformClick())
            ' Declining ends the session at once, so the cover reports no time used.
            Assert.True(Ui.WaitFor(Function(f) f.lblfeedback.Text = "Last customer used 00:00:00" AndAlso f.Panel1.Visible))
            Ui.Logon("guest", modal:=True)
            disclaimer = Ui.OpenForm(Of ValleRia.frmDisclaimer)()
            Ui.Run(Sub(f) disclaimer.btnAccept.PerformClick())
            Assert.True(Ui.WaitFor(Function(f) f.Panel2.Visible AndAlso f.Visible))
        Finally
            File.Delete(disclaimerFile)
        End Try
    End Sub

    <Fact>
    Public Sub DoubleClickingTheTimerWindowAsksForTheOverridePasswordToLogOff()
        Cafe.Serve()
        Ui.Logon("guest")
        ' OnDoubleClick is protected, so reflection raises the double click; it is posted because
        ' the password dialog it opens holds the UI thread.
        Ui.Post(Sub(f) GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, New Object() {EventArgs.Empty}))
        Dim dialog As ValleRia.frmtempadminPSWD = Ui.OpenForm(Of ValleRia.frmtempadminPSWD)()
        Assert.Equal("Wrong password!", Ui.Run(Function(f)
                                                   dialog.txtPassword.Text = "wrong"
                                                   dialog.btnOK.PerformClick()
                                                   Return dialog.lblfeedback.Text
                                               End Function))
        ' A wrong password leaves the dialog open; the override password then logs off and shows
        ' the amount due.
        Assert.True(Ui.Run(Function(f) dialog.Visible))
        Ui.Run(Sub(f)
                   dialog.txtPassword.Text = "override"
                   dialog.btnOK.PerformClick()
               End Sub)
        Assert.True(Ui.WaitFor(Function(f) f.Panel1.Visible))
        Assert.StartsWith("Amount due: R ", Ui.Feedback())
    End Sub

    <Fact>
    Public Sub TheBandwidthSplashIsMarkedOpenWhileItIsShown()
        ' The splash is made on Form1's UI thread, since a Windows Forms control belongs to the
        ' thread that creates it.
        Dim splash As ValleRia.frmsplashbandwidth = Ui.Run(Function(f)
                                                                Dim shown As New ValleRia.frmsplashbandwidth
                                                                shown.Show()
                                                                Return shown
                                                            End Function)
        Assert.True(ValleRia.Module1.bl_bandwidthsplash)
        Ui.Run(Sub(f) splash.btnOK.PerformClick())
        Assert.False(ValleRia.Module1.bl_bandwidthsplash)
    End Sub

    <Fact>
    Public Sub XXOpensTheShutdownWindowWhoseShutDownEndsValleRia()
        Ui.Logon("XX", modal:=True)
        Dim dialog As ValleRia.frmShutdown = Ui.OpenForm(Of ValleRia.frmShutdown)()
        Ui.Run(Sub(f) dialog.btnCancel.PerformClick())
        Assert.True(Ui.WaitFor(Function(f) Not dialog.Visible AndAlso f.Panel1.Visible))
        ' Cancel only closed the window; the shutdown button is tried in a child process, whose
        ' output must report Win32Shutdown with flags 5.
        Assert.Contains("Win32Shutdown Flags=5", Scenarios.Child("shutdown"))
    End Sub

End Class
