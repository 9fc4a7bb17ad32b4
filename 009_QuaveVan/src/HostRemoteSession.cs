using System;
using System.Net;

namespace QuaveVan
{
    /// <summary>A server that connected to the load-balancer socket and associated itself.</summary>
    public class HostRemoteSession
    {
        private readonly IPClient _client;

        internal HostRemoteSession(IPClient client, ServerIdentification server)
        {
            _client = client;
            Server = server;
            RemoteEndPoint = client.RemoteEndPoint;
            Associated = DateTime.Now;
        }

        public ServerIdentification Server { get; private set; }

        public IPEndPoint RemoteEndPoint { get; private set; }

        public DateTime Associated { get; private set; }

        public bool IsConnected
        {
            get { return _client.EndPoint.IsAvailable; }
        }

        /// <summary>0 when sent (or when the connection is gone), -1 on a write error.</summary>
        public int Send(string message)
        {
            return _client.EndPoint.Send(message);
        }
    }
}
