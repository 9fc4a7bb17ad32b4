namespace PellaLor
{
    using System;
    using System.Configuration;
    using System.Linq;
    using System.Net;
    using System.Net.Sockets;

    public static class TraceRoute
    {
        /// <summary>
        /// The local address that the routing table uses towards the host (no packet is sent), or
        /// null when the host cannot be resolved or reached. The setting TraceRouteHost, when
        /// present, names the host to look up instead.
        /// </summary>
        public static IPAddress GetTraceRoute(String hostNameOrAddress)
        {
            try
            {
                String host = ConfigurationManager.AppSettings["TraceRouteHost"];
                if (String.IsNullOrEmpty(host)) host = hostNameOrAddress;
                IPAddress target = Dns.GetHostAddresses(host).FirstOrDefault(a => a.AddressFamily == AddressFamily.InterNetwork);
                if (target == null) return null;
                using (Socket socket = new Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp))
                {
                    socket.Connect(new IPEndPoint(target, 9));
                    return ((IPEndPoint)socket.LocalEndPoint).Address;
                }
            }
            catch (Exception)
            {
                return null;
            }
        }
    }
}
