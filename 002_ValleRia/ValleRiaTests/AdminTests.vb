Public Class AdminTests
    Inherits FormTest

    ' Puts a value in one box, clicks Save, puts the box back and gives back what Save said.
    Private Shared Function Save(ByVal box As Func(Of ValleRia.Form1, TextBox), ByVal value As String) As String
        ' The whole round trip runs in one call on the UI thread, so the click sees the changed
        ' box and the box is put back before the test goes on; this way each later Save call has
        ' just one wrong field.
        Return Ui.Run(Function(f)
                          Dim kept As String = box(f).Text
                          box(f).Text = value
                          f.btnSave.PerformClick()
                          box(f).Text = kept
                          Return f.lblfeedback2.Text
                      End Function)
    End Function

    <Fact>
    Public Sub TheOverridePasswordOpensTheAdminScreenFilledFromTheSettings()
        Ui.Logon("ADMIN", "override")
        Ui.Run(Sub(f)
                   Assert.True(f.GroupBoxClientAdmin.Visible)
                   Assert.False(f.Panel1.Visible)
                   Assert.Equal("localhost", f.txtServerName.Text)
                   Assert.Equal("5000", f.txtPortNo.Text)
                   Assert.Equal("360", f.txtX.Text)
                   Assert.Equal("360", f.txtY.Text)
                   Assert.Equal("Will pay after use", f.txtleftsideoptionbuttontext.Text)
                   Assert.False(f.chkCloseprogms.Checked)
               End Sub)
    End Sub

    <Fact>
    Public Sub AWrongOverridePasswordIsRefused()
        Ui.Logon("ADMIN", "Override1")
        Assert.Equal("Wrong password!", Ui.Feedback())
        Assert.False(Ui.Run(Function(f) f.GroupBoxClientAdmin.Visible))
    End Sub

    <Fact>
    Public Sub SaveChecksEachFieldInTurn()
        Ui.Logon("ADMIN", "override")
        ' Each call makes one box wrong and leaves the others as the admin screen filled them, so
        ' each message belongs to the check on that one field.
        Assert.Equal("Name or IP Address of computer where JS Cafe Server is installed required!", Save(Function(f) f.txtServerName, ""))
        Assert.Equal("New override password is empty!", Save(Function(f) f.txtPSWDadmin, ""))
        Assert.Equal("Confirm new override password is empty!", Save(Function(f) f.txtpSWDAdminConfirm, ""))
        ' The confirmation only has to differ from the new password box, which this call leaves
        ' untouched.
        Assert.Equal("New override password confirmation is incorrect!", Save(Function(f) f.txtpSWDAdminConfirm, "other"))
        Assert.Equal("Port number must be numeric", Save(Function(f) f.txtPortNo, "port"))
        Assert.Equal("X coordinate must be numeric!", Save(Function(f) f.txtX, "x"))
        Assert.Equal("Y coordinate must be numeric!", Save(Function(f) f.txtY, "y"))
        ' The old password checks below come into play only once this box is ticked, and it stays
        ' ticked for the rest of the test.
        Ui.Run(Sub(f) f.ChkChangepassword.Checked = True)
        Assert.Equal("Old override password is empty!", Save(Function(f) f.txtOldPassword, ""))
        Assert.Equal("Old override password is incorrect!", Save(Function(f) f.txtOldPassword, "wrong"))
        ' None of the refused saves leaves the admin screen.
        Assert.True(Ui.Run(Function(f) f.GroupBoxClientAdmin.Visible))
    End Sub

    <Fact>
    Public Sub SaveStoresTheSettingsAndTheCoverTakesThem()
        Ui.Logon("ADMIN", "override")
        Ui.Run(Sub(f)
                   f.txtX.Text = "100"
                   f.txtY.Text = "120"
                   f.txtleftsideoptionbuttontext.Text = "Pay later"
                   f.chkCloseprogms.Checked = True
                   f.btnSave.PerformClick()
                   Assert.True(f.Panel1.Visible)
                   Assert.Equal(New Point(100, 120), f.Panel1.Location)
                   ' The saved text gets an ampersand in front, which makes P the button's access
                   ' key.
                   Assert.Equal("&Pay later", f.Rdowillpayafter.Text)
               End Sub)
        ' Read back from the database in this order: override password, server, port, X, Y, the
        ' close programs tick stored as "1", the button text, and Nothing in the last slot.
        Assert.Equal(New String() {"override", "localhost", "5000", "100", "120", "1", "Pay later", Nothing}, New ValleRia.ClsMDBConn().getClientData())
        Assert.Equal(1, ValleRia.Module1.int_closeApplications)
    End Sub

    <Fact>
    Public Sub RestoreDefaultXAndY()
        Ui.Logon("ADMIN", "override")
        Ui.Run(Sub(f)
                   f.txtX.Text = "1"
                   f.txtY.Text = "2"
                   f.txtleftsideoptionbuttontext.Text = "Pay later"
                   f.btnDefault.PerformClick()
                   Assert.Equal("360", f.txtX.Text)
                   Assert.Equal("360", f.txtY.Text)
                   Assert.Equal("Will pay after use", f.txtleftsideoptionbuttontext.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub OnlyTheChangedOverridePasswordOpensTheAdminScreen()
        Ui.Logon("ADMIN", "override")
        Ui.Run(Sub(f)
                   f.ChkChangepassword.Checked = True
                   f.txtOldPassword.Text = "override"
                   f.txtPSWDadmin.Text = "changed"
                   f.txtpSWDAdminConfirm.Text = "changed"
                   f.btnSave.PerformClick()
               End Sub)
        ' After the change the old override password is refused, and only the new one opens the
        ' admin screen.
        Ui.Logon("ADMIN", "override")
        Assert.Equal("Wrong password!", Ui.Feedback())
        Ui.Logon("ADMIN", "changed")
        Assert.True(Ui.Run(Function(f) f.GroupBoxClientAdmin.Visible))
    End Sub

    <Fact>
    Public Sub ReturnToLoginWindow()
        Ui.Logon("ADMIN", "override")
        Ui.Run(Sub(f)
                   f.btnReturntologin.PerformClick()
                   Assert.True(f.Panel1.Visible)
                   Assert.False(f.GroupBoxClientAdmin.Visible)
                   Assert.Equal(Color.Black, f.BackColor)
               End Sub)
    End Sub

    <Fact>
    Public Sub TestConnectionSavesTheServerNameThatConnects()
        Cafe.Serve()
        Ui.Logon("ADMIN", "override")
        Assert.Equal("Connection succeeded!", Ui.Run(Function(f)
                                                         f.txtServerName.Text = SystemInformation.ComputerName
                                                         f.btnTestConnection.PerformClick()
                                                         Return f.lbltestconnection.Text
                                                     End Function))
        ' Slot 1 of the client data is the server name, so a test connection that succeeds has
        ' also stored the name it tried.
        Assert.Equal(SystemInformation.ComputerName, New ValleRia.ClsMDBConn().getClientData()(1))
        ' With nothing listening now, the same server name fails.
        Cafe.Quiet()
        Assert.Equal("Connection failed!", Ui.Run(Function(f)
                                                      f.btnTestConnection.PerformClick()
                                                      Return f.lbltestconnection.Text
                                                  End Function))
    End Sub

    <Fact>
    Public Sub CloseValleRiaCompletelyEndsIt()
        ' Closing completely ends the process, so it runs in a child through Scenarios.Child,
        ' which fails unless the child exits with code 0 within a minute; if nothing ends the
        ' scenario, it returns 1 after ten seconds.
        Scenarios.Child("closecompletely")
    End Sub

End Class
