// Stand-in for ClassLibrary1.RawSocket, the packet capture library that Dorrarix.TrafficMonitor
// uses and that is not part of this repository. It holds only the members TrafficMonitor calls:
// raw IPv4 sockets (TCP and UDP) bound to one address, read on a background thread, raising
// PacketArrival for every packet received. Raw sockets need root.
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Sockets;
using System.Threading;

namespace ClassLibrary1
{
    public class RawSocket
    {
        public delegate void PacketArrivedEventHandler(object sender, PacketArrivedEventArgs e);

        public event PacketArrivedEventHandler PacketArrival;

        public bool KeepRunning { get; set; }

        private readonly List<Socket> sockets = new List<Socket>();

        public void CreateAndBindSocket(string ip)
        {
            foreach (ProtocolType protocol in new[] { ProtocolType.Tcp, ProtocolType.Udp })
            {
                Socket socket = new Socket(AddressFamily.InterNetwork, SocketType.Raw, protocol);
                socket.Bind(new IPEndPoint(IPAddress.Parse(ip), 0));
                sockets.Add(socket);
            }
        }

        public void Run()
        {
            foreach (Socket socket in sockets)
            {
                Socket receiving = socket;
                new Thread(() => Receive(receiving)) { IsBackground = true }.Start();
            }
        }

        public void Shutdown()
        {
            foreach (Socket socket in sockets)
                socket.Close();
            sockets.Clear();
        }

        private void Receive(Socket socket)
        {
            byte[] buffer = new byte[65535];
            try
            {
                while (KeepRunning)
                {
                    int received = socket.Receive(buffer);
                    // The IPv4 header: its length in 32-bit words in the low nibble of byte 0,
                    // the total length in bytes 2 and 3, the addresses in bytes 12 to 19.
                    if (received < 20 || !KeepRunning)
                        continue;
                    int headerLength = (buffer[0] & 0x0F) * 4;
                    int totalLength = (buffer[2] << 8) | buffer[3];
                    PacketArrival?.Invoke(this, new PacketArrivedEventArgs
                    {
                        OriginationAddress = new IPAddress(new[] { buffer[12], buffer[13], buffer[14], buffer[15] }).ToString(),
                        DestinationAddress = new IPAddress(new[] { buffer[16], buffer[17], buffer[18], buffer[19] }).ToString(),
                        PacketLength = (uint)totalLength,
                        MessageLength = (uint)(totalLength - headerLength)
                    });
                }
            }
            catch (SocketException) { }
            catch (ObjectDisposedException) { }
        }

        public class PacketArrivedEventArgs : EventArgs
        {
            public string OriginationAddress { get; set; }
            public string DestinationAddress { get; set; }
            public uint PacketLength { get; set; }
            public uint MessageLength { get; set; }
        }
    }
}
