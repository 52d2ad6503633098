Imports System.IO
Imports System.Math
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Management

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    'This liveclient routine will attempt to notify the livemonitor sessiontime.
    'It needs to connect to the livemonitor.
    Public Sub prepaidUploadusedtimeRoutine()
        Dim myTCPclient As New TcpClient
        Try
            myTCPclient.Connect(str_ipno, int_portNo)
            myTCPclient.ReceiveTimeout = 5000
        Catch
            If "Prepaid" = strmode Then
                TimerUploadusedTime.Enabled = True
            Else
                TimerUploadusedTime.Enabled = False
            End If
            Exit Sub
        End Try
        Dim myReader As BinaryReader
        Dim myStream As NetworkStream
        Dim msg As String
        Dim Dgetmsg As String
        'Prepaidcode
        Dim dte_start As Date = Now
        'End prepaidcode
        Dim myWriter As BinaryWriter
        Try
            myStream = myTCPclient.GetStream()
            myWriter = New BinaryWriter(myStream)
            'Send another message back to the server window.
            'ending message with dzin tells the server that teh whole message has been sent
            Dgetmsg = Trim(txtTop.Text) & "," & SystemInformation.ComputerName & "," & newtime & ","
            Dgetmsg = Dgetmsg + "02dzin"
            myWriter.Write(Dgetmsg)
            Do
                Application.DoEvents()
                myStream = myTCPclient.GetStream()
                myReader = New BinaryReader(myStream)
                msg = myReader.ReadString() 'readline actually
                'Close the port if serverside decides to shut act. leave port open for 5 seconds
                If msg <> "" Then
                    If UCase(msg.Substring(0, msg.IndexOf(","))) = UCase("Addtime") Then
                        DsessiontimeUpdate = CDbl(UCase(msg.Substring(msg.IndexOf(",") + 1))) + DsessiontimeUpdate
                        'Makesure addtime is back to zero
                        PrepaidMakeAddtimeZero()
                        Exit Do
                    ElseIf UCase(msg) = UCase("LLogoff,LLogoff") Then
                        'Log the client off.
                        bl_logoff = True
                        Exit Do
                    Else
                        Exit Do
                    End If
                End If
            Loop While (DateDiff(DateInterval.Second, dte_start, Now) < 5) And (DateDiff(DateInterval.Second, dte_start, Now) >= 0)

            myReader.Close()
            myWriter.Close()
            myStream.Close()
            myTCPclient.Close()
            If "Prepaid" = strmode Then
                TimerUploadusedTime.Enabled = True
            Else
                TimerUploadusedTime.Enabled = False
            End If

        Catch
            Try
                If "Prepaid" = strmode Then
                    TimerUploadusedTime.Enabled = True
                Else
                    TimerUploadusedTime.Enabled = False
                End If
                myWriter.Close()
                myStream.Close()
                myTCPclient.Close()
                myReader.Close()
            Catch
            End Try
        End Try
    End Sub
    'Newtrack - This liveclient routine will attempt to notify the livemonitor sessiontime.
    'It needs to connect to the livemonitor.
    Public Sub DebtorUploadusedtimeRoutine()

        Try

            Dim myTCPclient As New TcpClient

            Try
                myTCPclient.Connect(str_ipno, int_portNo)
                myTCPclient.ReceiveTimeout = 5000
            Catch
                If "Debtor" = strmode Then
                    TimerUploadusedTime.Enabled = True
                Else
                    TimerUploadusedTime.Enabled = False
                End If
                Exit Sub
            End Try

            Dim myReader As BinaryReader
            Dim myStream As NetworkStream
            Dim msg As String
            Dim Dgetmsg As String
            'Prepaidcode
            Dim dte_start As Date = Now
            'End prepaidcode
            Dim myWriter As BinaryWriter
            Try
                myStream = myTCPclient.GetStream()
                myWriter = New BinaryWriter(myStream)
                'Send another message back to the server window.
                'ending message with dzin tells the server that teh whole message has been sent
                Dgetmsg = Trim(txtTop.Text) & "," & SystemInformation.ComputerName & "," & newtime & "," & dbl_Newbytes & "," & int_BWpages & "," & int_Colourpages & "," & dbl_Cost & "," & dbl_Calculatedbandwithcost & ","

                dbl_Amntwrittentoserver = dbl_Cost + dbl_Calculatedbandwithcost
                dbl_MBwrittentoserver = dbl_Newbytes

                Dgetmsg = Dgetmsg + "06dzin"
                myWriter.Write(Dgetmsg)
                Do
                    Application.DoEvents()
                    myStream = myTCPclient.GetStream()
                    myReader = New BinaryReader(myStream)
                    msg = myReader.ReadString() 'readline actually
                    'Close the port if serverside decides to shut act. leave port open for 5 seconds
                    If msg <> "" Then
                        If UCase(msg) = UCase("LLogoff,LLogoff") Then
                            'Log the client off.
                            bl_logoff = True
                            Exit Do
                        Else
                            Exit Do
                        End If
                    End If
                Loop While (DateDiff(DateInterval.Second, dte_start, Now) < 5) And (DateDiff(DateInterval.Second, dte_start, Now) >= 0)

                myReader.Close()
                myWriter.Close()
                myStream.Close()
                myTCPclient.Close()

                If "Debtor" = strmode Then
                    TimerUploadusedTime.Enabled = True
                Else
                    TimerUploadusedTime.Enabled = False
                End If

            Catch
                Try
                    If "Debtor" = strmode Then
                        TimerUploadusedTime.Enabled = True
                    Else
                        TimerUploadusedTime.Enabled = False
                    End If
                    myWriter.Close()
                    myStream.Close()
                    myTCPclient.Close()
                    myReader.Close()
                Catch
                End Try

                Exit Sub
            End Try
        Catch
        End Try
    End Sub
    Public Sub ContractUploadusedtimeRoutine()
        'This liveclient routine will attempt to notify the livemonitor sessiontime.
        'It needs to connect to the livemonitor.
        Dim myTCPclient As New TcpClient
        Try
            myTCPclient.Connect(str_ipno, int_portNo)
            myTCPclient.ReceiveTimeout = 5000
        Catch
            If "Contractor" = strmode Then
                TimerUploadusedTime.Enabled = True
            Else
                TimerUploadusedTime.Enabled = False
            End If
            Exit Sub
        End Try
        Dim myReader As BinaryReader
        Dim myStream As NetworkStream
        Dim msg As String
        Dim Dgetmsg As String
        'Prepaidcode
        Dim dte_start As Date = Now
        'End prepaidcode
        Dim myWriter As BinaryWriter
        Try
            myStream = myTCPclient.GetStream()
            myWriter = New BinaryWriter(myStream)
            'Send another message back to the server window.
            If int_limitbandwidth = 1 Then
                Dgetmsg = g_username & "," & SystemInformation.ComputerName & "," & newtime & "," & newMB & ",0,0,1"
            ElseIf int_limitbandwidth = 0 Then
                Dgetmsg = g_username & "," & SystemInformation.ComputerName & "," & newtime & "," & newMB & ",0,0,0"
            End If

            'ending message with dzin tells the server that teh whole message has been sent
            Dgetmsg = Dgetmsg + "09dzin"
            myWriter.Write(Dgetmsg)
            Do
                Application.DoEvents()
                myStream = myTCPclient.GetStream()
                myReader = New BinaryReader(myStream)
                msg = myReader.ReadString() 'readline actually
                'Close the port if serverside decides to shut act. leave port open for 5 seconds
                If msg <> "" Then
                    If UCase(msg.Substring(0, msg.IndexOf(","))) = UCase("Addtime") Then
                        msg = msg.Substring(msg.IndexOf(",") + 1)
                        DsessiontimeUpdate = CDbl(msg.Substring(0, msg.IndexOf(","))) + DsessiontimeUpdate

                        msg = msg.Substring(msg.IndexOf(",") + 1)
                        If CDbl(msg) > 0 Then bl_warnaboutMB = True
                        DsessionMBUpdate = CDbl(msg) + DsessionMBUpdate

                        'Makesure addtime is back to zero
                        ContractMakeAddtimeZero()
                        Exit Do
                    ElseIf UCase(msg) = UCase("LLogoff,LLogoff") Then
                        'Log the client off.
                        bl_logoff = True
                        Exit Do
                    Else
                        Exit Do
                    End If
                End If
            Loop While (DateDiff(DateInterval.Second, dte_start, Now) < 5) And (DateDiff(DateInterval.Second, dte_start, Now) >= 0)

            myReader.Close()
            myWriter.Close()
            myStream.Close()
            myTCPclient.Close()

            If "Contractor" = strmode Then
                TimerUploadusedTime.Enabled = True
            Else
                TimerUploadusedTime.Enabled = False
            End If

        Catch
            Try
                If "Contractor" = strmode Then
                    TimerUploadusedTime.Enabled = True
                Else
                    TimerUploadusedTime.Enabled = False
                End If
                myWriter.Close()
                myStream.Close()
                myTCPclient.Close()
                myReader.Close()
            Catch
            End Try
        End Try
    End Sub
   
    'the aim of this function is to upload prepaid's addtime to 0. The reason why
    'addtime was uploaded to live monitor and not the sesitontime, is that if
    'live monitor was not on, not all addtime would be added. With the old method
    ' the client would be comparing his own sessropnumbers. With newmethod he doesn't compare address. But
    'in this case, when he starts again live monitor will upload the addtme value from datbase.So all
    'messages always passed to the client but that he gets meassage he needed, then
    'he deletes them from the dtbase. This function, then uploings the message
    'back to the database. Also if there is a loop code mistake here or liveonitr
    ' problem, then live monitor will not delete this addtime and will keep harrasing
    'the client about using up more time. Only 1 client should use up prepaid user, else
    'liveMontir will throw error. For example in the case of prepaid. Only one clioent should
    'be activateable for this user. no one under the same login name should be able to activate
    'Same goes for debtor and contractor because such a user's database is used as a node depository
    ' then to log off or disconnect info from, by all his nodes, that;s why he has an amninstrator pasword
    Public Function PrepaidMakeAddtimeZero() As Boolean

        Dim myTCPclient As New TcpClient
        Try
            myTCPclient.Connect(str_ipno, int_portNo)
        Catch
            Exit Function
        End Try
        Dim myStream As NetworkStream
        Dim myWriter As BinaryWriter
        Try
            myStream = myTCPclient.GetStream()

            myWriter = New BinaryWriter(myStream)
            Dim msg As String
            msg = SystemInformation.ComputerName & "," & Trim(txtTop.Text) & ","
            msg = msg & "03dzin"
            myWriter.Write(msg)
            myWriter.Close()
            myStream.Close()
            myTCPclient.Close()
            PrepaidMakeAddtimeZero = True
        Catch
            Try
                myWriter.Close()
                myStream.Close()
                myTCPclient.Close()
                PrepaidMakeAddtimeZero = False
            Catch
                PrepaidMakeAddtimeZero = False
            End Try

        End Try

    End Function
    Public Function ContractMakeAddtimeZero() As Boolean
        Dim myTCPclient As New TcpClient
        Try
            myTCPclient.Connect(str_ipno, int_portNo)
        Catch
            Exit Function
        End Try
        Dim myStream As NetworkStream
        Dim myWriter As BinaryWriter
        Try
            myStream = myTCPclient.GetStream()

            myWriter = New BinaryWriter(myStream)
            Dim msg As String
            msg = SystemInformation.ComputerName & "," & g_username & "," & int_limitbandwidth & ","

            msg = msg & "10dzin"
            myWriter.Write(msg)
            myWriter.Close()
            myStream.Close()
            myTCPclient.Close()
            ContractMakeAddtimeZero = True
        Catch
            Try
                myWriter.Close()
                myStream.Close()
                myTCPclient.Close()
                ContractMakeAddtimeZero = False
            Catch
            End Try
        End Try

    End Function
    Private Sub TimerForDisplay_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerForDisplay.Tick

        Try
            If bl_logoffdialogue = True Then
                'this is called so as to check if an user window has appeared in featre from
                'an application using up extra cost and session time. In such a case
                'the window has to be killed as logging off is pending
                Closeunwantedwindows()
            End If
            If "Prepaid" = strmode Then
                prepaidDisplayRoutine()
            ElseIf "Debtor" = strmode Then
                debtorDisplayRoutine()
            ElseIf "Contractor" = strmode Then
                ContractDisplayRoutine()
            End If
        Catch
        End Try
    End Sub
    Private Sub TimerUploadusedTime_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerUploadusedTime.Tick
        'This calls a function to inform the live monitor how much a prepaid user has actually used
        'so that the amount of credit available for prepaid can be correctly indicated on live monitr.
        'This should happen every minute, so timing is every 1 min=60000 ms

        Try
            If "Prepaid" = strmode Then

                'Calls Routine for uploading usedtime

                prepaidUploadusedtimeRoutine()
            ElseIf "Debtor" = strmode Then
                Try
                    'Calls Routine for uploading usedtime

                    DebtorUploadusedtimeRoutine()
                    If myminutecounter > 6 Then
                        myPacketListenerClass.shutdownconnection()
                        myPacketListenerClass.openconnection()
                        myPacketListenerClass.Run()
                        myminutecounter = 0
                    End If
                Catch
                End Try

            ElseIf "Contractor" = strmode Then
                Try
                    'Calls Routine for uploading usedtime

                    ContractUploadusedtimeRoutine()
                    'this chunk of code is to auto disconnect tcpconnection from server
                    'every 7 minutes
                    If myminutecounter > 6 Then
                        myPacketListenerClass.shutdownconnection()
                        myPacketListenerClass.openconnection()
                        myPacketListenerClass.Run()
                        myminutecounter = 0


                    End If

                Catch
                End Try
            End If
        Catch
        End Try
        myminutecounter = myminutecounter + 1

    End Sub

    Public Sub LogoffPrepaid()
        Dim myTCPclient As New TcpClient
        Try
            myTCPclient.Connect(str_ipno, int_portNo)
        Catch
            'If server is not anvailable, ignore. This is for a fallback condition
            Exit Sub
        End Try
        Dim myStream As NetworkStream
        Dim myWriter As BinaryWriter
        Try
            myStream = myTCPclient.GetStream()
            myWriter = New BinaryWriter(myStream)
            Dim msg As String
            msg = SystemInformation.ComputerName & "," & Trim(txtTop.Text) & "," & newtime

            msg = msg & "04dzin"
            myWriter.Write(msg)
            myWriter.Close()
            myStream.Close()
            myTCPclient.Close()

        Catch
            Try
                myWriter.Close()
                myStream.Close()
                myTCPclient.Close()
            Catch
            End Try

        End Try
    End Sub
    Private Sub ChkChangepassword_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkChangepassword.CheckedChanged
        'If network admin wants to change password
        Try
            lblnewpaswd.Visible = True
            lblconfimrNewpaswd.Visible = True
            txtPSWDadmin.Visible = True
            txtpSWDAdminConfirm.Visible = True
            ChkChangepassword.Visible = False
            txtOldPassword.Visible = True
            Label6.Visible = True
            txtOldPassword.Text = ""
            txtPSWDadmin.Text = ""
            txtpSWDAdminConfirm.Text = ""
            txtOldPassword.Focus()
        Catch
        End Try
    End Sub

    Public Sub LogoffContract()
        Dim myTCPclient As New TcpClient
        Try
            myTCPclient.Connect(str_ipno, int_portNo)
        Catch
            'If server is not anvailable, ignore. This is for a fallback condition
            Exit Sub
        End Try
        Dim myStream As NetworkStream
        Dim myWriter As BinaryWriter
        Try
            myStream = myTCPclient.GetStream()
            myWriter = New BinaryWriter(myStream)
            Dim msg As String
            If int_limitbandwidth = 1 Then
                msg = SystemInformation.ComputerName & "," & g_username & "," & newtime & "," & newMB & ",0,0,1"
            ElseIf int_limitbandwidth = 0 Then
                msg = SystemInformation.ComputerName & "," & g_username & "," & newtime & "," & newMB & ",0,0,0"
            End If

            msg = msg & "11dzin"
            myWriter.Write(msg)
            myWriter.Close()
            myStream.Close()
            myTCPclient.Close()

        Catch
            Try
                myWriter.Close()
                myStream.Close()
                myTCPclient.Close()
            Catch
            End Try

        End Try

    End Sub
    Public Sub logoffDebtor()
        Dim myTCPclient As New TcpClient
        Try
            myTCPclient.Connect(str_ipno, int_portNo)
        Catch
            'If server is not anvailable, ignore. This is for a fallback condition
            Exit Sub
        End Try
        Dim dbl_optionCost As Double
        Dim dbl_BandwithCost As Double
        Dim myStream As NetworkStream
        Dim myWriter As BinaryWriter
        Try
            myStream = myTCPclient.GetStream()
            myWriter = New BinaryWriter(myStream)
            Dim msg As String
            If bl_AcceptDisclaimer = True Then
                dbl_optionCost = dbl_Cost
                dbl_BandwithCost = dbl_Calculatedbandwithcost

                msg = SystemInformation.ComputerName & "," & Trim(txtTop.Text) & "," & newtime & "," & dbl_Newbytes & "," & int_BWpages & "," & int_Colourpages & "," & dbl_optionCost & "," & dbl_BandwithCost & ","

            Else
                dbl_optionCost = CDbl(myclsgen.getOptionCost(str_Pricestructuretype, (newtime / 60), dbl_firstMin, dbl_firstCost, dbl_fixedratecost, dbl_fixedratemin, dbldiscountSec, gdbl_r1A, gdbl_r1B, gdbl_r2A, gdbl_r2B, gdbl_r3A, gdbl_r3B, gdbl_r4A, gdbl_r4B, gdbl_r5A, gdbl_r5B, gdbl_r6A, gdbl_r6B, g_optBFixedCost, g_optBfixedMin, g_optBDiscountSeconds))
                dbl_BandwithCost = dbl_Calculatedbandwithcost
                msg = SystemInformation.ComputerName & "," & Trim(txtTop.Text) & "," & newtime & "," & dbl_Newbytes & "," & int_BWpages & "," & int_Colourpages & "," & dbl_optionCost & "," & dbl_BandwithCost & ","
            End If
            dbl_Amntwrittentoserver = dbl_optionCost + dbl_BandwithCost
            dbl_MBwrittentoserver = dbl_Newbytes
            msg = msg & "07dzin"
            myWriter.Write(msg)
            myWriter.Close()
            myStream.Close()
            myTCPclient.Close()

        Catch
            Try
                myWriter.Close()
                myStream.Close()
                myTCPclient.Close()
            Catch
            End Try

        End Try


    End Sub
    Public Sub UNBLOCKSCREEN()
        'In normal working mode, it is the user that is the administrator. Making him administrator doesn't allow
        'his rights to be unblocked. Thus if the client wan't administrator rights, then he has to call the
        'JSCafeadmin. However since there is this unblock function in the admin tool, there is no
        'need to required rights. After that the user automatically looses administrator rights, because he is
        'no longer logged on into the system as admiinistrator, but as a normal user
        Dim myTCPclient As New TcpClient
        Try
            myTCPclient.Connect(str_ipno, int_portNo)
            myTCPclient.Close()
            lblfeedback.Text = "Can't unblock if server is running!"
            TimerDeletefeedback.Enabled = True
        Catch
            'if serevr isn't running then yu can unblokc
            End
        End Try
    End Sub

End Class
