Imports Dorrarix
Imports System
Imports System.Management
Partial Public Class Form1

	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Runs the client side of a contract session: logging in to a server over TCP, counting down
	''' the session's remaining time and data, changing a contract password, and accepting commands
	''' sent by the server. StartClientContract and ChangeContractPswd each open a new TcpClient to
	''' str_ipno:int_portNo, write one length-prefixed string ending in a request tag, then wait up
	''' to 12 seconds for a comma-separated reply. A successful login fills shared fields such as
	''' DsessiontimeUpdate, DsessionMBUpdate and int_limitbandwidth. ContractDisplayRoutine reads
	''' those fields on each TimerForDisplay tick to work out what is left. TimerListener starts one
	''' ProcessRequest thread per pending inbound connection, and that thread only sets the logoff,
	''' shutdown or reboot flags.
	''' </summary>
	Public Sub StartClientContract()
		' Cleared first so every early exit (connect failure, rejection, timeout, exception)
		' leaves it False. Only the YES branch sets it True, which is how callers tell whether the
		' login worked.
		bl_StartClientContract = False

		Dim cli As New System.Net.Sockets.TcpClient()

		Try
			cli.Connect(str_ipno, int_portNo)
			' With a 12000 ms receive timeout, ReadString throws instead of blocking forever. The
			' outer Catch then closes the streams and the flag stays False.
			cli.ReceiveTimeout = 12000
		Catch
			cli.Close()
			lblfeedback.Text = "Can't connect to server!"
			TimerDeletefeedback.Enabled = True
			txtTop.Focus()
			Exit Sub
		End Try

		Dim netst As System.Net.Sockets.NetworkStream
		Dim br As System.IO.BinaryReader
		Dim bw As System.IO.BinaryWriter
		Dim sdata As String


		Try
			netst = cli.GetStream
			bw = New System.IO.BinaryWriter(netst)
			' BinaryWriter.Write(String) sends a length prefix, which BinaryReader.ReadString on
			' the other end relies on to know where the message stops.
			sdata = Trim(txtTop.Text) + "," + Trim(txtBottom.Text) + "," + System.Windows.Forms.SystemInformation.ComputerName
			' The tag is appended with no comma, so it becomes the tail of the computer-name
			' field. ChangeContractPswd sends a different tag on the same port.
			sdata = sdata + "08dzin"
			bw.Write(sdata)

			Dim str_time As Date
			str_time = Now

			Dim response As String
			' DoEvents keeps the form responsive while waiting. ReadString blocks until a whole
			' string arrives or the timeout fires, so the 12-second DateDiff test mainly bounds a
			' run of empty replies. The >= 0 test ends the loop if the clock is set backwards.
			Do
				System.Windows.Forms.Application.DoEvents()
				netst = cli.GetStream
				br = New System.IO.BinaryReader(netst)
				response = br.ReadString
				If response <> "" Then
					' The status is the text before the first comma. A reply with no comma makes
					' IndexOf return -1, Substring throws, and control goes to the outer Catch.
					If UCase(response.Substring(0, response.IndexOf(","))) = "YES" Then
						' A YES reply reads
						' YES,seconds,bytes,limitflag,displayconlimit,warningSec,future1,future2,
						' each field cut off the front in turn. For example,
						' "YES,3600,50000000,1,0,30,0,0" gives 3600 s, 50000000 bytes and the
						' "Bandwidth left" label.
						response = response.Substring(response.IndexOf(",") + 1)

						'********************************************************
						'Get time from server
						DsessiontimeUpdate = CType(response.Substring(0, response.IndexOf(",")), Double)
						'********************************************************

						response = response.Substring(response.IndexOf(",") + 1)

						'Get MB from server
						DsessionMBUpdate = CType(response.Substring(0, response.IndexOf(",")), Double)
						'********************************************************

						response = response.Substring(response.IndexOf(",") + 1)


						' A string is assigned to this field through implicit conversion. A value
						' other than "0" or "1" leaves the label as it was, and
						' ContractDisplayRoutine then never updates newMB.
						int_limitbandwidth = response.Substring(0, response.IndexOf(","))
						If int_limitbandwidth = "0" Then
							lblbandwidthlimit2.Text = "Bandwidth used"
						ElseIf int_limitbandwidth = "1" Then
							lblbandwidthlimit2.Text = "Bandwidth left"
						End If


						response = response.Substring(response.IndexOf(",") + 1)


						int_displayconlimit = response.Substring(0, response.IndexOf(","))


						response = response.Substring(response.IndexOf(",") + 1)

						int_displayBndwdthwarningatSec = response.Substring(0, response.IndexOf(","))

						response = response.Substring(response.IndexOf(",") + 1)

						int_forfuture1 = response.Substring(0, response.IndexOf(","))

						response = response.Substring(response.IndexOf(",") + 1)

						' The last field has no trailing comma, so the whole remainder goes to
						' CInt, and a non-numeric tail throws into the outer Catch.
						int_forfuture2 = CInt(response)

						br.Close()
						netst.Close()
						bw.Close()
						cli.Close()

						bl_StartClientContract = True
						Exit Sub

					ElseIf UCase(response.Substring(0, response.IndexOf(","))) = "EXP" Then
						lblfeedback.Text = "Time expired!"
						TimerDeletefeedback.Enabled = True
						br.Close()
						netst.Close()
						bw.Close()
						cli.Close()
						Exit Sub

					ElseIf UCase(response.Substring(0, response.IndexOf(","))) = "WRG" Then
						lblfeedback.Text = "Wrong password!"
						TimerDeletefeedback.Enabled = True
						br.Close()
						netst.Close()
						bw.Close()
						cli.Close()
						Exit Sub

					ElseIf UCase(response.Substring(0, response.IndexOf(","))) = "VER" Then
						' Both input boxes are cleared here and in the NOPC branch so the user
						' starts over after fixing the setup. EXP and WRG keep the typed text.
						MsgBox("There is a problem! On this PC you have installed ValleRia Postpaid. This setup requires that the corresponding EvlaTra Server Postpaid must be running at your point of sale computer and not EvlaTra Server Prepaid." + vbLf + "Make sure you downloaded and installed the correct version by going to the point of sale computer where EvlaTra Server is running and checking the name under the red JS icon on the desktop or alternatively the name next to the red JS icon in the All Programs menu.", MsgBoxStyle.Critical)


						txtTop.Text = ""
						txtBottom.Text = ""
						txtTop.Focus()

						br.Close()
						netst.Close()
						bw.Close()
						cli.Close()
						Exit Sub
					ElseIf UCase(response.Substring(0, response.IndexOf(","))) = "NOPC" Then
						MsgBox("There is a problem! This PC is called: " + System.Windows.Forms.SystemInformation.ComputerName + " This name needs be registered at EvlaTra Server Postpaid. " + vbLf + "To register, go to EvlaTra Server Postpaid and select 'Computer naming' on the top right hand side of the main window and click on the box that you wan't to rename. Alternatively you can opt to change the name on this client PC to correspond to the name at EvlaTra Server Postpaid by doing the following at this PC" + vbLf + "Control Panel->System->Computer Name->Change", MsgBoxStyle.Critical)


						txtTop.Text = ""
						txtBottom.Text = ""
						txtTop.Focus()

						br.Close()
						netst.Close()
						bw.Close()
						cli.Close()
						Exit Sub
					Else
						br.Close()
						netst.Close()
						bw.Close()
						cli.Close()
						Exit Sub
					End If
				End If

			Loop While ((DateDiff(DateInterval.Second, str_time, Now) < 12) And (DateDiff(DateInterval.Second, str_time, Now) >= 0))
			' Reached only after 12 seconds of empty replies. The user gets no message in that
			' case.
			br.Close()
			bw.Close()
			netst.Close()
			cli.Close()
		Catch
			Try
				' If the exception came before a reader or writer was created, Close on Nothing
				' throws and the inner Catch swallows it.
				br.Close()
				bw.Close()
				netst.Close()
				cli.Close()
				txtTop.Focus()
			Catch
				'Do nothing
			End Try
		End Try
	End Sub
	''' <summary>
	''' Remaining time is recomputed from starttime on every call rather than decremented, so late
	''' or missed ticks do not drift. For example, 3600 s granted and 125 s elapsed gives 3475 s,
	''' which becomes hours 0, minutes 57, seconds 55 and is shown as "00:57 55".
	''' </summary>
	Public Sub ContractDisplayRoutine()
		Try
			System.Windows.Forms.Application.DoEvents()

			newtime = DsessiontimeUpdate - DateDiff("s", starttime, Now)
			g_newtime = newtime

			' Mode 1 counts down from the server's allowance, mode 0 counts up the bytes used.
			' Either result is clamped at 0 below.
			If int_limitbandwidth = 1 Then
				newMB = DsessionMBUpdate - myPacketListenerClass.getTotalBytes
			ElseIf int_limitbandwidth = 0 Then
				newMB = myPacketListenerClass.getTotalBytes
			End If

			If newMB < 0 Then
				newMB = 0
			End If

			' Fix truncates toward zero, so the minutes and seconds are what is left after whole
			' hours and whole minutes.
			hours = Fix(newtime / 3600)
			minutes = Fix((newtime - (hours * 3600)) / 60)
			seconds = (newtime - (hours * 3600)) - (minutes * 60)
			hhmmssformat = Format(hours, "00") & ":" & Format(minutes, "00") & " " & Format(seconds, "00")

			' Both this check and the newtime <= 0 check can fire on the same tick, and each runs
			' the full logoff sequence.
			If bl_logoff = True Then
				LogoffContract()
				Returntologinscreen()
				lblfeedback.Text = ""

				'Stop upload of usedtime if upload is hugging on
				TimerUploadusedTime.Enabled = False

			End If

			If newtime <= 0 Then

				LogoffContract()
				Returntologinscreen()
				lblfeedback.Text = ""

				'Stop upload of usedtime if upload is hugging on
				TimerUploadusedTime.Enabled = False

			End If

			'Upload usedtime once 10 seconds into the session
			If DateDiff("s", starttime, Now) = 10 Then
				' TimerForDisplay ticks every 500 ms, which normally gives a tick during elapsed
				' second 10, so this equality test is usually met.
				TimerUploadusedTime.Enabled = True
			End If

			' The title acts as a change detector, so labels and warnings update only when the
			' displayed second changes. With two ticks per second, this keeps the 300 s and 120 s
			' splash forms from opening twice.
			If Me.Text <> hhmmssformat & " / " & g_username Then
				Me.Text = hhmmssformat & " / " & g_username
				Me.lbltime2.Text = hhmmssformat

				' newMB is in bytes; for example, 12345678 is shown as "12.3 MB".
				Me.lblbandwidth2.Text = Format(newMB / 1000000, "#0.0") & " MB"

				If newtime = 300 Then
					Dim splash As New frmSplash
					splash.Show()
					splash.Text = "5 Minutes left!"
					splash.lblmesg.Text = "5 Minutes left!"
					splash.WindowState = FormWindowState.Normal
					splash.TopMost = True
				ElseIf newtime = 120 Then

					Dim splash As New frmSplash
					splash.Show()
					splash.Text = "2 Minutes left!"
					splash.lblmesg.Text = "2 Minutes left!"
					splash.WindowState = FormWindowState.Normal
					splash.TopMost = True

				End If
			End If

			' The timer is re-armed only in Contractor mode, so the countdown stops by itself when
			' the mode changes. The Catch repeats this so an exception does not halt the display.
			If strmode = "Contractor" Then
				TimerForDisplay.Enabled = True
			Else
				TimerForDisplay.Enabled = False
			End If

		Catch
			If strmode = "Contractor" Then
				TimerForDisplay.Enabled = True
			Else
				TimerForDisplay.Enabled = False
			End If
		End Try
	End Sub

	''' <summary>
	''' True swaps the login panel for the password box at a fixed position. False restores the
	''' login panel and re-checks RdoHaveContract, which unchecks rdoChangepswd so its
	''' CheckedChanged fires again next time.
	''' </summary>
	Public Sub setChangePSWDbox(ByVal bl As Boolean)
		Try
			If bl = True Then
				Panel1.Visible = False
				GroupBox1.Visible = True
				GroupBox1.Left = 200
				GroupBox1.Top = 150
				txtUsername.Focus()
			Else
				Panel1.Visible = True
				GroupBox1.Visible = False
				txtTop.Focus()
				RdoHaveContract.Checked = True
				clearchangecontractpswdboxes()
			End If
		Catch
			'Do nothing
		End Try
	End Sub

	''' <summary>
	''' Checks run in field order, and the first failure shows a message and stops. The box closes
	''' only when the server confirms the change.
	''' </summary>
	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		Try
			Dim bl_pswdchanged As Boolean

			If txtUsername.Text = "" Then
				lblFeedbackB.Text = "Username required!"
				txtUsername.Focus()
				TimerDeletefeedback.Enabled = True
				Exit Sub
			End If

			If txtOldPswd.Text = "" Then
				lblFeedbackB.Text = "Old password required!"
				TimerDeletefeedback.Enabled = True
				txtOldPswd.Focus()
				TimerDeletefeedback.Enabled = True
				Exit Sub
			End If

			If txtNewPswd1.Text = "" Then
				lblFeedbackB.Text = "New password required!"
				txtNewPswd1.Focus()
				TimerDeletefeedback.Enabled = True
				Exit Sub
			End If

			If txtNewPswd2.Text = "" Then
				lblFeedbackB.Text = "Confirm new password required!"
				txtNewPswd2.Focus()
				TimerDeletefeedback.Enabled = True
				Exit Sub
			End If

			If txtNewPswd1.Text <> txtNewPswd2.Text Then
				lblFeedbackB.Text = "Confirmation is wrong!"
				txtNewPswd2.Focus()
				TimerDeletefeedback.Enabled = True
				Exit Sub
			End If

			bl_pswdchanged = ChangeContractPswd(txtUsername.Text, txtOldPswd.Text, txtNewPswd1.Text)

			If bl_pswdchanged = True Then
				setChangePSWDbox(False)
			End If
		Catch
			'Do nothing
		End Try
	End Sub

	Private Sub rdoChangepswd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoChangepswd.CheckedChanged
		Try
			If rdoChangepswd.Checked = True Then
				setChangePSWDbox(True)
			Else
				'do nothing
			End If
		Catch
			'Do nothing
		End Try
	End Sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		Try
			setChangePSWDbox(False)
		Catch
			'Do nothing
		End Try
	End Sub

	''' <summary>
	''' Uses the same connect, send and poll pattern as StartClientContract. Returns True only for
	''' status "1". Statuses 2 to 4 show a message, and any other status or a timeout returns False
	''' with no message.
	''' </summary>
	Public Function ChangeContractPswd(ByVal str_Username As String, ByVal str_OldPSWD As String, ByVal str_NewPSWD As String) As Boolean
		Dim cli As New System.Net.Sockets.TcpClient()

		Try
			cli.Connect(str_ipno, int_portNo)
			cli.ReceiveTimeout = 12000
		Catch
			lblFeedbackB.Text = "Can't connect to server!"
			TimerDeletefeedback.Enabled = True
			Return False
		End Try

		Dim netst As System.Net.Sockets.NetworkStream
		Dim br As System.IO.BinaryReader
		Dim bw As System.IO.BinaryWriter
		Dim sdata As String


		Try
			netst = cli.GetStream
			bw = New System.IO.BinaryWriter(netst)
			' The request is the username, old password and new password joined by commas, with
			' this request's tag appended.
			sdata = str_Username + "," + str_OldPSWD + "," + str_NewPSWD
			sdata = sdata + "12dzin"
			bw.Write(sdata)

			Dim str_time As Date
			str_time = Now

			Dim response As String
			Do
				System.Windows.Forms.Application.DoEvents()
				netst = cli.GetStream
				br = New System.IO.BinaryReader(netst)
				response = br.ReadString
				If response <> "" Then
					If UCase(response.Substring(0, response.IndexOf(","))) = "1" Then
						lblFeedbackB.Text = "Password changed!"
						TimerDeletefeedback.Enabled = True
						br.Close()
						netst.Close()
						bw.Close()
						cli.Close()
						' Clearing the boxes also re-checks RdoHaveContract, so the caller's
						' setChangePSWDbox(False) finds the form already reset.
						clearchangecontractpswdboxes()
						Return True

					ElseIf UCase(response.Substring(0, response.IndexOf(","))) = "2" Then
						lblFeedbackB.Text = "Username does not exist!"
						TimerDeletefeedback.Enabled = True
						br.Close()
						netst.Close()
						bw.Close()
						cli.Close()
						Return False

					ElseIf UCase(response.Substring(0, response.IndexOf(","))) = "3" Then
						lblFeedbackB.Text = "Wrong old password!"
						TimerDeletefeedback.Enabled = True
						br.Close()
						netst.Close()
						bw.Close()
						cli.Close()
						Return False

					ElseIf UCase(response.Substring(0, response.IndexOf(","))) = "4" Then
						lblFeedbackB.Text = "System error!"
						TimerDeletefeedback.Enabled = True
						br.Close()
						netst.Close()
						bw.Close()
						cli.Close()
						Return False

					Else
						br.Close()
						netst.Close()
						bw.Close()
						cli.Close()
						Return False
					End If
				End If

			Loop While ((DateDiff(DateInterval.Second, str_time, Now) < 12) And (DateDiff(DateInterval.Second, str_time, Now) >= 0))
			br.Close()
			bw.Close()
			netst.Close()
			cli.Close()
			Return False
		Catch
			Try
				br.Close()
				bw.Close()
				netst.Close()
				cli.Close()
				Return False
			Catch
				Return False
			End Try
		End Try
	End Function

	Public Sub clearchangecontractpswdboxes()
		Try
			txtUsername.Text = ""
			txtOldPswd.Text = ""
			txtNewPswd1.Text = ""
			txtNewPswd2.Text = ""
			txtTop.Focus()
			RdoHaveContract.Checked = True
		Catch
			'Do nothing
		End Try
	End Sub

	''' <summary>
	''' Resets the login box coordinates to 360, 360 and the left option text. The radio button text
	''' keeps "&amp;" as its access key; the text box gets the plain text.
	''' </summary>
	Private Sub btnDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefault.Click
		Try
			txtX.Text = 360
			txtY.Text = 360
			Rdowillpayafter.Text = "&Will pay after use"
			txtleftsideoptionbuttontext.Text = "Will pay after use"
		Catch
			'Do nothing
		End Try
	End Sub

	Private Sub GroupBoxClientAdmin_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBoxClientAdmin.Enter

	End Sub

	Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click

	End Sub

	''' <summary>
	''' Wired to DoubleClick even though it is named Click. bl_topmost is cleared while the modal
	''' admin dialog is open and restored after it closes, then Timer400 is restarted.
	''' </summary>
	Private Sub btnadvert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnadvert.DoubleClick
		Try
			If strmode = "Prepaid" Or strmode = "Debtor" Or strmode = "Contractor" Then
				bl_topmost = False
				Dim frm2 As New frmtempadminPSWD()
				frm2.ShowDialog()
				bl_topmost = True
				Timer400.Enabled = True
			End If
		Catch
			'Do nothing
		End Try
	End Sub

	Public Sub SETCOSTTOZERO()
		dbl_Cost = 0
	End Sub

	Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
		Try
			System.Diagnostics.Process.Start("www.vendor.example/help/postpaid/client/checknameofserver.html")
		Catch
			'Do nothing
		End Try
	End Sub

	''' <summary>
	''' Asks WMI for the operating system objects, with the Shutdown privilege enabled in the
	''' moniker, and calls Win32Shutdown on each one. A non-zero result is ignored; an exception is
	''' shown in a message box.
	''' </summary>
	Public Sub shutdown()
		Try
			Me.txtTop.ForeColor = Color.Red
			txtTop.Text = "Busy shutting down..."

			Dim objWMIService As Object, objItem As Object
			Dim shutdownResult As Single
			objWMIService = Module1.GetObject("Winmgmts:{impersonationLevel=impersonate,(Debug,Shutdown)}", Nothing)
			For Each objItem In objWMIService.InstancesOf("Win32_OperatingSystem")
				shutdownResult = objItem.Win32Shutdown(12, 0)
				If 0 <> shutdownResult Then
					'Unknown error
				End If
			Next

		Catch exx As Exception
			MsgBox(exx.Message)
		End Try
	End Sub

	''' <summary>
	''' Runs on a worker thread and serves one connection, then leaves the outer loop at the Exit Do
	''' after cleanup. An exception skips that exit, so the thread goes back to AcceptSocket for
	''' another connection.
	''' </summary>
	Protected Sub ProcessRequest() 'Accepts the connection

		Dim EvlaTra_GenericMDBConn As New ClsMDBConn

		Do Until False = True
			Dim socket As System.Net.Sockets.Socket

			Dim br As System.IO.BinaryReader
			Dim p_thrd As System.Threading.Thread
			Dim str_Message, str_buff As String
			Dim response As Integer
			Dim netst As System.Net.Sockets.NetworkStream
			Dim bw As System.IO.BinaryWriter
			Dim bl_checkIT As Boolean
			Try
				p_thrd = System.Threading.Thread.CurrentThread
				socket = Listener.AcceptSocket()
				netst = New System.Net.Sockets.NetworkStream(socket)
				br = New System.IO.BinaryReader(netst)
				bw = New System.IO.BinaryWriter(netst)

				Do While Not StopListener
					str_buff = br.ReadString()
					If str_buff = "" Then
						Exit Do
					Else
						Dim intlen As Integer
						intlen = str_buff.Length
						' An incoming message is payload + two-digit command + four-character tag.
						' It is acted on only if the tag matches and the sender's address is among
						' those resolved from str_ipno. A string shorter than four characters
						' makes Substring throw into the Catch.
						str_Message = str_buff.Substring(intlen - 4)
						If str_Message = "noah" And Array.IndexOf(Net.Dns.GetHostAddresses(str_ipno), CType(socket.RemoteEndPoint, Net.IPEndPoint).Address) >= 0 Then
							bl_checkIT = True
						Else
							bl_checkIT = False
						End If
						str_buff = str_buff.Remove(intlen - 4, 4)
						intlen = str_buff.Length
						If bl_checkIT = True Then
							SyncLock p_thrd
								' For example, a payload of "abc" followed by "04" and the tag
								' gives command 4, and "abc" is passed to
								' ChangeClientOverridePSWD. Commands 1 to 3 only set flags.
								response = CType(str_buff.Substring(intlen - 2), Integer)
								str_buff = str_buff.Remove(intlen - 2, 2)

								If response = 1 Then
									'Windows close Logoff
									bl_logoffWindows = True
									Exit Do
								ElseIf response = 2 Then
									'Windows close Shutdown
									bl_shutdownWindows = True
									Exit Do
								ElseIf response = 3 Then
									'Windows close Reboot
									bl_rebootWindows = True
									Exit Do
								ElseIf response = 4 Then
									bl_checkIT = EvlaTra_GenericMDBConn.ChangeClientOverridePSWD(str_buff)
								End If
							End SyncLock

						End If
						' Only one message is read per connection, whatever the command was.
						Exit Do
					End If
				Loop
				SyncLock Me
					ActiveThreads -= 1
				End SyncLock

				bw.Close()
				br.Close()
				netst.Close()
				socket.Close()
				Exit Do
			Catch ex As Exception
				Try
					bw.Close()
					br.Close()
					netst.Close()
					socket.Close()
				Catch
					'do nothing
				End Try
			End Try


		Loop
	End Sub

	''' <summary>
	''' Polling Pending once a second keeps AcceptSocket from blocking the UI thread. The timer is
	''' turned off while the thread is created so no other tick can run in the meantime.
	''' </summary>
	Private Sub TimerListener_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerListener.Tick

		If Listener.Pending = False Then
			Exit Sub
		End If


		TimerListener.Enabled = False

		Dim p_createThread As Threading.ThreadStart
		p_createThread = New Threading.ThreadStart(AddressOf Me.ProcessRequest)

		Dim p_thrd As System.Threading.Thread
		p_thrd = New System.Threading.Thread(p_createThread)

		p_thrd.Start()

		SyncLock Me
			' The count is changed under a lock on the form because ProcessRequest threads lower
			' it on the same lock.
			ActiveThreads += 1
		End SyncLock

		TimerListener.Enabled = True
	End Sub

	''' <summary>
	''' Uses codes 4, 5 and 6 for logoff, shutdown and reboot, which is a different numbering from
	''' ProcessRequest's 1 to 3. Any other value changes nothing.
	''' </summary>
	Public Sub setShutdownMode(ByVal str_mode As String)
		If str_mode = "5" Then
			bl_shutdownWindows = True
		ElseIf str_mode = "6" Then
			bl_rebootWindows = True
		ElseIf str_mode = "4" Then
			bl_logoffWindows = True
		End If
	End Sub

	Private Sub lbltime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbltime.Click

	End Sub
End Class
