' Sets up the main window of a client that allows only one running copy, registers itself to start
' at logon and opens a TCP listener for incoming connections. The constructor runs in a fixed
' order: take the named mutex, build the controls, write the Run entry, read the server address
' and port, then start the listener one port higher and switch on TimerListener. The fields
' declared here are named for session time, megabytes, printed pages, costs and logoff, shutdown
' or reboot requests, and are class-level state open to every method of Form1.
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.Threading
Imports System.Net.Sockets
Imports System.IO.StreamReader
Imports System.IO.StreamWriter
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Drawing.Printing
Imports System.Management
Imports System.Threading.Thread

Imports System.Globalization.CultureInfo
Imports System.Char

Partial Public Class Form1
    Inherits System.Windows.Forms.Form
    Dim windowTitles() As String
    Dim bl_warnaboutMB As Boolean = True

    Dim strmode As String
    Dim DsessiontimeUpdate As Double
    Dim DinheritedMBfromPrevSession As Double
    Dim DinheritedColorprintfromPrevSession As Double
    Dim DinheritedBlackprintfromPrevSession As Double
    Dim dbl_costMB As Double

    'Threading Mutex lock for this program to stop more than one instance of it from running.
    Dim objMutex As System.Threading.Mutex

    ''' <summary>
    ''' Set and started in New. It stays Nothing if the constructor throws, and it exists but is not
    ''' listening if Start throws.
    ''' </summary>
    Dim Listener As TcpListener
    Dim StopListener As Boolean
    Dim ActiveThreads As Integer
    Dim ThreadIndex As Integer

    Dim bl_tempauthorisation As Boolean = False
    Dim bl_topmost As Boolean = True

    'start client modes
    Dim bl_StartClient As Boolean
    Dim bl_StartClientDebtor As Boolean
    Dim bl_StartClientContract As Boolean

    'variable for displaying total cost as a String.
    Dim strCost As String

    ''' <summary>
    ''' Declared Public, so code outside this class can read and change these time values directly.
    ''' </summary>
    Public newtime As Double
    Public hours As Double
    Public minutes As Double
    Public seconds As Double
    Public hhmmssformat As String
    Public starttime As Date
    Public Dlastnewtime As Double

    Public DTimetosave As Double
    Public strOldPassword As String
    Public bl_logoff As Boolean = True


    Private INT_Colorcount As Integer
    Dim lWindowHWnd As Integer
    Dim int_Repeatcounter As Integer
    Dim int_RecursionCounter As Integer
    Dim bl_logoffdialogue As Boolean = False
    Dim int_ScreensaverWindowHandle As Integer
    ''' <summary>
    ''' Field initializers like this one run right after MyBase.New and before the rest of the
    ''' constructor body, so a TrafficMonitor is created even when the instance check then ends the
    ''' program.
    ''' </summary>
    Dim myPacketListenerClass As New Dorrarix.TrafficMonitor

    '*****************************
    'global variables for bandwidth control.
    Dim int_BWpages As Integer = 0
    Dim int_Colourpages As Integer = 0
    Dim dbl_Cost As Double
    Dim myclsgen As New ClsGen
    Dim dbl_Newbytes As Double
    Dim myminutecounter As Integer
    Dim bl_shutdownWindows As Boolean = False
    Dim bl_rebootWindows As Boolean = False
    Dim bl_logoffWindows As Boolean = False
    Dim newMB As Double
    Dim DsessionMBUpdate As Double
    Dim DlastnewMB As Double
    Dim int_limitbandwidth As Integer
    Dim int_displayconlimit As Integer
    Dim int_displayBndwdthwarningatSec As Integer
    Dim int_forfuture1 As Integer
    Dim int_forfuture2 As Integer
    Dim dbl_Calculatedbandwithcost As Double
    Dim dbl_Amntwrittentoserver As Double
    Dim dbl_MBwrittentoserver As Double
    Dim dbl_MB As Double

#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' The mutex check comes before InitializeComponent, so a second copy exits before it builds
    ''' any controls or writes to the registry.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'establish is this app is already running
        objMutex = New System.Threading.Mutex(False, "ValleRia")
        ' WaitOne with a zero timeout tests the mutex without blocking. It returns False at once
        ' when another process already owns the mutex named ValleRia. The first instance keeps
        ' ownership by keeping the mutex in objMutex.
        If Not objMutex.WaitOne(0, False) Then
            objMutex.Close()
            objMutex = Nothing
            ' After the message is dismissed, End stops the process at once, so no form events or
            ' Dispose run for this second copy.
            MsgBox("Another instance of ValleRia is already running!", MsgBoxStyle.Critical)
            End
        End If

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' This entry under the machine-wide Run key makes Windows start "Run ValleRia.exe" from
        ' the startup folder at logon. The value name ends in a space, and a name without the
        ' space would be a separate entry.
        WriteToRegistry(RegistryHive.LocalMachine, "Software\Microsoft\Windows\CurrentVersion\Run", "RunValleRia ", Application.StartupPath & "\Run ValleRia.exe")

        Try
        Catch localexp As ApplicationException
            MsgBox("EvlaTra won't start. EvlaTra.mdb must be configured correctly!", MsgBoxStyle.Critical)
            MsgBox(localexp.Message)
            End
        End Try

        'Add any initialization after the InitializeComponent() call

        getServerIPandPortNo()

        ' Any exception in this block, such as the port already being in use, is swallowed. The
        ' form still opens, but TimerListener stays off.
        Try
            ' The client listens one port above int_portNo, so a port number of 5000 means this PC
            ' listens on 5001.
            Listener = New TcpListener(int_portNo + 1)
            Listener.Start()
            ' This runs only after Start succeeds, so the timer is never switched on for a
            ' listener that failed to start.
            TimerListener.Enabled = True

        Catch
        End Try

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True when the call comes through Dispose rather than a finalizer. Only then
        ' are the managed components released, and the base class is called either way.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lbltime As System.Windows.Forms.Label
    Friend WithEvents lbltimecost As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents lblbandwithcost As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lbltotalcost As System.Windows.Forms.Label
    Friend WithEvents lblbandwith As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblbandwidth2 As System.Windows.Forms.Label
    Friend WithEvents lblbandwidthlimit2 As System.Windows.Forms.Label
    Friend WithEvents lbltime2 As System.Windows.Forms.Label
    ''' <summary>
    ''' New turns this on only after the listener has started.
    ''' </summary>
    Friend WithEvents TimerListener As System.Windows.Forms.Timer
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
#End Region

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Rdowillpayafter As System.Windows.Forms.RadioButton
    Friend WithEvents lbladvert As System.Windows.Forms.Label
    Friend WithEvents lblfeedback As System.Windows.Forms.Label
    Friend WithEvents lblBottom As System.Windows.Forms.Label
    Friend WithEvents txtBottom As System.Windows.Forms.TextBox
    Friend WithEvents lblTop As System.Windows.Forms.Label
    Friend WithEvents txtTop As System.Windows.Forms.TextBox
    Friend WithEvents RdoHaveContract As System.Windows.Forms.RadioButton
    Friend WithEvents rdopaidalready As System.Windows.Forms.RadioButton
    Friend WithEvents cmdlogon As System.Windows.Forms.Button
    Friend WithEvents cmdMinimize As System.Windows.Forms.Button
    Friend WithEvents cmdLogoff As System.Windows.Forms.Button
    Friend WithEvents Timer400 As System.Windows.Forms.Timer
    Friend WithEvents Text1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxClientAdmin As System.Windows.Forms.GroupBox
    Friend WithEvents txtServerName As System.Windows.Forms.TextBox
    Friend WithEvents txtPortNo As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnReturntologin As System.Windows.Forms.Button
    Friend WithEvents btnCloseCompletely As System.Windows.Forms.Button
    Friend WithEvents lblPCName As System.Windows.Forms.Label
End Class
