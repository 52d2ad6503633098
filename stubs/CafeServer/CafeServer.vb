' Stand-in for the cafe's server, which is not part of this repository. It answers ValleRia's
' messages (one string each: fields, a two-digit code, then "dzin") from the accounts in a text
' file (accounts.txt), keeps what the clients report, and takes the operator's commands on its
' standard input.

Public Class Server

    Private Class PayAfterAccount
        Public Prices As String
        Public Seconds, Bytes, BlackPrints, ColourPrints As String
    End Class

    Private Class ContractAccount
        Public Password As String
        Public Seconds, Bytes, LimitFlag As String
    End Class

    Private ReadOnly payAfter As New Dictionary(Of String, PayAfterAccount)
    Private ReadOnly contracts As New Dictionary(Of String, ContractAccount)
    Private ReadOnly pcs As New Dictionary(Of String, IPAddress)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly addTime As New Dictionary(Of String, Double())
    Private ReadOnly logoff As New HashSet(Of String)
    Private ReadOnly listener As TcpListener
    Private ReadOnly port As Integer

    Public Sub New(ByVal accountsFile As String, ByVal port As Integer)
        Me.port = port
        For Each line As String In File.ReadAllLines(accountsFile)
            Dim f() As String = line.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            If f.Length = 0 OrElse f(0).StartsWith("#") Then Continue For
            Select Case f(0)
                Case "payafter"
                    payAfter(f(1)) = New PayAfterAccount With {.Prices = String.Join(",", f, 2, f.Length - 2), .Seconds = "0", .Bytes = "0", .BlackPrints = "0", .ColourPrints = "0"}
                Case "contract"
                    contracts(f(1)) = New ContractAccount With {.Password = f(2), .Seconds = f(3), .Bytes = f(4), .LimitFlag = f(5)}
                Case "pc"
                    pcs(f(1)) = Nothing
            End Select
        Next
        listener = New TcpListener(IPAddress.Any, port)
        listener.Start()
        Dim accepting As New Thread(AddressOf Accept) With {.IsBackground = True}
        accepting.Start()
    End Sub

    Public Sub [Stop]()
        listener.Stop()
    End Sub

    Private Sub Accept()
        Try
            Do
                Dim client As TcpClient = listener.AcceptTcpClient()
                Dim serving As New Thread(Sub() Serve(client)) With {.IsBackground = True}
                serving.Start()
            Loop
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    Private Sub Serve(ByVal client As TcpClient)
        Using client
            Try
                Dim stream As NetworkStream = client.GetStream()
                Dim request As String = New BinaryReader(stream).ReadString()
                Dim reply As String = Nothing
                If request.EndsWith("dzin") Then
                    Dim code As String = request.Substring(request.Length - 6, 2)
                    Dim fields() As String = request.Substring(0, request.Length - 6).Split(","c)
                    SyncLock Me
                        reply = Answer(code, fields, CType(client.Client.RemoteEndPoint, IPEndPoint).Address)
                    End SyncLock
                End If
                Console.WriteLine(request & If(reply Is Nothing, "", " -> " & reply))
                If reply IsNot Nothing Then
                    Dim writer As New BinaryWriter(stream)
                    writer.Write(reply)
                End If
            Catch ex As IOException
            End Try
        End Using
    End Sub

    ' Returns the reply to one request, or Nothing where the client reads none.
    Private Function Answer(ByVal code As String, ByVal f() As String, ByVal from As IPAddress) As String
        Dim debtor As PayAfterAccount = Nothing
        Dim contract As ContractAccount = Nothing
        Select Case code
            Case "05" 'password,pc,
                If Not payAfter.TryGetValue(f(0), debtor) Then Return "NO,"
                If pcs.ContainsKey(f(1)) Then pcs(f(1)) = from
                Return String.Join(",", "YES", debtor.Seconds, debtor.Bytes, debtor.ColourPrints, debtor.BlackPrints, debtor.Prices)
            Case "06", "07" '06: password,pc,... 07: pc,password,... then seconds,bytes,bwpages,colourpages,
                If payAfter.TryGetValue(f(If(code = "06", 0, 1)), debtor) Then
                    debtor.Seconds = f(2) : debtor.Bytes = f(3) : debtor.BlackPrints = f(4) : debtor.ColourPrints = f(5)
                End If
                If code = "07" Then Return Nothing
                Return If(logoff.Remove(f(0)), "LLogoff,LLogoff", "OK,")
            Case "08" 'username,password,pc
                If Not pcs.ContainsKey(f(2)) Then Return "NOPC,"
                If Not contracts.TryGetValue(f(0), contract) OrElse contract.Password <> f(1) Then Return "WRG,"
                If Val(contract.Seconds) <= 0 Then Return "EXP,"
                pcs(f(2)) = from
                Return String.Join(",", "YES", contract.Seconds, contract.Bytes, contract.LimitFlag, "0", "0", "0", "0")
            Case "09", "11" '09: username,pc,... 11: pc,username,... then secondsleft,bytes,0,0,limitflag
                Dim user As String = f(If(code = "09", 0, 1))
                If contracts.TryGetValue(user, contract) Then
                    contract.Seconds = f(2) : contract.Bytes = f(3)
                End If
                If code = "11" Then Return Nothing
                If addTime.ContainsKey(user) Then Return "Addtime," & addTime(user)(0) & "," & addTime(user)(1)
                Return If(logoff.Remove(user), "LLogoff,LLogoff", "OK,")
            Case "10" 'pc,username,limitflag,
                addTime.Remove(f(1))
                Return Nothing
            Case "12" 'username,oldpassword,newpassword
                If Not contracts.TryGetValue(f(0), contract) Then Return "2,"
                If contract.Password <> f(1) Then Return "3,"
                contract.Password = f(2)
                Return "1,"
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' One operator command: addtime user seconds bytes, logoff password-or-username, and
    ''' logoffwindows, shutdown, reboot pc or password pc newpassword, sent to the PC's port + 1.
    ''' </summary>
    Public Function Command(ByVal line As String) As String
        Dim f() As String = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        If f.Length = 0 Then Return ""
        SyncLock Me
            Select Case f(0)
                Case "addtime"
                    If Not contracts.ContainsKey(f(1)) Then Return "No contract " & f(1)
                    Dim added() As Double = If(addTime.ContainsKey(f(1)), addTime(f(1)), New Double() {0, 0})
                    addTime(f(1)) = New Double() {added(0) + Val(f(2)), added(1) + Val(f(3))}
                    Return "The next upload of " & f(1) & " gets Addtime"
                Case "logoff"
                    logoff.Add(f(1))
                    Return "The next upload of " & f(1) & " gets LLogoff"
                Case "logoffwindows", "shutdown", "reboot", "password"
                    Dim address As IPAddress = Nothing
                    If Not pcs.TryGetValue(f(1), address) OrElse address Is Nothing Then Return "No session seen from " & f(1)
                    Dim message As String = If(f(0) = "password", f(2) & "04", "0" & (Array.IndexOf(New String() {"logoffwindows", "shutdown", "reboot"}, f(0)) + 1)) & "noah"
                    Using client As New TcpClient
                        client.Connect(address, port + 1)
                        Dim writer As New BinaryWriter(client.GetStream())
                        writer.Write(message)
                    End Using
                    Return "Sent " & message & " to " & f(1)
            End Select
        End SyncLock
        Return "Commands: addtime user seconds bytes | logoff name | logoffwindows pc | shutdown pc | reboot pc | password pc newpassword"
    End Function

End Class

Module Program

    Sub Main(ByVal args() As String)
        Dim accounts As String = If(args.Length > 0, args(0), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "accounts.txt"))
        Dim port As Integer = If(args.Length > 1, CInt(args(1)), 5000)
        Dim server As New Server(accounts, port)
        Console.WriteLine("Cafe server stand-in on port " & port & " with " & accounts)
        Dim line As String = Console.ReadLine()
        Do While line IsNot Nothing
            Console.WriteLine(server.Command(line))
            line = Console.ReadLine()
        Loop
        Thread.Sleep(Timeout.Infinite)
    End Sub

End Module
