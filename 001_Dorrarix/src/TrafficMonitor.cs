/*
 * Counts the bytes of IP packets reaching this host through a raw socket. The constructor picks a
 * local address, binds the socket to it and subscribes the arrival handler, then starts the socket
 * running. Each packet sent to that address from a sender whose first two octets differ from the
 * local address's adds its packet and message lengths to running totals. Callers read and reset
 * the packet total.
 */
using System;
using System.Collections.Generic;
using System.Net;

namespace Dorrarix
{
    public class TrafficMonitor
    {
        #region Variables

        private ClassLibrary1.RawSocket myRawSock;

        private double totalBytes;
        private double totalMessageBytes;

        private string IPString = "10.10.10.10";

        #endregion

        public TrafficMonitor()
        {
            // openconnection creates the socket and subscribes DataArrival, so it must run before Run.
            openconnection();
            Run();
        }

        #region Core

        public void openconnection()
        {
            try
            {

                IPHostEntry IPHost = Dns.Resolve(Dns.GetHostName());
                if (IPHost.AddressList.Length > 0)
                {
                    // Each pass overwrites IPString, so the last resolved address wins; an empty
                    // list keeps the default.
                    foreach (IPAddress ip in IPHost.AddressList)
                    {
                        IPString = ip.ToString();
                    }
                }

                myRawSock = new ClassLibrary1.RawSocket();

                myRawSock.CreateAndBindSocket(IPString);

                myRawSock.PacketArrival +=
                 new ClassLibrary1.RawSocket.PacketArrivedEventHandler(
                 this.DataArrival);
            }
            catch (Exception ex)
            {
                // Without its socket the monitor counts nothing, so the reason is not kept quiet.
                Console.Error.WriteLine("Dorrarix: no traffic is counted: " + ex.Message);
            }
        }

        public void shutdownconnection()
        {
            try
            {
                // A null socket, left when openconnection failed, throws here and is swallowed
                // like any other error.
                myRawSock.KeepRunning = false;

                myRawSock.Shutdown();

            }
            catch
            {

            }
        }

        private void DataArrival(object sender,
                 ClassLibrary1.RawSocket.PacketArrivedEventArgs e)
        {
            try
            {
                if (e.DestinationAddress == IPString && string.Compare(IPStringCutter(e.OriginationAddress), IPStringCutter(IPString)) != 0)
                {

                    totalBytes = totalBytes + e.PacketLength;
                    totalMessageBytes = totalMessageBytes + e.MessageLength;
                }
            }
            catch { }

        }

        public void Run()
        {
            try{
                myRawSock.KeepRunning = true;

                myRawSock.Run();

            }catch{}
        }

        public string IPStringCutter(string ip)
        {
            try
            {
                ip = ip.Remove(ip.LastIndexOf("."), ip.Length - ip.LastIndexOf("."));
                ip = ip.Remove(ip.LastIndexOf("."), ip.Length - ip.LastIndexOf("."));
                return ip;
            }
            catch {
                return "";
            }
        }

        #endregion

        public double getTotalBytes()
        {
            return totalBytes;
        }

        /// <summary>
        /// Only the packet total is cleared; totalMessageBytes keeps growing.
        /// </summary>
        public void resetTotalbytes()
        {
            totalBytes = 0;
        }

    }
}
