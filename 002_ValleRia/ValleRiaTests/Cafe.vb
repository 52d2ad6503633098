''' <summary>
''' What answers on the settings' port: the cafe server stand-in with the accounts of accounts.txt,
''' or a listener of the tests' own that gives every request the same reply, at once or after a wait.
''' </summary>
Module Cafe

    Private server As CafeServer.Server
    Private own As TcpListener

    Public Function Serve(Optional ByVal thisPcKnown As Boolean = True) As CafeServer.Server
        Quiet()
        Dim accounts As String = Path.Combine(Application.StartupPath, "served.txt")
        File.WriteAllText(accounts, File.ReadAllText(Path.Combine(Application.StartupPath, "accounts.txt")) & If(thisPcKnown, "pc " & SystemInformation.ComputerName, ""))
        server = New CafeServer.Server(accounts, ValleRia.Module1.int_portNo)
        Return server
    End Function

    Public Sub Reply(ByVal answer As String, Optional ByVal afterSeconds As Integer = 0)
        Quiet()
        own = New TcpListener(IPAddress.Any, ValleRia.Module1.int_portNo)
        own.Start()
        Dim listener As TcpListener = own
        Dim answering As New Thread(Sub()
                                        Try
                                            Do
                                                Using client As TcpClient = listener.AcceptTcpClient()
                                                    Dim reader As New BinaryReader(client.GetStream())
                                                    reader.ReadString()
                                                    Thread.Sleep(afterSeconds * 1000)
                                                    Dim writer As New BinaryWriter(client.GetStream())
                                                    writer.Write(answer)
                                                End Using
                                            Loop
                                        Catch ex As SocketException
                                        Catch ex As ObjectDisposedException
                                        Catch ex As IOException
                                        End Try
                                    End Sub)
        answering.IsBackground = True
        answering.Start()
    End Sub

    Public Sub Quiet()
        If server IsNot Nothing Then server.Stop()
        If own IsNot Nothing Then own.Stop()
        server = Nothing
        own = Nothing
    End Sub

    ' Sends bytes over TCP from 127.5.0.1, outside this host's first two octets, to the address
    ' that the traffic monitor listens on, in packets that its socket can keep up with.
    Public Sub Download(ByVal bytes As Integer)
        Dim host As IPAddress = Dns.Resolve(Dns.GetHostName()).AddressList.Last()
        Dim listener As New TcpListener(host, 0)
        listener.Start()
        Using client As New TcpClient(New IPEndPoint(IPAddress.Parse("127.5.0.1"), 0))
            client.NoDelay = True
            client.Connect(host, CType(listener.LocalEndpoint, IPEndPoint).Port)
            Using receiver As TcpClient = listener.AcceptTcpClient()
                Dim packet(9999) As Byte
                For sent As Integer = 0 To bytes - 1 Step packet.Length
                    client.GetStream().Write(packet, 0, Math.Min(packet.Length, bytes - sent))
                    receiver.GetStream().Read(packet, 0, packet.Length)
                    Thread.Sleep(1)
                Next
            End Using
        End Using
        listener.Stop()
    End Sub

End Module
