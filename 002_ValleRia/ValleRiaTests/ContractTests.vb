Public Class ContractTests
    Inherits FormTest

    ' Fills the change contract password box, clicks Save and gives back what it said.
    Private Shared Function ChangePassword(ByVal username As String, ByVal oldPassword As String, ByVal newPassword As String, ByVal confirm As String) As String
        ' The helper ticks the contract and change password options itself, so tests can call it
        ' from the cover without logging on first.
        Return Ui.Run(Function(f)
                          f.RdoHaveContract.Checked = True
                          f.rdoChangepswd.Checked = True
                          f.txtUsername.Text = username
                          f.txtOldPswd.Text = oldPassword
                          f.txtNewPswd1.Text = newPassword
                          f.txtNewPswd2.Text = confirm
                          f.Button1.PerformClick()
                          Return f.lblFeedbackB.Text
                      End Function)
    End Function

    <Fact>
    Public Sub AContractShowsTimeAndBandwidthLeftAndTheOperatorAddsTime()
        Dim server As CafeServer.Server = Cafe.Serve()
        Ui.Logon("alice", "secret")
        Assert.Equal("Bandwidth left", Ui.Run(Function(f) f.lblbandwidthlimit2.Text))
        Assert.True(Ui.WaitFor(Function(f) f.Panel3.Visible AndAlso f.lbltime2.Text.StartsWith("00:59 5") AndAlso f.lblbandwidth2.Text = "50.0 MB"))
        ' The operator adds 600 seconds and 1,000,000 bytes, so 00:59 becomes 01:09 and 50.0 MB
        ' becomes 51.0 MB; the client gets up to 25 seconds to show this.
        server.Command("addtime alice 600 1000000")
        Assert.True(Ui.WaitFor(Function(f) f.lbltime2.Text.StartsWith("01:09") AndAlso f.lblbandwidth2.Text = "51.0 MB", 25))
        Ui.LogOff()
    End Sub

    <Fact>
    Public Sub AContractLogsOffWhenItsTimeRunsOut()
        Cafe.Serve()
        Ui.Logon("carol", "secret")
        Assert.True(Ui.Run(Function(f) f.Panel3.Visible))
        ' Nothing is clicked: carol's session ends by itself and the client returns to the cover.
        Assert.True(Ui.WaitFor(Function(f) f.Panel1.Visible))
        ' The log off told the server that no time is left.
        Ui.Logon("carol", "secret")
        Assert.Equal("Time expired!", Ui.Feedback())
    End Sub

    <Fact>
    Public Sub AContractIsWarnedFiveMinutesBeforeItsTimeRunsOut()
        Cafe.Serve()
        Ui.Logon("dave", "secret")
        Dim splash As ValleRia.frmSplash = Ui.OpenForm(Of ValleRia.frmSplash)()
        Assert.Equal("5 Minutes left!", Ui.Run(Function(f) splash.lblmesg.Text))
        Thread.Sleep(1500)
        ' The warning is still open after a second and a half, until OK closes it.
        Assert.Equal(1, Ui.Run(Function(f) Application.OpenForms.OfType(Of ValleRia.frmSplash)().Count()))
        Ui.Run(Sub(f) splash.btnOK.PerformClick())
    End Sub

    <Fact>
    Public Sub AContractNearItsBandwidthLimitIsWarned()
        Cafe.Serve()
        Ui.Logon("erin", "secret")
        Dim warning As ValleRia.frmSplashMBWarning = Ui.OpenForm(Of ValleRia.frmSplashMBWarning)()
        Assert.NotNull(warning)
        Ui.Run(Sub(f) warning.btnOK.PerformClick())
    End Sub

    <Fact>
    Public Sub AWrongPasswordOrAnUnknownPCIsRefused()
        Cafe.Serve()
        Ui.Logon("alice", "wrong")
        Assert.Equal("Wrong password!", Ui.Feedback())
        Cafe.Serve(thisPcKnown:=False)
        ' Modal because the refusal shows a message box, which holds the UI thread until Ui.Answer
        ' clicks OK.
        Ui.Logon("alice", "secret", modal:=True)
        Assert.Contains("This PC is called: " & SystemInformation.ComputerName, Ui.Answer("OK"))
        ' After the refusal the client is back on the cover with the username box cleared.
        Assert.True(Ui.WaitFor(Function(f) f.Panel1.Visible AndAlso f.txtTop.Text = ""))
    End Sub

    <Fact>
    Public Sub ChangeContractPasswordChecksEachField()
        ' Each call fills one more box, so each message is the first check that still fails.
        Assert.Equal("Username required!", ChangePassword("", "", "", ""))
        Assert.Equal("Old password required!", ChangePassword("alice", "", "", ""))
        Assert.Equal("New password required!", ChangePassword("alice", "secret", "", ""))
        Assert.Equal("Confirm new password required!", ChangePassword("alice", "secret", "fresh", ""))
        Assert.Equal("Confirmation is wrong!", ChangePassword("alice", "secret", "fresh", "Fresh"))
        Assert.True(Ui.Run(Function(f) f.GroupBox1.Visible))
    End Sub

    <Fact>
    Public Sub ChangeContractPasswordAtTheServer()
        Cafe.Quiet()
        ' With valid fields but no server listening, the change fails and the group box stays
        ' open.
        Assert.Equal("Can't connect to server!", ChangePassword("alice", "secret", "fresh", "fresh"))
        Assert.True(Ui.Run(Function(f) f.GroupBox1.Visible))
        Cafe.Serve()
        Assert.Equal("Username does not exist!", ChangePassword("nobody", "secret", "fresh", "fresh"))
        Assert.Equal("Wrong old password!", ChangePassword("alice", "wrong", "fresh", "fresh"))
        Assert.Equal("Password changed!", ChangePassword("alice", "secret", "fresh", "fresh"))
        ' Success closes the change password group, and the new password then opens the contract
        ' panel.
        Assert.False(Ui.Run(Function(f) f.GroupBox1.Visible))
        Ui.Logon("alice", "fresh")
        Assert.True(Ui.Run(Function(f) f.Panel3.Visible))
    End Sub

    <Fact>
    Public Sub RepliesTheClientCannotUseStartNoSession()
        ' Each reply here is fixed text that starts no session. YES,10 for a guest counts as a
        ' wrong password. YES,100 for a contract leaves the cover up without the contract panel.
        ' VER, brings a message box about the installed version. 4, answering a password change is
        ' a system error.
        Cafe.Reply("YES,10")
        Ui.Logon("guest")
        Assert.Equal("Wrong password!", Ui.Feedback())
        Cafe.Reply("YES,100")
        Ui.Logon("alice", "secret")
        Assert.True(Ui.Run(Function(f) f.Panel1.Visible AndAlso Not f.Panel3.Visible))
        Cafe.Reply("VER,")
        Ui.Logon("alice", "secret", modal:=True)
        Assert.Contains("On this PC you have installed ValleRia Postpaid.", Ui.Answer("OK"))
        Cafe.Reply("4,")
        Assert.Equal("System error!", ChangePassword("alice", "secret", "fresh", "fresh"))
    End Sub

    <Fact>
    Public Sub ALogonThatTheServerDoesNotAnswerEndsAfterTwelveSeconds()
        Cafe.Reply("NO,", 20)
        For Each logon As Action In New Action() {Sub() Ui.Logon("guest"), Sub() Ui.Logon("alice", "secret")}
            Dim asked As Date = Now
            logon()
            Assert.InRange((Now - asked).TotalSeconds, 11, 16)
            Assert.True(Ui.Run(Function(f) f.Panel1.Visible))
        Next
    End Sub

End Class
