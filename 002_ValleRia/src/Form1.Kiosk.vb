' Keeps a locked-down desktop by reading the foreground window's title, closing windows whose
' titles are on fixed lists, and posting close messages to every enabled, visible top-level window
' in a gathered title list. Text1 carries the title between steps: the title checks write the
' current title into it, and CloseForegroundWindow looks the window up again by that same text, so
' Text1 must be set before any close call. refillWindowTitles fills the windowTitles array and
' int_Repeatcounter, which CloseallOpenWindows and CloseallOpenWindowsB then read, refilling and
' recursing a bounded number of times. The rest handles registry writes, admin login, the admin
' settings boxes and the return to the cover screen, driven by form-level fields such as strmode
' and bl_tempauthorisation.
Option Strict Off
Option Explicit On
Imports System.Security.Permissions
Imports Microsoft.Win32
Imports System.Windows.Forms.Form
Imports System.Management

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the title of the window that has focus and closes it when it matches a blocked title.
    ''' When bandwidth limiting is on, it also shows data warnings and closes browser or download
    ''' windows once no data is left. Every exception is swallowed, so a failure in any step
    ''' silently ends the pass.
    ''' </summary>
    Public Sub Closeunwantedwindows()
        Try
            ' Lets queued window messages be processed before the title is read.
            Application.DoEvents()
            Dim Title As String
            Dim hWin As String
            ' The buffer is pre-filled with 255 spaces, and its length is passed to GetWindowText
            ' as the size limit.
            hWin = Space(255)
            ' lWindowHWnd is a form-level field, so the last foreground handle stays readable
            ' after this returns.
            lWindowHWnd = GetForegroundWindow()

            GetWindowText(lWindowHWnd, hWin, Len(hWin))
            Title = Trim(hWin)
            ' Text1 must hold the title before any close call, because CloseForegroundWindow finds
            ' the window by Text1.Text rather than by lWindowHWnd. For example, if the focused
            ' window is titled "Control Panel", the close lookup searches for a top-level window
            ' with exactly that title.
            Text1.Text = Title

            ' Matches are exact and case-sensitive, and the first matching branch wins. Most
            ' branches apply only while bl_tempauthorisation is False, so a temporary
            ' authorisation leaves these tools open.
            If Text1.Text = "Windows Task Manager" And bl_tempauthorisation = False Then
                CloseForegroundWindow()
            ElseIf Text1.Text = "Task Manager" And bl_tempauthorisation = False Then
                ' This title is handled by killing every Taskmgr process instead of posting a
                ' close message, while the older title just above goes through
                ' CloseForegroundWindow.
                CloseTaskmanager()
            ElseIf Text1.Text = "Cortana" And strmode = "Coverscreen" Then
                ' This branch ignores bl_tempauthorisation and closes the window only while
                ' strmode is "Coverscreen".
                CloseForegroundWindow()
            ElseIf Text1.Text = "Close Program" And bl_tempauthorisation = False Then
                CloseForegroundWindow()
            ElseIf Text1.Text = "Control Panel" And bl_tempauthorisation = False Then
                CloseForegroundWindow()
            ElseIf Text1.Text = "Date/Time Properties" Or Text1.Text = "Date and Time Properties" Then
                ' There is no bl_tempauthorisation test here, so both date-and-time dialog titles
                ' are closed even while an admin is authorised.
                CloseForegroundWindow()
            ElseIf Text1.Text = "Registry Editor" And bl_tempauthorisation = False Then
                CloseForegroundWindow()
            ElseIf Text1.Text = "My Network Places" And bl_tempauthorisation = False Then
                CloseForegroundWindow()
            ElseIf Text1.Text = "Workgroup" And bl_tempauthorisation = False Then
                CloseForegroundWindow()
            ElseIf Text1.Text = "Internet Properties" And bl_tempauthorisation = False Then
                CloseForegroundWindow()
            ElseIf Text1.Text = "Display Properties" And bl_tempauthorisation = False Then
                CloseForegroundWindow()
            ElseIf Text1.Text = "ValleRia" And bl_tempauthorisation = False Then
                CloseForegroundWindow()
            ElseIf Text1.Text = "Network and Sharing Center" And bl_tempauthorisation = False Then
                CloseForegroundWindow()
            ElseIf Text1.Text = "Computer Management" And bl_tempauthorisation = False Then
                CloseForegroundWindow()
            ElseIf Text1.Text = "ValleRia Deluxe" And bl_tempauthorisation = False Then
                CloseForegroundWindow()
            ElseIf Text1.Text = "System Properties" And bl_tempauthorisation = False Then
                CloseForegroundWindow()
            End If

            'if bandwidth is restricted and the remaining data is running low then show the data remaining window
            If int_limitbandwidth = 1 And newMB >= 4000000 And newMB <= 5000000 And bl_warnaboutMB = True And strmode <> "Coverscreen" And strmode <> "Clientadmin" Then
                ' The warning needs int_limitbandwidth = 1 and newMB between 4000000 and 5000000
                ' inclusive, so 4500000 triggers it and 3999999 does not; Coverscreen and
                ' Clientadmin modes never show it. The flag is cleared first so the form appears
                ' once, until other code sets bl_warnaboutMB back to True.
                bl_warnaboutMB = False
                Dim newform As frmSplashMBWarning
                newform = New frmSplashMBWarning
                newform.Show()
            End If
            'if bandwidth is restricted and there is no remaining capacity then close the current window if it is a browser window
            If newMB <= 0 And int_limitbandwidth = 1 Then
                ' These are separate Ifs, not ElseIf, but no suffix in the list is itself a suffix
                ' of another, so at most one of them matches a given title. For example, a title
                ' ending in "Completed" does not also end in "Complete".
                Try
                    ' On a match, a new out-of-data splash appears only while bl_bandwidthsplash
                    ' is False, and the window is closed whether or not the splash was shown.
                    If (Text1.Text.EndsWith("Opera")) Then
                        If bl_bandwidthsplash = False Then
                            Dim newform1 As frmsplashbandwidth
                            newform1 = New frmsplashbandwidth
                            newform1.Show()
                        End If
                        CloseForegroundWindow()
                    End If

                    If Text1.Text.EndsWith("Complete") Then
                        If bl_bandwidthsplash = False Then
                            Dim newform1 As frmsplashbandwidth
                            newform1 = New frmsplashbandwidth
                            newform1.Show()
                        End If
                        CloseForegroundWindow()
                    End If

                    If Text1.Text.EndsWith("Completed") Then
                        If bl_bandwidthsplash = False Then
                            Dim newform1 As frmsplashbandwidth
                            newform1 = New frmsplashbandwidth
                            newform1.Show()
                        End If
                        CloseForegroundWindow()
                    End If

                    If Text1.Text.EndsWith("Downloads") Then
                        If bl_bandwidthsplash = False Then
                            Dim newform1 As frmsplashbandwidth
                            newform1 = New frmsplashbandwidth
                            newform1.Show()
                        End If
                        CloseForegroundWindow()
                    End If

                    If Text1.Text.EndsWith("File Download") Then
                        If bl_bandwidthsplash = False Then
                            Dim newform1 As frmsplashbandwidth
                            newform1 = New frmsplashbandwidth
                            newform1.Show()
                        End If
                        CloseForegroundWindow()
                    End If

                    If Text1.Text.EndsWith("Mozilla Firefox") Then
                        If bl_bandwidthsplash = False Then
                            Dim newform1 As frmsplashbandwidth
                            newform1 = New frmsplashbandwidth
                            newform1.Show()
                        End If
                        CloseForegroundWindow()
                    End If
                    If Text1.Text.EndsWith("Google Chrome") Then
                        If bl_bandwidthsplash = False Then
                            Dim newform1 As frmsplashbandwidth
                            newform1 = New frmsplashbandwidth
                            newform1.Show()
                        End If
                        CloseForegroundWindow()
                    End If
                    If Text1.Text.EndsWith("provided by Dell") Then
                        If bl_bandwidthsplash = False Then
                            Dim newform1 As frmsplashbandwidth
                            newform1 = New frmsplashbandwidth
                            newform1.Show()
                        End If
                        CloseForegroundWindow()
                    End If

                    If Text1.Text.EndsWith("Microsoft Internet Explorer") Then
                        If bl_bandwidthsplash = False Then
                            Dim newform1 As frmsplashbandwidth
                            newform1 = New frmsplashbandwidth
                            newform1.Show()
                        End If
                        CloseForegroundWindow()
                    End If
                    If Text1.Text.EndsWith("Windows Internet Explorer") Then
                        If bl_bandwidthsplash = False Then
                            Dim newform1 As frmsplashbandwidth
                            newform1 = New frmsplashbandwidth
                            newform1.Show()
                        End If
                        CloseForegroundWindow()
                    End If
                Catch
                End Try
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same foreground-title check with a shorter blocked list and no Task Manager process
    ''' kill. Its out-of-data branch depends on strmode being "Contractor", compared
    ''' case-insensitively, rather than on int_limitbandwidth, and it has no low-data warning.
    ''' </summary>
    Public Sub CloseunwantedwindowsOLD()
        Try
            Application.DoEvents()

            Dim Title As String
            Dim hWin As String

            hWin = Space(255)
            lWindowHWnd = GetForegroundWindow()

            GetWindowText(lWindowHWnd, hWin, Len(hWin))
            Title = Trim(hWin)
            Text1.Text = Title

            If Text1.Text = "Windows Task Manager" And bl_tempauthorisation = False Then
                CloseForegroundWindow()
            ElseIf Text1.Text = "Close Program" And bl_tempauthorisation = False Then
                CloseForegroundWindow()
            ElseIf Text1.Text = "Control Panel" And bl_tempauthorisation = False Then
                CloseForegroundWindow()
            ElseIf Text1.Text = "Date/Time Properties" Or Text1.Text = "Date and Time Properties" Then
                CloseForegroundWindow()
            ElseIf Text1.Text = "Registry Editor" And bl_tempauthorisation = False Then
                CloseForegroundWindow()
            ElseIf Text1.Text = "My Network Places" And bl_tempauthorisation = False Then
                CloseForegroundWindow()
            ElseIf Text1.Text = "Workgroup" And bl_tempauthorisation = False Then
                CloseForegroundWindow()
            ElseIf Text1.Text = "Internet Properties" And bl_tempauthorisation = False Then
                CloseForegroundWindow()
            ElseIf Text1.Text = "Display Properties" And bl_tempauthorisation = False Then
                CloseForegroundWindow()
            ElseIf Text1.Text = "ValleRia" And bl_tempauthorisation = False Then
                CloseForegroundWindow()
            ElseIf Text1.Text = "ValleRia Deluxe" And bl_tempauthorisation = False Then
                CloseForegroundWindow()
            ElseIf Text1.Text = "System Properties" And bl_tempauthorisation = False Then
                CloseForegroundWindow()
            End If

            'if there is no remaining capacity then close the current window if it is a browser window
            If newMB <= 0 And UCase(strmode) = UCase("Contractor") Then
                ' The suffixes are checked in a fixed order. Each match shows the splash when
                ' bl_bandwidthsplash is False and then closes the window found by Text1's title.
                Try

                    If (Text1.Text.EndsWith("Internet Explorer")) Then
                        If bl_bandwidthsplash = False Then
                            Dim newform1 As frmsplashbandwidth
                            newform1 = New frmsplashbandwidth
                            newform1.Show()
                        End If
                        CloseForegroundWindow()
                    End If
                    If (Text1.Text.EndsWith("Mozilla Firefox")) Then
                        If bl_bandwidthsplash = False Then
                            Dim newform1 As frmsplashbandwidth
                            newform1 = New frmsplashbandwidth
                            newform1.Show()
                        End If
                        CloseForegroundWindow()
                    End If
                    If (Text1.Text.EndsWith("Opera")) Then
                        If bl_bandwidthsplash = False Then
                            Dim newform1 As frmsplashbandwidth
                            newform1 = New frmsplashbandwidth
                            newform1.Show()
                        End If
                        CloseForegroundWindow()
                    End If
                    If (Text1.Text.EndsWith("Google Chrome")) Then
                        If bl_bandwidthsplash = False Then
                            Dim newform1 As frmsplashbandwidth
                            newform1 = New frmsplashbandwidth
                            newform1.Show()
                        End If
                        CloseForegroundWindow()
                    End If
                    If (Text1.Text.EndsWith("Completed")) Then
                        If bl_bandwidthsplash = False Then
                            Dim newform1 As frmsplashbandwidth
                            newform1 = New frmsplashbandwidth
                            newform1.Show()
                        End If
                        CloseForegroundWindow()
                    End If
                    If (Text1.Text.EndsWith("File Download")) Then
                        If bl_bandwidthsplash = False Then
                            Dim newform1 As frmsplashbandwidth
                            newform1 = New frmsplashbandwidth
                            newform1.Show()
                        End If
                        CloseForegroundWindow()
                    End If

                    If (Text1.Text.EndsWith("Downloads")) Then
                        If bl_bandwidthsplash = False Then
                            Dim newform1 As frmsplashbandwidth
                            newform1 = New frmsplashbandwidth
                            newform1.Show()
                        End If
                        CloseForegroundWindow()
                    End If
                    If (Text1.Text.EndsWith("Complete")) Then
                        If bl_bandwidthsplash = False Then
                            Dim newform1 As frmsplashbandwidth
                            newform1 = New frmsplashbandwidth
                            newform1.Show()
                        End If
                        CloseForegroundWindow()
                    End If
                Catch
                End Try
            End If

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Looks up a top-level window of any class by the exact text in Text1 and posts message
    ''' &amp;H10, WM_CLOSE in the Win32 API. The window is asked to close rather than forced, and
    ''' the post returns without waiting. If several windows share the title, FindWindow returns one
    ''' of them, which need not be the foreground window.
    ''' </summary>
    Public Sub CloseForegroundWindow()
        Dim Dummy As Integer

        Try
            Dummy = FindWindow(vbNullString, Text1.Text)
            PostMessage(Dummy, &H10, 0, 0)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Kills every running process named Taskmgr; GetProcessesByName takes the name without the
    ''' .exe extension. An exception, such as access denied, ends the loop, so any later instances
    ''' keep running.
    ''' </summary>
    Public Sub CloseTaskmanager()
        Dim mProc() As Process
        Dim proc As Process
        Dim ex As Exception
        Try
            mProc = Process.GetProcessesByName("Taskmgr")

            For Each proc In mProc
                proc.Kill()
            Next
        Catch ex
        End Try
    End Sub

    ''' <summary>
    ''' Posts close messages to each title gathered by refillWindowTitles, then refills and recurses
    ''' while repeated titles keep appearing. refillWindowTitles must have run before the first
    ''' call.
    ''' </summary>
    Public Sub CloseallOpenWindows()
        Dim Dummy As Integer
        Dim i As Integer
        Dim ret As Integer
        Dim ss As String

        Try
            ' Clamped so the count of repeated titles from refillWindowTitles never gives more than
            ' eight further passes.
            If int_Repeatcounter > 9 Then int_Repeatcounter = 9
            ' Example: a count of 12 from the last refill is cut to 9 and then becomes 8, so the
            ' recursion test below still passes; a count of 1 becomes 0 and stops recursion.
            int_Repeatcounter = int_Repeatcounter - 1
            ' If windowTitles was never filled, this throws and the outer Catch returns with nothing
            ' closed.
            Dim arrayLength As Integer = windowTitles.Length
            If arrayLength > 0 Then
                ' Starts at 1 because refillWindowTitles stores titles from index 1; index 0 is
                ' never set.
                For i = 1 To arrayLength - 1
                    ss = windowTitles.GetValue(i)
                    ' The lookup is repeated because a saved title may belong to a window that has
                    ' already closed. A zero handle means none is left, and the entry is skipped.
                    Dummy = FindWindow(vbNullString, ss)

                    ' The Or group is False only when the title is exactly "Start", because every
                    ' other term names a title that already differs from "Start". So every found
                    ' window except one titled "Start" is handled.
                    If Dummy <> 0 AndAlso (ss <> "Start" Or ss = "Windows Sidebar" Or ss = "Slide Show" Or ss = "Feed Healines" Or ss = "Clock" Or ss = "AppBar Bullet") Then
                        Try
                            ' Substring throws for titles shorter than the prefix being tested,
                            ' and the Catch then posts both messages, so short titles are still
                            ' closed. Example: "Clock" passes both five-character checks, throws
                            ' at the seven-character check, and is closed in the Catch.
                            If UCase(ss.Substring(0, 5)) = UCase("Yahoo") Then
                                ret = PostMessage(Dummy, &H10, 0, 0)
                                GoTo nexti
                            End If
                            If UCase(ss.Substring(0, 5)) = UCase("Adobe") Then
                                ret = PostMessage(Dummy, &H10, 0, 0)
                                GoTo nexti
                            End If
                            ' Titles with the first two prefixes get only &H10, while titles with
                            ' this third prefix are left open and receive no message.
                            If UCase(ss.Substring(0, 7)) = UCase("EVLATRA") Then
                                GoTo nexti
                            End If

                            ' &H12 is WM_QUIT, which ends the receiving thread's message loop when
                            ' retrieved, and &H10 is WM_CLOSE.
                            ret = PostMessage(Dummy, &H12, 0, 0)
                            ret = PostMessage(Dummy, &H10, 0, 0)
                        Catch
                            ret = PostMessage(Dummy, &H12, 0, 0)
                            ret = PostMessage(Dummy, &H10, 0, 0)
                        End Try

                    End If
                    'close windows that do not start with the string EvlaTra

nexti:
                Next i
            End If
            ' refillWindowTitles resets int_Repeatcounter to a fresh count of repeated titles, so
            ' recursion continues only while repeats are still seen. int_RecursionCounter is only
            ' ever increased here, so at most six extra passes run over the form's lifetime.
            If int_Repeatcounter > 0 And int_RecursionCounter < 6 Then
                ' The refill must run before the recursive call, because that call reads
                ' windowTitles and int_Repeatcounter as the refill leaves them.
                int_RecursionCounter = 1 + int_RecursionCounter
                refillWindowTitles()
                CloseallOpenWindows()

            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same close pass as CloseallOpenWindows, with no title prefix left open; only the
    ''' two five-character prefixes get the single &amp;H10 message. It shares that routine's
    ''' counters and title array, so recursion done by either routine counts toward the same limit
    ''' of six.
    ''' </summary>
    Public Sub CloseallOpenWindowsB()
        Dim Dummy As Integer
        Dim i As Integer
        Dim ret As Integer
        Dim ss As String

        Try
            If int_Repeatcounter > 9 Then int_Repeatcounter = 9
            int_Repeatcounter = int_Repeatcounter - 1

            Dim arrayLength As Integer = windowTitles.Length
            If arrayLength > 0 Then
                For i = 1 To arrayLength - 1
                    ss = windowTitles.GetValue(i)
                    Dummy = FindWindow(vbNullString, ss)

                    ' The title group is tested before the handle here, but the outcome is the
                    ' same: a title is skipped only when it is "Start" or no window has it.
                    If (ss <> "Start" Or ss = "Windows Sidebar" Or ss = "Slide Show" Or ss = "Feed Healines" Or ss = "Clock" Or ss = "AppBar Bullet") AndAlso Dummy <> 0 Then
                        Try
                            If UCase(ss.Substring(0, 5)) = UCase("Yahoo") Then
                                ret = PostMessage(Dummy, &H10, 0, 0)
                                GoTo nexti
                            End If
                            If UCase(ss.Substring(0, 5)) = UCase("Adobe") Then
                                ret = PostMessage(Dummy, &H10, 0, 0)
                                GoTo nexti
                            End If
                            ret = PostMessage(Dummy, &H12, 0, 0)
                            ret = PostMessage(Dummy, &H10, 0, 0)
                        Catch
                            ret = PostMessage(Dummy, &H12, 0, 0)
                            ret = PostMessage(Dummy, &H10, 0, 0)
                        End Try
                    End If
nexti:
                Next i
            End If
            ' The same repeat and recursion limits apply as in CloseallOpenWindows, read from the
            ' shared counters.
            If int_Repeatcounter > 0 And int_RecursionCounter < 6 Then
                int_RecursionCounter = 1 + int_RecursionCounter
                refillWindowTitles()
                CloseallOpenWindowsB()

            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds windowTitles from GetWindowTitle(1) through GetWindowTitle(10000). It keeps only
    ''' titles that FindWindow resolves to an enabled, visible window other than this form and other
    ''' than "Program Manager", and it counts consecutive equal titles.
    ''' </summary>
    Public Sub refillWindowTitles()
        Dim PrevTitle As String
        Dim Title As String
        Dim Dummy As Integer
        Dim hwnd As Integer
        Dim int_Index As Integer

        Dim i As Integer

        Try

            ' The repeat count restarts on every refill, so it reflects only this scan.
            int_Repeatcounter = 0
            Application.DoEvents()

            For i = 1 To 10000


                Title = GetWindowTitle(i)
                ' Counts consecutive identical titles; CloseallOpenWindows uses the count to
                ' decide whether to repeat.
                If Title = PrevTitle Then
                    ' PrevTitle starts as Nothing, which VB treats as equal to an empty string, so
                    ' an empty first title also counts as a repeat.
                    int_Repeatcounter = 1 + int_Repeatcounter
                End If

                PrevTitle = Title

                Dummy = FindWindow(vbNullString, Title)
                hwnd = Me.Handle.ToInt32()
                ' In VB, Title <> Nothing is False for an empty string, so untitled windows are
                ' excluded as well as missing ones. Dummy <> hwnd leaves out any title that
                ' resolves to this form's own window.
                If Dummy <> 0 And Title <> Nothing And Dummy <> hwnd And Title <> "Program Manager" Then
                    ' With Option Strict Off, False compares as 0, so only disabled windows land
                    ' here, and this branch adds nothing. Enabled windows reach the Else branch,
                    ' where both checks require the value 1.
                    If IsWindowEnabled(Dummy) = False Then
                        If IsWindowVisible(Dummy) <> 0 Then
                            If IsWindowVisible(Dummy) = 1 Then
                            End If

                        End If
                    Else
                        If IsWindowEnabled(Dummy) = 1 Then
                            If IsWindowVisible(Dummy) <> 0 Then
                                If IsWindowVisible(Dummy) = 1 Then
                                    ' int_Index restarts at 0 on each call, so titles fill from
                                    ' slot 1 and slot 0 is never written. ReDim Preserve sizes the
                                    ' array to the last index, which drops entries left over from
                                    ' a longer earlier list. If no window qualifies, no ReDim runs
                                    ' and the previous list stays. The same title can be stored
                                    ' more than once.
                                    int_Index = 1 + int_Index
                                    ReDim Preserve windowTitles(int_Index)
                                    windowTitles.SetValue(Title, int_Index)

                                End If
                            End If


                        End If

                    End If
                End If
            Next i
            Application.DoEvents()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Writes one value under a hive and subkey, creating the subkey when it is missing, and
    ''' returns True on success. Any exception, including denied access or an unmapped hive, returns
    ''' False.
    ''' </summary>
    Public Function WriteToRegistry(ByVal ParentKeyHive As RegistryHive, ByVal SubKeyName As String, ByVal ValueName As String, ByVal Value As Object) As Boolean
        Try
            Dim ParentKey As RegistryKey

            ' A hive value outside these cases leaves ParentKey as Nothing; the OpenSubKey call
            ' then throws, and the function returns False.
            Select Case ParentKeyHive
                Case RegistryHive.ClassesRoot
                    ParentKey = Registry.ClassesRoot
                Case RegistryHive.CurrentConfig
                    ParentKey = Registry.CurrentConfig
                Case RegistryHive.CurrentUser
                    ParentKey = Registry.CurrentUser
                Case RegistryHive.DynData
                    ParentKey = Registry.DynData
                Case RegistryHive.LocalMachine
                    ParentKey = Registry.LocalMachine
                Case RegistryHive.PerformanceData
                    ParentKey = Registry.PerformanceData
                Case RegistryHive.Users
                    ParentKey = Registry.Users
            End Select

            ' The subkey is opened writable (second argument True), because the SetValue call
            ' below needs write access.
            Dim m_SubKey As RegistryKey = ParentKey.OpenSubKey(SubKeyName, True)

            If m_SubKey Is Nothing Then
                ' SubKey does not exist. This may happen the first time the Key is created
                ' In that case we can create the SubKey
                m_SubKey = ParentKey.CreateSubKey(SubKeyName)
            End If

            ' SetValue picks the registry type from the runtime type of Value: for example, an
            ' Integer is stored as a DWORD and a String as a string value.
            m_SubKey.SetValue(ValueName, Value)
            m_SubKey.Close()

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Only assigns strmode, which is read by both foreground-title checks and by
    ''' Returntologinscreen.
    ''' </summary>
    Public Sub setMode(ByVal str_Mode As String)
        Try
            strmode = str_Mode
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Checks the trimmed text of txtBottom with Logintempadmin. On success, the same trimmed text
    ''' is kept in strOldPassword and setClientAdmin is called. On failure, a message is shown,
    ''' TimerDeletefeedback is enabled, and focus returns to the box for another try.
    ''' </summary>
    Public Sub logonadmin()
        Try
            Dim mydbconn1 As ClsMDBConn
            mydbconn1 = New ClsMDBConn
            Dim bl_result As Boolean
            bl_result = mydbconn1.Logintempadmin(Trim(txtBottom.Text))
            If bl_result = True Then
                strOldPassword = Trim(txtBottom.Text)
                setClientAdmin()
                Exit Sub
            Else
                lblfeedback.Text = "Wrong password!"
                TimerDeletefeedback.Enabled = True
                txtBottom.Focus()

            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Dispose releases the form, and End then stops the whole process at once, so no further code
    ''' or closing events run.
    ''' </summary>
    Private Sub btnCloseCompletely_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseCompletely.Click
        Try

            Me.Dispose()
            End
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Fills the admin boxes by position from the array returned by getClientData. Index 0 goes to
    ''' the three password boxes, 1 to the server name, 2 to the port, 3 and 4 to the X and Y boxes,
    ''' 5 to the close-programs check box and 6 to the left option button text.
    ''' </summary>
    Public Sub FillClientAdminBoxes()
        Try

            Dim mydbconn1 As ClsMDBConn
            mydbconn1 = New ClsMDBConn
            Dim myarray As Array
            myarray = mydbconn1.getClientData
            ' If the array is shorter than expected, the first missing index throws and the Catch
            ' ends filling, leaving later boxes and lblPCName unchanged.
            txtPSWDadmin.Text = myarray(0)
            txtpSWDAdminConfirm.Text = myarray(0)
            txtOldPswd.Text = myarray(0)
            txtServerName.Text = myarray(1)
            txtPortNo.Text = myarray(2)
            txtX.Text = myarray(3)
            txtY.Text = myarray(4)
            txtleftsideoptionbuttontext.Text = myarray(6)

            ' Val reads a leading number, so "1" checks the box and any other value, including an
            ' empty string (which gives 0), clears it.
            If Val(myarray(5)) = 1 Then chkCloseprogms.Checked = True Else chkCloseprogms.Checked = False

            lblPCName.Text = SystemInformation.ComputerName
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the feedback first keeps a stale "Wrong password!" message from showing on the
    ''' login screen.
    ''' </summary>
    Private Sub btnReturntologin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReturntologin.Click
        Try
            lblfeedback.Text = ""
            Returntologinscreen()

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Switches to the cover screen. Unless the previous mode was client admin, it also closes
    ''' windows and applies the cover screen again so it ends up on top.
    ''' </summary>
    Public Sub Returntologinscreen()
        Try

            ' The previous mode must be saved here because setMode overwrites strmode on the next
            ' line. For example, coming from "Clientadmin" skips closeAllWindowsRoutine, while
            ' coming from any other mode runs it.
            Dim strConfirm As String = strmode
            setMode("Coverscreen")
            SetCoverscreen()
            ' Rdowillpayafter is checked again each time the cover screen is restored.
            Rdowillpayafter.Checked = True

            'Set topmost window to coverscreen after closing any administrator windows
            If strConfirm <> "Clientadmin" Then
                closeAllWindowsRoutine()
                SetCoverscreen()
            End If
        Catch
        End Try
    End Sub
End Class
