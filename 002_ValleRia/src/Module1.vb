''' <summary>
''' Holds the globals the forms share: the server address and port, session flags, the pay after use
''' price table and the settings database connection. getServerIPandPortNo fills the connection
''' group from ClsMDBConn.getClientData. Until it runs, str_ipno is Nothing and int_portNo is 0. The
''' user32 declarations and GetWindowTitle read window titles and handles, and GetObject forwards to
''' Interaction.GetObject.
''' </summary>
Module Module1

    'Connection to the cafe server, read from tblClientSettings.
    Public str_ipno As String
    Public int_portNo As Integer
    Public int_closeApplications As Integer

    'Session state shared by the forms.
    Public g_username As String
    Public g_newtime As Double
    Public bl_AcceptDisclaimer As Boolean
    Public bl_bandwidthsplash As Boolean

    'Price table that the server sends with a pay after use login.
    Public str_Pricestructuretype As String
    Public dbl_firstMin As Double
    Public dbl_firstCost As Double
    Public dbl_fixedratecost As Double
    Public dbl_fixedratemin As Double
    Public dbldiscountSec As Double
    Public gdbl_r1A, gdbl_r1B, gdbl_r2A, gdbl_r2B, gdbl_r3A, gdbl_r3B As Double
    Public gdbl_r4A, gdbl_r4B, gdbl_r5A, gdbl_r5B, gdbl_r6A, gdbl_r6B As Double
    Public g_optBFixedCost As Double
    Public g_optBfixedMin As Double
    Public g_optBDiscountSeconds As Double
    Public g_str_currency As String
    Public g_AllowedfreedownloadMB As Double
    Public g_AllowedfreedownloadBlockMin As Double
    Public g_PenaltyChargeforExceeding As Double

    'The settings database, opened and closed by ClsMDBConn.
    Public MyOleDbConnection1 As New OleDb.OleDbConnection
    Public MydataAdapter As OleDb.OleDbDataAdapter

    ''' <summary>
    ''' These bind the ANSI ("A") forms of the user32 functions, so string arguments are marshalled
    ''' as single-byte text.
    ''' </summary>
    Public Declare Function FindWindow Lib "user32" Alias "FindWindowA" (<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpClassName As String, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpWindowName As String) As Integer
    Public Declare Function GetForegroundWindow Lib "user32" () As Integer
    Public Declare Function GetWindowText Lib "user32" Alias "GetWindowTextA" (ByVal hwnd As Integer, ByVal lpString As String, ByVal cch As Integer) As Integer
    Public Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Public Declare Function IsWindowEnabled Lib "user32" (ByVal hwnd As Integer) As Integer
    Public Declare Function IsWindowVisible Lib "user32" (ByVal hwnd As Integer) As Integer

    ''' <summary>
    ''' GetWindowText copies the title into the 255-space buffer and returns how many characters it
    ''' wrote, so Left cuts off the padding. A window without a title gives 0 and so an empty
    ''' string, and a longer title is cut short.
    ''' </summary>
    Public Function GetWindowTitle(ByVal hwnd As Integer) As String
        Dim buffer As String = Space(255)
        Dim length As Integer = GetWindowText(hwnd, buffer, Len(buffer))
        Return Left(buffer, length)
    End Function

    ''' <summary>
    ''' Index 1 holds the address, 2 the port and 5 the close-applications value. Val turns text
    ''' that is not a number into 0, so "5000" gives 5000 but an empty field gives 0.
    ''' </summary>
    Public Sub getServerIPandPortNo()
        Dim oClientData As New ClsMDBConn
        Dim astr As Array = oClientData.getClientData
        str_ipno = astr(1)
        int_portNo = Val(astr(2))
        int_closeApplications = Val(astr(5))
    End Sub

    ''' <summary>
    ''' The call must be qualified, because an unqualified GetObject inside this module would
    ''' resolve to this function and call itself without end.
    ''' </summary>
    Public Function GetObject(ByVal PathName As String, ByVal [Class] As String) As Object
        Return Interaction.GetObject(PathName, [Class])
    End Function

End Module
