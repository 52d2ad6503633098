' Runs this form's settings screen and its login handshake with the cafe server. btnSave_Click
' checks the settings fields in a fixed order and passes them to ClsMDBConn.updateClientData.
' StartClient and StartClientDebtor send the typed password and computer name over TCP to str_ipno
' and int_portNo. On a reply that starts with YES, they store the returned session values in
' module-level fields and set bl_StartClient or bl_StartClientDebtor. prepaidDisplayRoutine and
' debtorDisplayRoutine then use DsessiontimeUpdate and starttime to count time down or up, and
' keep TimerForDisplay on only while strmode names their mode.
Imports Dorrarix
Imports System.Net.Sockets
Imports System.IO
Imports ValleRia.Module1
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Empties the login and settings text boxes and unticks ChkChangepassword.
    ''' txtpSWDAdminConfirm, txtX, txtY and txtleftsideoptionbuttontext are left as they are, and
    ''' any exception is swallowed.
    ''' </summary>
    Public Sub Clearallboxes()
        Try

            txtTop.Text = ""
            txtBottom.Text = ""
            txtPortNo.Text = ""
            txtPSWDadmin.Text = ""
            txtServerName.Text = ""
            txtOldPassword.Text = ""
            ChkChangepassword.Checked = False

        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Fires after a feedback message has been shown, blanks all four feedback labels, then
    ''' disables itself so that it runs once per message that enables it.
    ''' </summary>
    Private Sub TimerDeletefeedback_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerDeletefeedback.Tick
        Try
            lblfeedback.Text = ""
            lbltestconnection.Text = ""
            lblfeedback2.Text = ""
            lblFeedbackB.Text = ""
            TimerDeletefeedback.Enabled = False

        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Each check stops at the first failure, writes its message to lblfeedback2, starts the
    ''' clearing timer and focuses the box at fault. Only when every check passes are the values
    ''' saved.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim bl As Boolean
        Dim strname As String
        Dim intportno As Integer
        lblfeedback.Text = ""
        Try

            If txtServerName.Text = "" Then
                lblfeedback2.Text = "Name or IP Address of computer where JS Cafe Server is installed required!"
                TimerDeletefeedback.Enabled = True
                txtServerName.Focus()
                Exit Sub

            End If

            ' The old-password checks apply only while txtOldPassword is visible. VB's And
            ' evaluates both sides, which is harmless here because neither side has side effects.
            If txtOldPassword.Text = "" And txtOldPassword.Visible = True Then
                lblfeedback2.Text = "Old override password is empty!"
                TimerDeletefeedback.Enabled = True
                txtOldPassword.Focus()
                Exit Sub

            End If
            ' The comparison ignores case through UCase, so "abc" typed against a stored "ABC"
            ' passes.
            If UCase(txtOldPassword.Text) <> UCase(strOldPassword) And txtOldPassword.Visible = True Then
                lblfeedback2.Text = "Old override password is incorrect!"
                TimerDeletefeedback.Enabled = True
                txtOldPassword.Focus()
                Exit Sub

            End If
            If txtPSWDadmin.Text = "" Then 'password
                lblfeedback2.Text = "New override password is empty!"
                TimerDeletefeedback.Enabled = True
                txtPSWDadmin.Focus()
                Exit Sub
            End If


            If txtpSWDAdminConfirm.Text = "" Then
                lblfeedback2.Text = "Confirm new override password is empty!"
                TimerDeletefeedback.Enabled = True
                txtpSWDAdminConfirm.Focus()
                Exit Sub
            End If
            ' The new password and its confirmation are also compared without regard to case.
            If UCase(txtPSWDadmin.Text) <> UCase(txtpSWDAdminConfirm.Text) Then
                lblfeedback2.Text = "New override password confirmation is incorrect!"
                TimerDeletefeedback.Enabled = True
                txtpSWDAdminConfirm.Focus()
                Exit Sub
            End If

            ' An empty port number is allowed and is saved as 0 further down.
            If txtPortNo.Text <> "" Then
                If Not IsNumeric(txtPortNo.Text) Then 'Port number
                    lblfeedback2.Text = "Port number must be numeric"
                    TimerDeletefeedback.Enabled = True
                    txtPortNo.Focus()
                    Exit Sub
                End If
            End If
            ' X and Y are later converted with CInt, which rounds to the nearest integer. For
            ' example, "12.6" is saved as 13, and a value outside Integer range throws into the
            ' outer Catch.
            If Not IsNumeric(txtX.Text) Then
                lblfeedback2.Text = "X coordinate must be numeric!"
                TimerDeletefeedback.Enabled = True
                txtX.Focus()
                Exit Sub

            End If
            If Not IsNumeric(txtY.Text) Then
                lblfeedback2.Text = "Y coordinate must be numeric!"
                TimerDeletefeedback.Enabled = True
                txtY.Focus()
                Exit Sub
            Else
                Dim cls As ClsMDBConn
                cls = New ClsMDBConn

                If txtServerName.Text = "" Then
                    strname = "0"
                Else
                    strname = txtServerName.Text
                End If
                If txtPortNo.Text = "" Then
                    intportno = 0
                Else
                    ' Implicit string-to-Integer conversion. A value that passes IsNumeric but is
                    ' out of Integer range throws, and the outer Catch ends the save with a
                    ' message.
                    intportno = txtPortNo.Text
                End If
                ' An empty caption is replaced in the text box itself, so the saved text and the
                ' visible text stay the same.
                If txtleftsideoptionbuttontext.Text = "" Then
                    txtleftsideoptionbuttontext.Text = "Will pay after use"

                End If

                ' The two calls differ only in the flag argument: 1 when chkCloseprogms is ticked,
                ' 0 otherwise.
                If chkCloseprogms.Checked Then
                    bl = cls.updateClientData(txtPSWDadmin.Text, strname, intportno, CInt(txtX.Text), CInt(txtY.Text), 1, txtleftsideoptionbuttontext.Text)

                Else
                    bl = cls.updateClientData(txtPSWDadmin.Text, strname, intportno, CInt(txtX.Text), CInt(txtY.Text), 0, txtleftsideoptionbuttontext.Text)
                End If

                ' On success, Module1.getServerIPandPortNo runs before the form returns to the
                ' login screen.
                If bl = True Then
                    Module1.getServerIPandPortNo()
                    Returntologinscreen()
                Else
                    ' A False return from updateClientData is reported to the user as a missing
                    ' Windows Administrator right.
                    lblfeedback2.Text = "Saving failed. You must be logged on as a Windows Administrator!"
                    TimerDeletefeedback.Enabled = True
                End If

            End If


        Catch
            ' Catches any exception raised during validation, conversion or the save call, and
            ' shows one generic message.
            lblfeedback2.Text = "Saving failed!"
            TimerDeletefeedback.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Connects to the typed server name but to int_portNo, the port already loaded, not txtPortNo.
    ''' An unsaved port is therefore not tested.
    ''' </summary>
    Private Sub btnTestConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestConnection.Click

        ' The client is created outside the Try so that the Catch can still close it after a
        ' failed Connect.
        Dim TCPc As New System.Net.Sockets.TcpClient
        Try
            TCPc.Connect(Trim(txtServerName.Text), int_portNo)
            lbltestconnection.ForeColor = Drawing.Color.Green
            lbltestconnection.Text = "Connection succeeded!"
            TimerDeletefeedback.Enabled = True
            TCPc.Close()
            Dim cls As ClsMDBConn
            cls = New ClsMDBConn
            ' The trimmed server name is written only after a connection to it has succeeded. The
            ' port number is not written here.
            cls.updateServerName(Trim(txtServerName.Text))
        Catch
            TCPc.Close()
            lbltestconnection.ForeColor = Drawing.Color.Red
            lbltestconnection.Text = "Connection failed!"
            TimerDeletefeedback.Enabled = True
        End Try

    End Sub

    Public Sub StartClient()
        ' Reset first so that every early exit, including a failed connect, leaves the flag False
        ' for the caller to read.
        bl_StartClient = False
        Dim TCPc As New TcpClient
        Try
            TCPc.Connect(str_ipno, int_portNo)
            ' With a 12000 ms receive timeout, ReadString throws into the Catch when no reply
            ' arrives within 12 seconds.
            TCPc.ReceiveTimeout = 12000

        Catch
            TCPc.Close()
            lblfeedback.Text = "Can't connect to server!"
            TimerDeletefeedback.Enabled = True
            txtTop.Focus()
            Exit Sub
        End Try
        Dim ns As NetworkStream
        Dim BR As BinaryReader
        Dim tempstr As String
        Dim strln As String
        Dim sttime As DateTime
        Dim BW As BinaryWriter


        Try
            ns = TCPc.GetStream
            BW = New BinaryWriter(ns)
            ' The request is the trimmed password, a comma, the machine name and then the fixed
            ' suffix appended with no separator. BinaryWriter.Write(String) sends it with a length
            ' prefix, the form that BinaryReader.ReadString reads.
            strln = Trim(txtTop.Text) & "," & SystemInformation.ComputerName
            strln = strln & "01dzin"
            BW.Write(strln)

            sttime = Now
            ' Waits up to 12 seconds for a reply. ReadString blocks until a whole string arrives,
            ' or throws into the Catch once the 12-second receive timeout passes. The ">= 0" test
            ' ends the wait if the clock is set back.
            Do
                ' DoEvents processes pending window messages before each blocking read.
                System.Windows.Forms.Application.DoEvents()
                ns = TCPc.GetStream
                BR = New BinaryReader(ns)
                tempstr = BR.ReadString

                If tempstr <> "" Then
                    ' The reply is expected as "YES,<value>". For example, "yes,3600" sets
                    ' DsessiontimeUpdate to "3600". A reply without a comma makes IndexOf return
                    ' -1 and Substring throw, which lands in the Catch as "Wrong password!".
                    If UCase(tempstr.Substring(0, tempstr.IndexOf(","))) = "YES" Then
                        DsessiontimeUpdate = UCase(tempstr.Substring(tempstr.IndexOf(",") + 1))
                        BR.Close()
                        ns.Close()
                        BW.Close()
                        TCPc.Close()

                        bl_StartClient = True
                        Exit Sub
                    Else
                        ' Any first field other than YES is reported as a wrong password and the
                        ' reader is closed. The loop condition is still checked afterwards.
                        lblfeedback.Text = "Wrong password!"
                        TimerDeletefeedback.Enabled = True
                        txtTop.Focus()
                        BR.Close()
                    End If


                End If


            Loop While DateDiff(DateInterval.Second, sttime, Now) < 12 And DateDiff(DateInterval.Second, sttime, Now) >= 0
            ' Reached only when the 12-second window passes without a YES reply; all four objects
            ' are closed before returning.
            BR.Close()
            BW.Close()
            ns.Close()
            TCPc.Close()
        Catch
            ' The cleanup has its own Try so that an exception from any Close is swallowed. Every
            ' failure in the exchange, timeouts included, is reported as "Wrong password!".
            Try
                BR.Close()
                BW.Close()
                ns.Close()
                TCPc.Close()
                lblfeedback.Text = "Wrong password!"
                TimerDeletefeedback.Enabled = True
                txtTop.Focus()

            Catch
            End Try

        End Try

    End Sub

    ''' <summary>
    ''' Same handshake as StartClient, but it sets bl_StartClientDebtor and expects a reply that
    ''' carries the full set of debtor and pricing values.
    ''' </summary>
    Public Sub StartClientDebtor()

        bl_StartClientDebtor = False
        Dim TCPcc As New TcpClient
        Try
            TCPcc.Connect(str_ipno, int_portNo)
            TCPcc.ReceiveTimeout = 12000

        Catch
            TCPcc.Close()
            lblfeedback.Text = "Can't connect to server!"
            TimerDeletefeedback.Enabled = True
            txtTop.Focus()
            Exit Sub
        End Try
        Dim ns As NetworkStream
        Dim BR As BinaryReader
        Dim tempstr As String
        Dim strln As String
        Dim sttime As DateTime
        Dim BW As BinaryWriter

        Try
            ns = TCPcc.GetStream

            BW = New BinaryWriter(ns)
            strln = Trim(txtTop.Text) & "," & SystemInformation.ComputerName
            ' Here the suffix follows a comma after the machine name.
            strln = strln & ",05dzin"
            BW.Write(strln)

            sttime = Now
            Do
                System.Windows.Forms.Application.DoEvents()
                ns = TCPcc.GetStream
                BR = New BinaryReader(ns)
                tempstr = BR.ReadString

                If tempstr <> "" Then
                    ' After YES, the reply holds 29 comma-separated fields in a fixed order:
                    ' session time, inherited bytes, colour and black print counts, price
                    ' structure type, the time-pricing values, twelve rate pairs, three option B
                    ' values, currency, free download MB, free block minutes and the penalty
                    ' charge. Each step takes the text up to the next comma and drops it. If a
                    ' field is missing, IndexOf returns -1 and Substring throws into the Catch.
                    If UCase(tempstr.Substring(0, tempstr.IndexOf(","))) = "YES" Then
                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)
                        ' For example, "YES,600,2500000,..." gives a DsessiontimeUpdate of "600"
                        ' and a DinheritedMBfromPrevSession of "2500000".
                        DsessiontimeUpdate = tempstr.Substring(0, tempstr.IndexOf(","))
                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)
                        ' This value is added to getTotalBytes below, so it is in the same unit
                        ' as that byte count.
                        DinheritedMBfromPrevSession = tempstr.Substring(0, tempstr.IndexOf(","))
                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)
                        DinheritedColorprintfromPrevSession = tempstr.Substring(0, tempstr.IndexOf(","))
                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)

                        DinheritedBlackprintfromPrevSession = tempstr.Substring(0, tempstr.IndexOf(","))

                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)
                        str_Pricestructuretype = tempstr.Substring(0, tempstr.IndexOf(","))
                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)
                        dbl_firstMin = tempstr.Substring(0, tempstr.IndexOf(","))
                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)
                        dbl_firstCost = tempstr.Substring(0, tempstr.IndexOf(","))
                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)
                        dbl_fixedratecost = tempstr.Substring(0, tempstr.IndexOf(","))
                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)
                        dbl_fixedratemin = tempstr.Substring(0, tempstr.IndexOf(","))
                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)

                        dbldiscountSec = tempstr.Substring(0, tempstr.IndexOf(","))
                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)
                        gdbl_r1A = tempstr.Substring(0, tempstr.IndexOf(","))
                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)
                        gdbl_r1B = tempstr.Substring(0, tempstr.IndexOf(","))
                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)
                        gdbl_r2A = tempstr.Substring(0, tempstr.IndexOf(","))
                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)
                        gdbl_r2B = tempstr.Substring(0, tempstr.IndexOf(","))
                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)
                        gdbl_r3A = tempstr.Substring(0, tempstr.IndexOf(","))
                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)
                        gdbl_r3B = tempstr.Substring(0, tempstr.IndexOf(","))
                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)
                        gdbl_r4A = tempstr.Substring(0, tempstr.IndexOf(","))
                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)
                        gdbl_r4B = tempstr.Substring(0, tempstr.IndexOf(","))
                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)
                        gdbl_r5A = tempstr.Substring(0, tempstr.IndexOf(","))
                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)
                        gdbl_r5B = tempstr.Substring(0, tempstr.IndexOf(","))
                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)
                        gdbl_r6A = tempstr.Substring(0, tempstr.IndexOf(","))
                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)
                        gdbl_r6B = tempstr.Substring(0, tempstr.IndexOf(","))


                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)

                        g_optBFixedCost = tempstr.Substring(0, tempstr.IndexOf(","))
                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)
                        g_optBfixedMin = tempstr.Substring(0, tempstr.IndexOf(","))
                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)
                        g_optBDiscountSeconds = tempstr.Substring(0, tempstr.IndexOf(","))

                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)
                        g_str_currency = tempstr.Substring(0, tempstr.IndexOf(","))
                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)
                        g_AllowedfreedownloadMB = tempstr.Substring(0, tempstr.IndexOf(","))
                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)
                        g_AllowedfreedownloadBlockMin = tempstr.Substring(0, tempstr.IndexOf(","))
                        tempstr = tempstr.Substring(tempstr.IndexOf(",") + 1)
                        ' The last field takes the whole remainder, so the reply needs no trailing
                        ' comma, and any extra commas end up inside this value.
                        g_PenaltyChargeforExceeding = tempstr

                        ' Cleared because debtorDisplayRoutine writes the MB usage into this
                        ' button when the price structure type is "1".
                        Me.btnadvert.Text = ""
                        BR.Close()
                        ns.Close()
                        BW.Close()
                        TCPcc.Close()
                        ' The flag is set only after every field has been parsed, so a partly
                        ' parsed reply never reports success.
                        bl_StartClientDebtor = True

                        Exit Sub
                    Else
                        lblfeedback.Text = "Wrong password!"
                        TimerDeletefeedback.Enabled = True
                        txtTop.Focus()
                        BR.Close()
                    End If


                End If


            Loop While DateDiff(DateInterval.Second, sttime, Now) < 12 And DateDiff(DateInterval.Second, sttime, Now) >= 0

            BR.Close()
            BW.Close()
            ns.Close()
            TCPcc.Close()
        Catch
            Try
                BR.Close()
                BW.Close()
                ns.Close()
                TCPcc.Close()
                lblfeedback.Text = "Wrong password!"
                TimerDeletefeedback.Enabled = True
                txtTop.Focus()

            Catch
            End Try

        End Try


    End Sub

    ''' <summary>
    ''' Called on each display tick in Prepaid mode. newtime is the remaining seconds: the seconds
    ''' granted at login minus the seconds elapsed since starttime.
    ''' </summary>
    Public Sub prepaidDisplayRoutine()

        Try
            System.Windows.Forms.Application.DoEvents()
            ' DateDiff with "s" counts second boundaries crossed since starttime. For example,
            ' 3600 granted seconds minus 100 elapsed gives 3500.
            newtime = DsessiontimeUpdate - DateDiff("s", starttime, Now)

            ' bl_logoff is read on each tick. The routine still runs to the end after the logoff
            ' and return, so the timer state is set again below.
            If bl_logoff = True Then
                LogoffPrepaid()
                Returntologinscreen()
                TimerUploadusedTime.Enabled = False
            End If

            ' When time runs out, the form returns to the login screen without calling
            ' LogoffPrepaid.
            If newtime <= 0 Then
                Returntologinscreen()
                TimerUploadusedTime.Enabled = False
            End If

            ' The upload timer is enabled only on a tick that falls in the tenth elapsed second.
            If DateDiff("s", starttime, Now) = 10 Then
                TimerUploadusedTime.Enabled = True
            End If

            ' Splits the seconds into parts. For example, 3725 gives 1 hour, 2 minutes and 5
            ' seconds, shown as "01:02 05", with a space before the seconds.
            hours = Fix(newtime / 3600) 'hours
            minutes = Fix((newtime - (hours * 3600)) / 60) 'minutes
            seconds = newtime - (hours * 3600) - (minutes * 60) 'seconds

            hhmmssformat = Format(hours, "00") & ":" & Format(minutes, "00") & " " & Format(seconds, "00")

            ' The title changes once per second while several ticks may land in that second.
            ' Because of this check, each warning at 300 and 120 seconds opens only one splash
            ' form.
            If Me.Text <> hhmmssformat Then
                Me.Text = hhmmssformat
                If newtime = 300 Then

                    Dim frmviewpicture As frmSplash
                    frmviewpicture = New frmSplash
                    frmviewpicture.Show()
                    frmviewpicture.Text = "5 Minutes left!"
                    frmviewpicture.lblmesg.Text = "5 Minutes left!"
                    frmviewpicture.WindowState = FormWindowState.Normal
                    frmviewpicture.TopMost = True
                ElseIf newtime = 120 Then

                    Dim frmviewpicture As frmSplash
                    frmviewpicture = New frmSplash
                    frmviewpicture.Show()
                    frmviewpicture.Text = "2 Minutes left!"
                    frmviewpicture.lblmesg.Text = "2 Minutes left!"
                    frmviewpicture.WindowState = FormWindowState.Normal
                    frmviewpicture.TopMost = True

                End If
            End If

            ' TimerForDisplay stays on only in Prepaid mode. The Catch does the same, so an
            ' exception on one tick does not stop the display.
            If strmode = "Prepaid" Then
                TimerForDisplay.Enabled = True
            Else
                TimerForDisplay.Enabled = False
            End If


        Catch

            If strmode = "Prepaid" Then
                TimerForDisplay.Enabled = True
            Else
                TimerForDisplay.Enabled = False
            End If


        End Try
    End Sub

    ''' <summary>
    ''' Called on each display tick in Debtor mode. newtime counts up: the seconds carried from the
    ''' server plus the seconds since starttime.
    ''' </summary>
    Public Sub debtorDisplayRoutine()

        Try
            System.Windows.Forms.Application.DoEvents()
            newtime = DsessiontimeUpdate + DateDiff("s", starttime, Now)
            ' The usage counted in this session by the packet listener is added to the amount
            ' carried over from earlier sessions.
            dbl_Newbytes = myPacketListenerClass.getTotalBytes + DinheritedMBfromPrevSession
            ' Same split as in prepaid mode. For example, a newtime of 125 shows as "00:02 05".
            hours = Fix(newtime / 3600) 'hours
            minutes = Fix((newtime - (hours * 3600)) / 60) 'minutes
            seconds = newtime - (hours * 3600) - (minutes * 60) 'seconds
            hhmmssformat = Format(hours, "00") & ":" & Format(minutes, "00") & " " & Format(seconds, "00")




            ' On logoff, price structure type "1" shows the time and the bytes written to the
            ' server divided by 1,000,000 (2500000 shows as "2.5 MB"). Every other type shows the
            ' amount due in the server's currency.
            If bl_logoff = True Then
                logoffDebtor()
                Returntologinscreen()
                TimerUploadusedTime.Enabled = False
                If str_Pricestructuretype <> "1" Then
                    lblfeedback.Text = "Amount due: " & g_str_currency & "  " & Format(dbl_Amntwrittentoserver, "#0.00")
                Else

                    lblfeedback.Text = "Last usage " & Me.hhmmssformat & " / " & Format(dbl_MBwrittentoserver / 1000000, "#0.0") & " MB"

                End If

            End If

            ' As in prepaid mode, the upload timer is enabled only on a tick in the tenth elapsed
            ' second.
            If DateDiff("s", starttime, Now) = 10 Then
                TimerUploadusedTime.Enabled = True
            End If


            ' Me.Text is always set to the time plus a password suffix, so it never equals
            ' hhmmssformat alone. After the first tick, this block therefore runs on every tick.
            If Me.Text <> hhmmssformat Then

                If str_Pricestructuretype <> "1" Then
                    ' The time cost takes elapsed minutes as newtime / 60, so 90 seconds are
                    ' passed as 1.5, together with every pricing field parsed in
                    ' StartClientDebtor.
                    dbl_Cost = myclsgen.getOptionCost(str_Pricestructuretype, newtime / 60, dbl_firstMin, dbl_firstCost, _
                                                     dbl_fixedratecost, dbl_fixedratemin, dbldiscountSec, gdbl_r1A, gdbl_r1B, gdbl_r2A, gdbl_r2B, _
                                                     gdbl_r3A, gdbl_r3B, gdbl_r4A, gdbl_r4B, gdbl_r5A, gdbl_r5B, gdbl_r6A, gdbl_r6B, g_optBFixedCost, g_optBfixedMin, g_optBDiscountSeconds)

                    dbl_costMB = 0

                    Me.Text = hhmmssformat & " /Password:" & Trim(txtTop.Text)
                    Me.lbltime.Text = Me.hhmmssformat
                    lbltimecost.Text = g_str_currency & " " & Format(dbl_Cost, "#0.00")
                    lblbandwith.Text = Format(dbl_Newbytes / 1000000, "#0.0") & " MB"
                    ' The bandwidth cost takes the elapsed minutes, the usage in MB (bytes /
                    ' 1,000,000) and the free allowance and penalty values from the server.
                    dbl_Calculatedbandwithcost = myclsgen.CalculatebandwithCost(newtime / 60, dbl_Newbytes / 1000000, _
                     g_AllowedfreedownloadBlockMin, g_AllowedfreedownloadMB, g_PenaltyChargeforExceeding)
                    lblbandwithcost.Text = g_str_currency & " " & Format(dbl_Calculatedbandwithcost, "#0.00")
                    ' The total shown is the time cost plus the bandwidth cost, both formatted to
                    ' two decimals.
                    lbltotalcost.Text = g_str_currency & " " & Format(dbl_Cost + dbl_Calculatedbandwithcost, "#0.00")
                Else
                    ' Type "1" calculates no cost. It shows only the time with the password in the
                    ' title and the MB used on btnadvert.
                    Me.Text = hhmmssformat & " /Password:" & Trim(txtTop.Text)
                    btnadvert.Text = Format((myPacketListenerClass.getTotalBytes + DinheritedMBfromPrevSession) / 1000000, "#0.0") & " MB"

                End If
            End If

            ' TimerForDisplay stays on only in Debtor mode, and the Catch keeps the same rule
            ' after a failed tick.
            If strmode = "Debtor" Then
                TimerForDisplay.Enabled = True
            Else
                TimerForDisplay.Enabled = False
            End If


        Catch
            If strmode = "Debtor" Then
                TimerForDisplay.Enabled = True
            Else
                TimerForDisplay.Enabled = False
            End If


        End Try
    End Sub

End Class
