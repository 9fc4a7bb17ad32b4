/*
 * Holds fixed settings for a socket listener: connection limit, accept backlog, receive and send
 * buffer sizes, a preallocation count and the local endpoint, all set once in the constructor and
 * only readable afterwards.
 */
using System.Net;

namespace WPF_Dispatch.Server
{

    internal class SocketListenerSettings
    {
        int maxConnections;
        int opsToPreAllocate;
        int backlog;
        int receiveBufferSize;
        int sendBufferSize;
        IPEndPoint localEndPoint;

        /// <summary>
        /// The count and size arguments are stored without range checks, so zero or negative values
        /// pass through unchanged.
        /// </summary>
        public SocketListenerSettings(int maxConnections, int backlog, int receiveBufferSize, int sendBufferSize, int opsToPreAllocate, string LocalIP, int LocalPort)
        {
            this.maxConnections = maxConnections;
            this.backlog = backlog;
            this.receiveBufferSize = receiveBufferSize;
            this.sendBufferSize = sendBufferSize;
            this.opsToPreAllocate = opsToPreAllocate;
            // IPAddress.Parse throws on a null or malformed LocalIP, and IPEndPoint throws on a
            // port outside 0 to 65535, so bad input fails construction here.
            this.localEndPoint = new IPEndPoint(IPAddress.Parse(LocalIP), LocalPort);
        }

        public int MaxConnections
        {
            get { return maxConnections; }
        }

        public int Backlog
        {
            get { return backlog; }
        }

        public int ReceiveBufferSize
        {
            get { return receiveBufferSize; }
        }

        public int SendBufferSize
        {
            get { return sendBufferSize; }
        }

        public int OpsToPreAllocate
        {
            get { return opsToPreAllocate; }
        }

        public IPEndPoint LocalEndPoint
        {
            get { return localEndPoint; }
        }
    }
}
