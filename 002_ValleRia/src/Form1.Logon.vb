Imports System.Net
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once at startup and exits the whole process through End when the computer name is 15 or
    ''' more characters long, since Len greater than 14 is the test; a 17-character name such as
    ''' INTERNETCAFE-PC01 stops here. Otherwise it finds its own window handle, selects the
    ''' pay-after option and builds the cover screen.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
       If Len(SystemInformation.ComputerName) > 14 Then
            MsgBox("This computer is called: " & SystemInformation.ComputerName & vbLf & _
                   "ValleRia will not load because the name of this computer is too long. Please change it to a smaller descriptive name such as PC3 or Internet3 or computer3 etc. which is less than 15 characters in length." & _
                   " If you encounter any problems contact us through the phone number listed at www.clientsupport.example", MsgBoxStyle.Critical, "ValleRia setup warning")
            End
        End If

        ' The caption is set to "JS" first so that FindWindow, which searches by window title, can
        ' locate this form's own window and keep its handle in int_ScreensaverWindowHandle.
        Text = "JS"
        int_ScreensaverWindowHandle = FindWindow(Nothing, "JS")
        ' If the box was not already checked, checking it raises Rdowillpayafter_CheckedChanged,
        ' which applies the single password-box layout before the cover screen is built.
        Rdowillpayafter.Checked = True
        ' strmode must be "Load" here rather than "Contractor" or "Clientadmin" so that
        ' SetCoverscreen takes its branch that hides the bottom box.
        strmode = "Load"
        SetCoverscreen()
        txtPCNAME.Text = SystemInformation.ComputerName
        Try
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Returns True when a response can be obtained for the address and False when GetResponse
    ''' throws. WebRequest reports a failed connection or an HTTP error status as an exception, so
    ''' any failure lands in the Catch.
    ''' </summary>
    Function IsWebsiteAvailable(ByVal website As String) As Boolean

        ' The Uri is built outside the Try, so an address that cannot be parsed raises its
        ' exception to the caller instead of producing False.
        Dim url_ As New Uri(website)
        ' Initialize the webrequest object 
        Dim webReq As WebRequest = WebRequest.Create(url_)
        Try
            ' if the website name and path is correct, the get response will be 200
            Dim resp As WebResponse = webReq.GetResponse()
            ' Closing the response releases the underlying connection; only success matters here,
            ' so the body is never read.
            resp.Close()
            webReq = Nothing
            Return True
        Catch ex As Exception
            webReq = Nothing
            Return False
        End Try
    End Function


    ''' <summary>
    ''' The administrator password dialog can only be opened by double-clicking during a running
    ''' Prepaid, Debtor or Contractor session, not on the cover screen.
    ''' </summary>
    Private Sub Form1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.DoubleClick

        Try
            If strmode = "Prepaid" Or strmode = "Debtor" Or strmode = "Contractor" Then

                ' Clearing bl_topmost lets Timer400_Tick drop TopMost so the modal dialog is not
                ' hidden behind this form. That tick also switches the timer off while the flag is
                ' false, so the timer is re-enabled after the flag is restored.
                bl_topmost = False
                Dim frminstance As New frmtempadminPSWD
                frminstance.ShowDialog()
                bl_topmost = True
                Timer400.Enabled = True
            End If

        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Switches the form into the windowed client-administration layout. The password-change fields
    ''' start hidden and only the change-password check box is shown.
    ''' </summary>
    Public Sub setClientAdmin()
        Try
            setMode("Clientadmin")
            setBackgoundimage(False)
            FillClientAdminBoxes()
            Me.WindowState = FormWindowState.Normal
            Me.Text = "Client administration (ValleRia Postpaid) - " & SystemInformation.ComputerName
            lblfeedback2.Text = "Note that the box that corresponds to this client PC at EvlaTra Server must also be given this pc's name which is: " & SystemInformation.ComputerName & "  (Click here for help)"
            Me.ControlBox = False
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            ' The dialog is placed at 20% of the primary screen's size; on a 1920x1080 screen Top
            ' becomes 216 and Left becomes 384, with the Double result converted to Integer.
            Me.Top = Screen.PrimaryScreen.Bounds.Height * 0.2
            Me.Left = Screen.PrimaryScreen.Bounds.Width * 0.2
            Me.BackColor = System.Drawing.Color.Khaki
            Panel1.Visible = False
            Me.Width = 500
            Me.Height = 400
            GroupBoxClientAdmin.Visible = True
            GroupBoxClientAdmin.Left = 20
            GroupBoxClientAdmin.Top = 15
            lblnewpaswd.Visible = False
            lblconfimrNewpaswd.Visible = False
            txtPSWDadmin.Visible = False
            txtpSWDAdminConfirm.Visible = False
            txtOldPassword.Visible = False
            Label6.Visible = False
            ChkChangepassword.Visible = True
            txtOldPassword.Focus()
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Every Closing event is cancelled, so neither the user nor a call to Close can shut this
    ''' form; the End statement in Form1_Load bypasses this event.
    ''' </summary>
    Protected Sub Form1_Cancel(ByVal sender As Object, _
    ByVal e As  _
    System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Cancel the Closing event from closing the form.
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Returns the machine to the locked state between customers. It resets the logoff and time
    ''' state, hides the session buttons, covers the screen in black with the login panel, and
    ''' restarts the packet listener so traffic is counted afresh.
    ''' </summary>
    Public Sub SetCoverscreen()
        Try
            g_newtime = 0
            bl_logoff = True
            Timer400.Enabled = True
            bl_logoffdialogue = False
            cmdLogoff.Visible = False
            cmdMinimize.Visible = False
            btnadvert.Visible = False
            cmdlogon.Visible = True
            lblTop.Visible = True
            txtTop.Visible = True
            ' strmode still holds the previous mode at this point, so a machine coming back from a
            ' contract session or client administration keeps the username and password layout.
            ' The test must run before setMode("Coverscreen") replaces the mode.
            If strmode = "Contractor" Or strmode = "Clientadmin" Then
                txtBottom.Visible = True
                lblBottom.Visible = True
                RDOHaveContractChecked()
            Else
                txtBottom.Visible = False
                lblBottom.Visible = False
            End If
            setMode("Coverscreen")
            Panel1.Height = 120
            lblTop.Text = "Password"
            lbladvert.Top = 66
            btnadvert.Visible = False
            Me.TopMost = True
            Dim oClientData As ClsMDBConn
            oClientData = New ClsMDBConn
            Dim astr As Array
            ' getClientData returns an array from which element 3 gives the panel's Left, element
            ' 4 its Top, and element 6 the pay-after option's caption.
            astr = oClientData.getClientData
            Me.Panel1.Left = astr(3)
            Me.Panel1.Top = astr(4)
            ' Prefixing "&" makes the first character of the caption the option's keyboard access
            ' key.
            Rdowillpayafter.Text = "&" & astr(6)
            Me.BackColor = Color.Black
            Me.FormBorderStyle = FormBorderStyle.None
            Me.WindowState = System.Windows.Forms.FormWindowState.Normal
            Me.Left = 0
            Me.Top = 0
            ' With no border and the origin at 0,0, a 5000 by 5000 form covers any screen up to
            ' that size.
            Me.Height = 5000
            Me.Width = 5000
            Panel1.Visible = True
            GroupBoxClientAdmin.Visible = False
            Clearallboxes()
            txtTop.Focus()
            setBackgoundimage(True)
            GroupBox1.Visible = False
            Panel1.Visible = False
            Panel1.Visible = True
            Panel2.Left = 0
            Panel2.Top = 0
            Panel2.Visible = False
            Panel3.Left = 0
            Panel3.Top = 0
            Panel3.Visible = False
            ' The byte total is reset and the listener's connection is closed, reopened and run
            ' again, so the next customer's traffic count starts from zero.
            myPacketListenerClass.resetTotalbytes()
            myPacketListenerClass.shutdownconnection()
            myPacketListenerClass.openconnection()
            myPacketListenerClass.Run()
            bl_warnaboutMB = True
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' The old image is detached and disposed first, because Image.FromFile keeps its file locked
    ''' and its resources held until disposal.
    ''' </summary>
    Public Sub setBackgoundimage(ByVal bl_choice As Boolean)
        Dim img_old As Image = Me.BackgroundImage
        Me.BackgroundImage = Nothing
        If img_old IsNot Nothing Then img_old.Dispose()
        If bl_choice Then
            ' With On Error Resume Next, a missing file only skips its line, and each load that
            ' succeeds replaces the previous one. When several files exist, the gif wins over the
            ' jpg and the jpg over the bmp; if none exist, the background stays empty.
            On Error Resume Next
            Me.BackgroundImage = Global.System.Drawing.Image.FromFile(System.Windows.Forms.Application.StartupPath + "\Image.bmp")
            Me.BackgroundImage = Global.System.Drawing.Image.FromFile(System.Windows.Forms.Application.StartupPath + "\Image.jpg")
            Me.BackgroundImage = Global.System.Drawing.Image.FromFile(System.Windows.Forms.Application.StartupPath + "\Image.gif")
        Else
            Me.BackgroundImage = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Turns the form into a small 176x50 prepaid timer window at 70% of the screen width and
    ''' height, showing the session time already held in DsessiontimeUpdate.
    ''' </summary>
    Public Sub setPrepaidtimer()

        Try
            bl_logoff = False
            setMode("Prepaid")
            setBackgoundimage(False)
            Me.WindowState = System.Windows.Forms.FormWindowState.Normal
            Me.Height = 50
            Me.Width = 176
            cmdMinimize.Left = 90
            cmdMinimize.Top = 10
            cmdLogoff.Left = 45
            cmdLogoff.Top = 10
            cmdLogoff.Visible = True
            Me.Text = "timer"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.ControlBox = False
            Dim ltop, lLeft As Integer
            lLeft = Screen.PrimaryScreen.Bounds.Width * 0.7
            ltop = Screen.PrimaryScreen.Bounds.Height * 0.7
            Me.Left = lLeft
            Me.Top = ltop
            newtime = DsessiontimeUpdate
            ' The seconds are split into hours, minutes and seconds with Fix. For 3725 seconds,
            ' hours is Fix(1.03) = 1, minutes is Fix(125/60) = 2 and seconds is 3725 - 3600 - 120
            ' = 5, so the caption reads "01:02 05" with a space, not a colon, before the seconds.
            hours = Fix(newtime / 3600)
            minutes = Fix((newtime - (hours * 3600)) / 60)
            seconds = newtime - (hours * 3600) - (minutes * 60)
            hhmmssformat = Format(hours, "00") & ":" & Format(minutes, "00") & " " & Format(seconds, "00")
            Me.Text = hhmmssformat
            ' The start moment and the starting session seconds are recorded, and the unsaved time
            ' is zeroed, before TimerForDisplay is enabled.
            starttime = Now
            Dlastnewtime = DsessiontimeUpdate
            DTimetosave = 0
            TimerForDisplay.Enabled = True
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Builds the pay-after timer window, then prices the time so far and uploads it. Price
    ''' structure "1" gives a compact 176x80 window with the advert button. Any other structure
    ''' gives a 263x95 window that shows Panel2.
    ''' </summary>
    Public Sub setDebtortimer()
        Try
            txtTop.Visible = False
            txtBottom.Visible = False
            Panel1.Visible = False
            bl_logoff = False
            setMode("Debtor")
            setBackgoundimage(False)
            Me.WindowState = System.Windows.Forms.FormWindowState.Normal
            Panel2.Visible = True

            If str_Pricestructuretype = "1" Then
                Panel2.Visible = False
                btnadvert.Visible = True
                Me.Height = 80
                Me.Width = 176
                cmdLogoff.Left = 10
                cmdLogoff.Top = 40
                cmdMinimize.Left = 90
                cmdMinimize.Top = 40
            Else
                cmdLogoff.Left = 3
                cmdLogoff.Top = 65
                cmdMinimize.Left = 78
                cmdMinimize.Top = 65
                Me.Height = 95
                Me.Width = 263
                Panel2.Visible = True
                btnadvert.Visible = False
            End If
            cmdMinimize.Visible = True
            btnadvert.Top = 5
            btnadvert.Left = 2
            btnadvert.Height = 24
            cmdLogoff.Visible = True
            Me.Text = "timer"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.ControlBox = False
            Dim ltop, lLeft As Integer
            lLeft = Screen.PrimaryScreen.Bounds.Width * 0.7
            ltop = Screen.PrimaryScreen.Bounds.Height * 0.7
            Me.Left = lLeft
            Me.Top = ltop
            newtime = DsessiontimeUpdate
            hours = Fix(newtime / 3600)
            minutes = Fix((newtime - (hours * 3600)) / 60)
            seconds = newtime - (hours * 3600) - (minutes * 60)
            hhmmssformat = Format(hours, "00") & ":" & Format(minutes, "00") & " " & Format(seconds, "00")
            Me.Text = hhmmssformat
            starttime = Now
            Dlastnewtime = DsessiontimeUpdate
            TimerForDisplay.Enabled = True
            ' The cost is computed from the session length in minutes, so 90 seconds is passed as
            ' 1.5. All the rate and discount globals are forwarded unchanged to getOptionCost.
            dbl_Cost = myclsgen.getOptionCost(str_Pricestructuretype, newtime / 60, dbl_firstMin, dbl_firstCost, dbl_fixedratecost, dbl_fixedratemin, dbldiscountSec, gdbl_r1A, gdbl_r1B, gdbl_r2A, gdbl_r2B, gdbl_r3A, gdbl_r3B, gdbl_r4A, gdbl_r4B, gdbl_r5A, gdbl_r5B, gdbl_r6A, gdbl_r6B, g_optBFixedCost, g_optBfixedMin, g_optBDiscountSeconds)
            ' Megabytes are the listener's current byte count plus DinheritedMBfromPrevSession.
            dbl_MB = myPacketListenerClass.getTotalBytes + DinheritedMBfromPrevSession
            DebtorUploadusedtimeRoutine()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Builds the contract timer window. Besides time it restores the session's MB total from
    ''' DsessionMBUpdate into newMB and DlastnewMB.
    ''' </summary>
    Public Sub setContracttimer(ByVal str_custName As String)
        Try
            bl_logoff = False
            txtTop.Visible = False
            txtBottom.Visible = False
            Panel1.Visible = False
            setMode("Contractor")
            setBackgoundimage(False)
            Me.WindowState = System.Windows.Forms.FormWindowState.Normal
            Panel3.Visible = True
            Me.Height = 80
            Me.Width = 208
            cmdMinimize.Left = 78
            cmdMinimize.Top = 50
            cmdMinimize.Visible = True
            btnadvert.Visible = True
            btnadvert.Top = 5
            btnadvert.Left = 10
            btnadvert.Height = 24
            cmdLogoff.Left = 3
            cmdLogoff.Top = 50
            cmdLogoff.Visible = True
            Me.Text = "timer"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.ControlBox = False
            Dim ltop, lLeft As Integer
            lLeft = Screen.PrimaryScreen.Bounds.Width * 0.7
            ltop = Screen.PrimaryScreen.Bounds.Height * 0.7
            Me.Left = lLeft
            Me.Top = ltop
            newtime = DsessiontimeUpdate
            newMB = DsessionMBUpdate
            hours = Fix(newtime / 3600)
            minutes = Fix((newtime - (hours * 3600)) / 60)
            seconds = newtime - (hours * 3600) - (minutes * 60)
            hhmmssformat = Format(hours, "00") & ":" & Format(minutes, "00") & " " & Format(seconds, "00")
            ' The username is appended straight after the time with no separator, giving a caption
            ' like "01:02 05user1".
            Me.Text = hhmmssformat & g_username
            starttime = Now
            Dlastnewtime = DsessiontimeUpdate
            DlastnewMB = DsessionMBUpdate
            DTimetosave = 0
            TimerForDisplay.Enabled = True
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' g_username is filled from the trimmed top box before setContracttimer runs, because that
    ''' method reads the global for its caption.
    ''' </summary>
    Public Sub logoncontract()
        Try
            g_username = Trim(txtTop.Text)

            setContracttimer(g_username)
        Catch
        End Try
    End Sub
    Public Sub logonWillpayafter()
        Try
            setDebtortimer()
        Catch
        End Try
    End Sub
    Public Sub logonpaidalready()
        Try
            setPrepaidtimer()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Logs a customer on according to the option that is checked. On the paid-already option the
    ''' word UNBLOCK unblocks the screen instead. On the pay-after option XX opens the shutdown
    ''' dialog, and on the contract option ADMIN opens administration. A disclaimer is shown only
    ''' when Disclaimer.rtf exists in the startup folder.
    ''' </summary>
    Private Sub cmdlogon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdlogon.Click

        Dim oDisclaimerFile As System.IO.FileInfo
        oDisclaimerFile = New System.IO.FileInfo(Application.StartupPath & "\Disclaimer.rtf")
        Try

            If rdopaidalready.Checked = True Then
                ' This test trims and upper-cases the entry, so " unblock " matches. The XX test
                ' below only upper-cases, so an entry with spaces around it does not match.
                If UCase(Trim(txtTop.Text)) = "UNBLOCK" Then

                    UNBLOCKSCREEN()
                    Exit Sub
                End If
                Dim bl_result As Boolean
                bl_result = authenticatePaidAlready()
                If bl_result = True Then

                    logonpaidalready()

                End If

            ElseIf Rdowillpayafter.Checked = True Then
                If UCase(txtTop.Text) = "XX" Then
                    Dim oFrshutdwn As New frmShutdown
                    oFrshutdwn.ShowDialog()
                    Exit Sub
                End If

                ' Without the disclaimer file, the else branch logs on as soon as authentication
                ' succeeds.
                If oDisclaimerFile.Exists Then
                    If authenticateDebtor() = True Then
                        Dim oDisclaimer As New frmDisclaimer

                        ' The form is hidden and topmost is suspended so the modal disclaimer can
                        ' be seen; bl_AcceptDisclaimer is read only after that dialog closes.
                        bl_topmost = False
                        Me.Visible = False
                        oDisclaimer.ShowDialog()


                        bl_topmost = True
                        Timer400.Enabled = True
                        If bl_AcceptDisclaimer = True Then

                            logonWillpayafter()
                            Me.Visible = True
                        Else
                            ' On refusal the already-authenticated session is closed at once:
                            ' newtime is taken from DsessiontimeUpdate for logoffDebtor, usage
                            ' uploads stop and the cover screen returns.
                            newtime = DsessiontimeUpdate
                            Me.Visible = True
                            logoffDebtor()
                            TimerUploadusedTime.Enabled = False
                            lblfeedback.Text = "Last customer used 00:00:00"
                            Returntologinscreen()

                            Exit Sub
                        End If
                    End If
                Else
                    If authenticateDebtor() = True Then
                        logonWillpayafter()
                    End If


                End If

            ElseIf RdoHaveContract.Checked = True And UCase((Trim(txtTop.Text))) = "ADMIN" Then
                ' This branch must come before the plain contract branch, otherwise ADMIN would be
                ' authenticated as an ordinary username.
                logonadmin()

            ElseIf RdoHaveContract.Checked = True Then
                If oDisclaimerFile.Exists Then
                    If authenticateHaveContract() = True Then

                        Dim oDisclaimer As New frmDisclaimer
                        bl_topmost = False
                        Me.Visible = False
                        oDisclaimer.ShowDialog()


                        bl_topmost = True
                        Timer400.Enabled = True
                        If bl_AcceptDisclaimer = True Then


                            logoncontract()
                            Me.Visible = True

                        Else

                            newtime = DsessiontimeUpdate
                            Me.Visible = True
                            ' logoncontract never ran on this path, so g_username is set here
                            ' before LogoffContract needs it.
                            g_username = Trim(txtTop.Text)

                            LogoffContract()
                            TimerUploadusedTime.Enabled = False
                            lblfeedback.Text = "Last customer used 00:00:00"
                            Returntologinscreen()
                            Exit Sub
                        End If

                    End If

                Else

                    If authenticateHaveContract() = True Then

                        logoncontract()

                    End If

                End If


            End If

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when StartClient leaves bl_StartClient set. A False flag or any exception
    ''' falls through to the False assignment at the end.
    ''' </summary>
    Public Function authenticatePaidAlready() As Boolean
        Try
            StartClient()
            If bl_StartClient = True Then


                authenticatePaidAlready = True
                Exit Function
            End If

        Catch
        End Try
        authenticatePaidAlready = False
    End Function


    Public Function authenticateHaveContract() As Boolean
        Try
            StartClientContract()
            If bl_StartClientContract = True Then

                ' On a successful contract logon the byte counter is zeroed, so the session's
                ' traffic is counted from this point.
                myPacketListenerClass.resetTotalbytes()
                authenticateHaveContract = True
                Exit Function
            End If


        Catch
        End Try
        authenticateHaveContract = False

    End Function

    Public Function authenticateDebtor() As Boolean
        Try
            StartClientDebtor()
            If bl_StartClientDebtor = True Then


                ' On a successful pay-after logon the byte counter is zeroed here, like in the
                ' contract check.
                myPacketListenerClass.resetTotalbytes()
                authenticateDebtor = True
                Exit Function
            End If


        Catch
        End Try

        authenticateDebtor = False
    End Function



    ''' <summary>
    ''' Clears any previous message before switching to the username and password layout.
    ''' </summary>
    Private Sub RdoHaveContract_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdoHaveContract.CheckedChanged
        Try
            lblfeedback.Text = ""

            RDOHaveContractChecked()
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Shows both boxes in the taller 150-pixel panel with the username caption, and clears any
    ''' typed text. Setting PasswordChar to Nothing, the null character, shows typed text unmasked.
    ''' </summary>
    Public Sub RDOHaveContractChecked()
        Try
            lblBottom.Visible = True
            txtBottom.Visible = True
            lblTop.Visible = True
            txtTop.Visible = True
            rdoChangepswd.Visible = True
            Panel1.Height = 150
            lblTop.Text = "Username"
            lbladvert.Top = 96
            txtTop.Clear()
            txtBottom.Clear()
            txtTop.PasswordChar = Nothing
            txtTop.Focus()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Switches back to a single password box in the 120-pixel panel; the feedback label is cleared
    ''' before the Try block.
    ''' </summary>
    Private Sub Rdowillpayafter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rdowillpayafter.CheckedChanged

        lblfeedback.Text = ""
        Try
            lblBottom.Visible = False
            txtBottom.Visible = False
            rdoChangepswd.Visible = False
            Panel1.Height = 120
            lblTop.Text = "Password"
            lbladvert.Top = 96
            txtBottom.Focus()
            txtTop.Clear()
            txtBottom.Clear()
            txtTop.PasswordChar = Nothing
            txtTop.Focus()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same single-box layout as the pay-after option.
    ''' </summary>
    Private Sub rdopaidalready_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdopaidalready.CheckedChanged
        Try
            lblBottom.Visible = False
            txtBottom.Visible = False
            rdoChangepswd.Visible = False
            Panel1.Height = 120
            lblTop.Text = "Password"
            lbladvert.Top = 96
            txtBottom.Focus()
            txtTop.Clear()
            txtBottom.Clear()
            txtTop.PasswordChar = Nothing
            txtTop.Focus()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation while bl_logoffdialogue is set. On Yes it only checks the pay-after
    ''' option and sets bl_logoff; this handler does not end the session itself.
    ''' </summary>
    Private Sub cmdLogoff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLogoff.Click
        Try
            Dim strMessage As String
            Dim answer As Integer
            strMessage = "Are you sure you wan't to log off?"
            bl_topmost = False
            bl_logoffdialogue = True
            answer = MsgBox(strMessage, MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            bl_logoffdialogue = False
            bl_topmost = True
            Timer400.Enabled = True
            If answer = MsgBoxResult.Yes Then
                Rdowillpayafter.Checked = True
                bl_logoff = True
            End If

        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Runs only when int_closeApplications is 1. It makes two passes, each starting with zeroed
    ''' counters and a refreshed title list, the first with CloseallOpenWindows and the second with
    ''' CloseallOpenWindowsB.
    ''' </summary>
    Function closeAllWindowsRoutine()
        If int_closeApplications = 1 Then
            int_RecursionCounter = 0
            int_Repeatcounter = 0

            refillWindowTitles()
            CloseallOpenWindows()
            int_RecursionCounter = 0
            int_Repeatcounter = 0
            refillWindowTitles()
            CloseallOpenWindowsB()
        End If
    End Function

    Private Sub cmdMinimize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMinimize.Click
        Try
            ' Setting Normal before Minimized forces a state change even when the form is already
            ' minimized. ShowInTaskbar gives the timer a taskbar button to restore it from.
            WindowState = FormWindowState.Normal
            WindowState = FormWindowState.Minimized
            ShowInTaskbar = True
            Visible = True
            Refresh()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Runs the repeating housekeeping. It acts on pending shutdown, reboot or Windows logoff
    ''' flags, blinks the PC name, decides whether the form stays topmost, and closes unwanted
    ''' windows.
    ''' </summary>
    Private Sub Timer400_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer400.Tick
        Try
            If bl_shutdownWindows Then
                myclsgen.shutdown("5")
            ElseIf bl_rebootWindows Then
                myclsgen.shutdown("6")
            ElseIf bl_logoffWindows Then
                myclsgen.shutdown("4")
            End If

            ' INT_Colorcount cycles through 1, 2, 3 and 4. Values 1 and 2 paint the name black and
            ' step on, 3 paints it red and steps to 4, and 4 resets to 1 without repainting, so
            ' each colour lasts two ticks.
            If INT_Colorcount > 2 And INT_Colorcount < 4 Then
                If myPacketListenerClass.getTotalBytes > 1000000 Then
                    ' Above one million bytes the MB figure is shown to one decimal place;
                    ' 2,345,678 bytes gives " (2.3MB) " followed by the computer name.
                    txtPCNAME.Text = " " & "(" & Format(myPacketListenerClass.getTotalBytes / 1000000, "#0.0") & "MB)" & " " & SystemInformation.ComputerName
                Else
                    txtPCNAME.Text = SystemInformation.ComputerName
                End If
                If strmode = "Coverscreen" Then
                    ' On the cover screen this undoes any minimising every few ticks.
                    WindowState = FormWindowState.Normal
                End If
                txtPCNAME.ForeColor = Color.Red
                INT_Colorcount = 1 + INT_Colorcount
            ElseIf INT_Colorcount > 0 And INT_Colorcount < 3 Then
                txtPCNAME.ForeColor = Color.Black
                INT_Colorcount = 1 + INT_Colorcount
            Else
                INT_Colorcount = 0
                INT_Colorcount = 1 + INT_Colorcount
            End If


            ' Topmost is given up on the cover screen when Text1 reads "screen saver", or when a
            ' window of class ThunderRT5Form or ThunderRT6FormDC with an empty title exists.
            ' Otherwise bl_topmost decides, and a false flag also stops this timer, which is why
            ' callers re-enable Timer400 after restoring the flag.
            If UCase(Text1.Text) = UCase("screen saver") And strmode = "Coverscreen" Then
                TopMost = False
                Timer400.Enabled = True
            ElseIf FindWindow("ThunderRT5Form", Nothing) <> 0 And strmode = "Coverscreen" And GetWindowTitle(FindWindow("ThunderRT5Form", Nothing)) = "" Then
                TopMost = False
                Timer400.Enabled = True
            ElseIf FindWindow("ThunderRT6FormDC", Nothing) <> 0 And strmode = "Coverscreen" And GetWindowTitle(FindWindow("ThunderRT6FormDC", Nothing)) = "" Then
                TopMost = False
                Timer400.Enabled = True
            ElseIf bl_topmost Then
                TopMost = True
                Timer400.Enabled = True
            ElseIf bl_topmost = False Then
                TopMost = False
                Timer400.Enabled = False
            End If
            Closeunwantedwindows()
        Catch
            ' After an error the same bl_topmost rule is applied, so TopMost and the timer still
            ' agree with the flag; Closeunwantedwindows is skipped on that tick.
            If bl_topmost Then
                TopMost = True
                Timer400.Enabled = True
            ElseIf bl_topmost = False Then
                TopMost = False
                Timer400.Enabled = False
            End If
        End Try

    End Sub

End Class
