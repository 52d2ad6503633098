Public Class PayAfterUseTests
    Inherits FormTest

    <Fact>
    Public Sub ASessionIsTimedPricedAndLoggedOffWithTheAmountDue()
        Cafe.Serve()
        Ui.Logon("guest")
        Assert.True(Ui.Run(Function(f) f.Panel2.Visible))
        Cafe.Download(2000000)
        ' The time label is compared as text, which orders correctly while both sides keep the
        ' same fixed-width form.
        Assert.True(Ui.WaitFor(Function(f) f.lbltime.Text >= "00:00 02" AndAlso f.lblbandwith.Text = "2.0 MB"))
        Ui.Run(Sub(f)
                   ' At this point the time alone costs R 2.00 and the 2 MB are free, so the total
                   ' equals the time cost.
                   Assert.Equal("R 2.00", f.lbltimecost.Text)
                   Assert.Equal("R 0.00", f.lblbandwithcost.Text)
                   Assert.Equal("R 2.00", f.lbltotalcost.Text)
               End Sub)
        Ui.LogOff()
        ' Two spaces follow R in the log off feedback, unlike in the cost labels.
        Assert.Equal("Amount due: R  2.00", Ui.Feedback())
        ' The server kept the time used, so the same password carries it on.
        Ui.Logon("guest")
        ' The window title starts with the time, which is not zero because the server kept the
        ' earlier use.
        Assert.NotEqual("00:00 00", Ui.Run(Function(f) f.Text.Substring(0, 8)))
    End Sub

    <Fact>
    Public Sub PriceTypeOneShowsTheMBOnlyAndTheLastUsage()
        Cafe.Serve()
        Ui.Logon("usage")
        ' This price type hides the cost panel and shows the MB on btnadvert instead.
        Assert.False(Ui.Run(Function(f) f.Panel2.Visible))
        Cafe.Download(1500000)
        Assert.True(Ui.WaitFor(Function(f) f.btnadvert.Text = "1.5 MB"))
        ' The stand-in prints each request it answers.
        Dim printed As New StringWriter
        Dim console As TextWriter = System.Console.Out
        ' Console output is captured only during the log off, and Finally restores it even if the
        ' wait fails.
        System.Console.SetOut(printed)
        Try
            Ui.LogOff()
            Assert.True(Ui.WaitFor(Function(f) printed.ToString().Contains("07dzin")))
        Finally
            System.Console.SetOut(console)
        End Try
        Assert.Matches("^Last usage 00:00 \d\d / 1\.5 MB$", Ui.Feedback())
        ' The printed request starts with this PC's name and the password, then a number, then a
        ' seven-digit byte count starting with 15, which matches the 1.5 MB downloaded.
        Assert.Matches("(?m)^" & SystemInformation.ComputerName & ",usage,\d+,15\d{5},.*07dzin", printed.ToString())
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
        ' The operator's log off must reach the client within 15 seconds.
        server.Command("logoff guest")
        Assert.True(Ui.WaitFor(Function(f) f.Panel1.Visible, 15))
        Assert.StartsWith("Amount due: R ", Ui.Feedback())
    End Sub

End Class
