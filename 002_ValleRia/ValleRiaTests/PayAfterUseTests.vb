Public Class PayAfterUseTests
    Inherits FormTest

    <Fact>
    Public Sub ASessionIsTimedPricedAndLoggedOffWithTheAmountDue()
        Cafe.Serve()
        Ui.Logon("guest")
        Assert.True(Ui.Run(Function(f) f.Panel2.Visible))
        Cafe.Download(2000000)
        Assert.True(Ui.WaitFor(Function(f) f.lbltime.Text >= "00:00 02" AndAlso f.lblbandwith.Text = "2.0 MB"))
        Ui.Run(Sub(f)
                   Assert.Equal("R 2.00", f.lbltimecost.Text)
                   Assert.Equal("R 0.00", f.lblbandwithcost.Text)
                   Assert.Equal("R 2.00", f.lbltotalcost.Text)
               End Sub)
        Ui.LogOff()
        Assert.Equal("Amount due: R  2.00", Ui.Feedback())
        ' The server kept the time used, so the same password carries it on.
        Ui.Logon("guest")
        Assert.NotEqual("00:00 00", Ui.Run(Function(f) f.Text.Substring(0, 8)))
    End Sub

    <Fact>
    Public Sub PriceTypeOneShowsTheMBOnlyAndTheLastUsage()
        Cafe.Serve()
        Ui.Logon("usage")
        Assert.False(Ui.Run(Function(f) f.Panel2.Visible))
        Assert.True(Ui.WaitFor(Function(f) f.btnadvert.Text = "0.0 MB"))
        Ui.LogOff()
        Assert.Matches("^Last usage 00:00 0\d / 0\.0 MB$", Ui.Feedback())
    End Sub

    <Fact>
    Public Sub AWrongPasswordOrNoServerIsRefused()
        Cafe.Serve()
        Ui.Logon("nobody")
        Assert.Equal("Wrong password!", Ui.Feedback())
        Cafe.Quiet()
        Ui.Logon("guest")
        Assert.Equal("Can't connect to server!", Ui.Feedback())
        Assert.True(Ui.Run(Function(f) f.Panel1.Visible))
    End Sub

    <Fact>
    Public Sub TheOperatorsLogOffEndsTheSession()
        Dim server As CafeServer.Server = Cafe.Serve()
        Ui.Logon("guest")
        server.Command("logoff guest")
        Assert.True(Ui.WaitFor(Function(f) f.Panel1.Visible, 15))
        Assert.StartsWith("Amount due: R ", Ui.Feedback())
    End Sub

End Class
