// Stand-in for apd.Sockets (see ApdSocket.cs): the default standard. The client opens with one JSON
// line naming the extensions it wants ({"Extensions": "permessage-deflate"}); then every message is a
// frame of a 4-byte little-endian header (bit 31: deflated, bits 0-30: length) and the UTF-8 text or
// its raw DEFLATE data. This is the protocol of LoadBalancer.Net.ApdDeflateSocket (058).
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading.Tasks;
using apd.Sockets.Deflate;
using apd.Sockets.Extensibility;

namespace apd.Sockets.Default
{
    public class ApdSocketFactoryDefault : ApdSocketFactory
    {
        public ApdSocketFactoryDefault(ApdSocketListener listener) : base(listener)
        {
        }

        protected internal override ApdSocket Negotiate(TcpClient client, Stream stream, string firstLine, ApdSocketListenerOptions options)
        {
            if (DefaultApdSocket.IsHttpRequestLine(firstLine)) return null;
            return new DefaultApdSocket(client, stream, HasExtension(ApdSocketDeflateExtension.ExtensionName) && DefaultApdSocket.WantsDeflate(firstLine));
        }
    }

    public class DefaultApdSocket : ApdSocket
    {
        /// <summary>Messages this long or longer are sent deflated when deflate was agreed.</summary>
        public const int CompressionThreshold = 200;

        private const uint DeflatedFlag = 0x80000000;

        internal DefaultApdSocket(TcpClient client, Stream stream, bool compressed) : base(client, stream, compressed)
        {
        }

        internal static bool IsHttpRequestLine(string line)
        {
            return line.StartsWith("GET ", StringComparison.Ordinal) && line.IndexOf(" HTTP/", StringComparison.Ordinal) > 0;
        }

        internal static bool WantsDeflate(string handshake)
        {
            return handshake.IndexOf("\"Extensions\"", StringComparison.OrdinalIgnoreCase) >= 0
                   && handshake.IndexOf(ApdSocketDeflateExtension.ExtensionName, StringComparison.OrdinalIgnoreCase) >= 0;
        }

        protected override string ReadMessage()
        {
            var first = Stream.ReadByte();
            if (first < 0) return null;
            var rest = ReadExact(3);
            uint header = (uint)first | ((uint)rest[0] << 8) | ((uint)rest[1] << 16) | ((uint)rest[2] << 24);
            var length = (int)(header & 0x7FFFFFFF);
            var data = ReadExact(length);
            return (header & DeflatedFlag) != 0 ? ApdSocketDeflateExtension.Inflate(data, false) : Encoding.UTF8.GetString(data);
        }

        protected override void WriteMessage(string message)
        {
            byte[] data;
            uint header = 0;
            if (IsCompressed && message.Length >= CompressionThreshold)
            {
                data = ApdSocketDeflateExtension.Compress(message);
                header = DeflatedFlag;
            }
            else
            {
                data = Encoding.UTF8.GetBytes(message);
            }
            header |= (uint)data.Length & 0x7FFFFFFF;
            var frame = new byte[data.Length + 4];
            for (int i = 0; i < 4; i++) frame[i] = (byte)(header >> (8 * i));
            Buffer.BlockCopy(data, 0, frame, 4, data.Length);
            Stream.Write(frame, 0, frame.Length);
            Stream.Flush();
        }
    }

    public static class DefaultSocketExtensions
    {
        /// <summary>The socket of an accept, once its handshake is read (DefaultSocket.AcceptAsync().Unwrap()).</summary>
        public static Task<ApdSocket> Unwrap(this Task<Task<ApdSocket>> accept)
        {
            return TaskExtensions.Unwrap(accept);
        }
    }

    /// <summary>A listening socket that speaks only the default standard, with deflate when the client asks.</summary>
    public class DefaultSocket : IDisposable
    {
        private TcpListener _tcp;

        public DefaultSocket()
        {
            ReceiveBufferSize = 8192;
        }

        /// <summary>Receive buffer of each accepted connection.</summary>
        public int ReceiveBufferSize { get; set; }

        public bool IsListening { get; private set; }

        public IPEndPoint LocalEndPoint
        {
            get { return _tcp == null ? null : (IPEndPoint)_tcp.LocalEndpoint; }
        }

        public void Listen(IPAddress address, int port, bool ReuseAddress = false)
        {
            var tcp = new TcpListener(address, port);
            tcp.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, ReuseAddress);
            tcp.Start();
            _tcp = tcp;
            IsListening = true;
        }

        /// <summary>
        /// The outer task ends when a connection arrives (it faults once the socket is closed); the inner one
        /// when its handshake is read. A connection whose handshake fails gives a socket that is not connected.
        /// </summary>
        public Task<Task<ApdSocket>> AcceptAsync()
        {
            if (_tcp == null) throw new InvalidOperationException("Listen first.");
            var bufferSize = ReceiveBufferSize;
            return _tcp.AcceptTcpClientAsync().ContinueWith(t =>
            {
                var client = t.Result;
                client.ReceiveBufferSize = bufferSize;
                return Task.Run(() => Handshake(client));
            }, TaskContinuationOptions.ExecuteSynchronously);
        }

        private static ApdSocket Handshake(TcpClient client)
        {
            var options = new ApdSocketListenerOptions();
            Stream stream = null;
            string firstLine = null;
            try
            {
                client.ReceiveTimeout = (int)options.NegotiationTimeout.TotalMilliseconds;
                stream = client.GetStream();
                firstLine = Negotiation.ReadLine(stream);
                client.ReceiveTimeout = 0;
            }
            catch (Exception)
            {
                firstLine = null;
            }
            var socket = new DefaultApdSocket(client, stream ?? Stream.Null, firstLine != null && DefaultApdSocket.WantsDeflate(firstLine));
            if (firstLine == null) socket.Close();
            else socket.StartReading();
            return socket;
        }

        public void Close()
        {
            IsListening = false;
            var tcp = _tcp;
            if (tcp != null) tcp.Stop();
        }

        public void Dispose()
        {
            Close();
        }
    }
}
