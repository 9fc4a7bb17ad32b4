// Stand-in for the old synchronous Thrift runtime (not served): a client TCP transport. Writes are
// buffered and go out on Flush, which generated clients call once per request.
using System.IO;
using System.Net.Sockets;

namespace Thrift.Transport
{
    public class TSocket : TStreamTransport
    {
        private TcpClient client;
        private readonly string host;
        private readonly int port;
        private readonly int timeout;

        /// <summary>timeout: milliseconds for connecting, sending and receiving (0: none).</summary>
        public TSocket(string host, int port, int timeout)
        {
            this.host = host;
            this.port = port;
            this.timeout = timeout;
        }

        public override bool IsOpen
        {
            get { return client != null && client.Connected; }
        }

        public override void Open()
        {
            if (IsOpen)
            {
                throw new IOException("Socket already connected");
            }
            client = new TcpClient();
            client.NoDelay = true;
            client.ReceiveTimeout = timeout;
            client.SendTimeout = timeout;
            if (timeout > 0)
            {
                System.IAsyncResult connecting = client.BeginConnect(host, port, null, null);
                if (!connecting.AsyncWaitHandle.WaitOne(timeout))
                {
                    client.Close();
                    client = null;
                    throw new IOException("Connect to " + host + ":" + port + " timed out");
                }
                client.EndConnect(connecting);
            }
            else
            {
                client.Connect(host, port);
            }
            NetworkStream stream = client.GetStream();
            inputStream = stream;
            outputStream = new BufferedStream(stream);
        }

        public override void Close()
        {
            base.Close();
            if (client != null)
            {
                client.Close();
                client = null;
            }
        }
    }
}
