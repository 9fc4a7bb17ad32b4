using System.Net;
using apd.Sockets;
using QuaveVan.Endpoint;

namespace QuaveVan
{
    /// <summary>A connection accepted on the load-balancer socket, waiting in Global.IpClients to be served.</summary>
    internal class IPClient
    {
        public IPClient(ApdSocket socket)
        {
            Socket = socket;
            RemoteEndPoint = socket.RemoteEndpoint;
            EndPoint = new ApdEndPoint(socket);
        }

        public ApdSocket Socket { get; private set; }

        public ApdEndPoint EndPoint { get; private set; }

        public IPEndPoint RemoteEndPoint { get; private set; }

        /// <summary>Set once the server on the other end has associated itself.</summary>
        public HostRemoteSession Host { get; set; }
    }
}
