using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using Xunit;

namespace DorrarixTests
{
    public class TrafficMonitorTests
    {
        // The monitor listens on the last address the host name resolves to.
        private static readonly IPAddress Host = Dns.Resolve(Dns.GetHostName()).AddressList.Last();

        // Sends payload bytes over TCP from the given local address to the address the monitor
        // listens on and gives the monitor time to count them.
        private static double CountedBytes(IPAddress from, int payload)
        {
            var monitor = new Dorrarix.TrafficMonitor();
            var listener = new TcpListener(Host, 0);
            listener.Start();
            try
            {
                using (var client = new TcpClient(new IPEndPoint(from, 0)))
                {
                    client.Connect(Host, ((IPEndPoint)listener.LocalEndpoint).Port);
                    using (var server = listener.AcceptTcpClient())
                    {
                        client.GetStream().Write(new byte[payload], 0, payload);
                        var read = new byte[payload];
                        for (int got = 0; got < payload; )
                            got += server.GetStream().Read(read, got, payload - got);
                    }
                }
                Thread.Sleep(500);
                return monitor.getTotalBytes();
            }
            finally
            {
                listener.Stop();
                monitor.shutdownconnection();
            }
        }

        [Fact]
        public void CountsBytesFromOutsideTheFirstTwoOctets()
        {
            double counted = CountedBytes(IPAddress.Parse("127.5.0.1"), 100000);
            Assert.InRange(counted, 100000, 110000);
        }

        [Fact]
        public void IgnoresBytesFromTheSameFirstTwoOctets()
        {
            Assert.Equal(0, CountedBytes(Host, 100000));
        }
    }
}
