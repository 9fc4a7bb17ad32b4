// Stand-in for the apd.Sockets library (not served by any registry), written from its callers in
// 008_WPFDispatch, 009_QuaveVan and 010_AltaBex: a connected socket that reads and writes whole text
// messages (ApdSocket), the listener that accepts TCP connections, runs the connection extensions
// (TLS) and hands each connection to the first registered standard that recognises its handshake
// (RFC 6455 websocket or the length-prefixed default protocol), and its options.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using System.Threading.Tasks;
using apd.Sockets.Asynchronous;
using apd.Sockets.Extensibility;

namespace apd.Sockets
{
    /// <summary>One negotiated connection; messages are read by a background thread and queued.</summary>
    public abstract class ApdSocket : IDisposable
    {
        private readonly AsyncQueue<string> _incoming = new AsyncQueue<string>();
        private readonly object _writeLock = new object();
        private readonly TcpClient _client;
        private volatile bool _closed;
        private int _shutdown;
        private Thread _reader;

        protected ApdSocket(TcpClient client, Stream stream, bool compressed)
        {
            _client = client;
            Stream = stream;
            IsCompressed = compressed;
            try
            {
                LocalEndpoint = (IPEndPoint)client.Client.LocalEndPoint;
                RemoteEndpoint = (IPEndPoint)client.Client.RemoteEndPoint;
            }
            catch (Exception)
            {
                _closed = true;
            }
        }

        protected Stream Stream { get; private set; }

        /// <summary>True until either side closes the connection.</summary>
        public bool IsConnected
        {
            get { return !_closed; }
        }

        /// <summary>True when the peer and this side agreed on per-message deflate.</summary>
        public bool IsCompressed { get; private set; }

        public IPEndPoint LocalEndpoint { get; private set; }

        public IPEndPoint RemoteEndpoint { get; private set; }

        /// <summary>The next message; null once the connection is closed and nothing is left.</summary>
        public Task<string> ReadStringAsync(CancellationToken cancellationToken = default(CancellationToken))
        {
            return _incoming.DequeueAsync(cancellationToken);
        }

        /// <summary>Writes one message; throws IOException when the connection is closed.</summary>
        public void WriteString(string message)
        {
            lock (_writeLock)
            {
                if (_closed) throw new IOException("The connection is closed.");
                try
                {
                    WriteMessage(message ?? string.Empty);
                }
                catch (Exception)
                {
                    Shutdown();
                    throw;
                }
            }
        }

        public Task WriteStringAsync(string message, CancellationToken cancellationToken = default(CancellationToken))
        {
            return Task.Run(() => WriteString(message), cancellationToken);
        }

        public void Close()
        {
            lock (_writeLock)
            {
                if (_closed) return;
                try
                {
                    WriteClose();
                }
                catch (Exception)
                {
                    // the peer may already be gone
                }
            }
            Shutdown();
        }

        public void Dispose()
        {
            Close();
        }

        /// <summary>Reads one whole message from the stream; null when the peer closed the connection.</summary>
        protected abstract string ReadMessage();

        protected abstract void WriteMessage(string message);

        /// <summary>Tells the peer that this side closes (nothing by default).</summary>
        protected virtual void WriteClose()
        {
        }

        /// <summary>Writes raw bytes under the write lock (control frames of the reading thread).</summary>
        protected void WriteRaw(byte[] data)
        {
            lock (_writeLock)
            {
                if (_closed) return;
                Stream.Write(data, 0, data.Length);
                Stream.Flush();
            }
        }

        internal void StartReading()
        {
            if (_closed)
            {
                _incoming.Complete();
                return;
            }
            _reader = new Thread(ReadLoop) { IsBackground = true, Name = "apd.Sockets reader" };
            _reader.Start();
        }

        private void ReadLoop()
        {
            try
            {
                while (!_closed)
                {
                    var message = ReadMessage();
                    if (message == null) break;
                    _incoming.Enqueue(message);
                }
            }
            catch (Exception)
            {
                // connection reset or closed by this side
            }
            finally
            {
                Shutdown();
            }
        }

        protected void Shutdown()
        {
            if (Interlocked.Exchange(ref _shutdown, 1) == 1) return;
            _closed = true;
            try { Stream.Dispose(); } catch (Exception) { }
            try { _client.Close(); } catch (Exception) { }
            _incoming.Complete();
        }

        /// <summary>Reads exactly count bytes; throws EndOfStreamException when the peer closes first.</summary>
        protected byte[] ReadExact(int count)
        {
            var buffer = new byte[count];
            int read = 0;
            while (read < count)
            {
                int n = Stream.Read(buffer, read, count - read);
                if (n <= 0) throw new EndOfStreamException();
                read += n;
            }
            return buffer;
        }
    }

    public class ApdSocketListenerOptions
    {
        public ApdSocketListenerOptions()
        {
            SubProtocols = new string[0];
            PingTimeout = TimeSpan.FromSeconds(5);
            NegotiationQueueCapacity = 64;
            ParallelNegotiations = 4;
            NegotiationTimeout = TimeSpan.FromSeconds(10);
        }

        /// <summary>Websocket sub-protocols this side speaks; the first one the client offers is chosen.</summary>
        public string[] SubProtocols { get; set; }

        /// <summary>Websocket keep-alive: a ping goes out after this much silence; no answer to it closes the connection.</summary>
        public TimeSpan PingTimeout { get; set; }

        /// <summary>Connections waiting for their handshake beyond this number are refused.</summary>
        public int NegotiationQueueCapacity { get; set; }

        /// <summary>Handshakes (TLS and protocol) run at the same time at most.</summary>
        public int ParallelNegotiations { get; set; }

        /// <summary>Time a new connection has for its handshake.</summary>
        public TimeSpan NegotiationTimeout { get; set; }
    }

    /// <summary>The standards a listener speaks, tried in the order they were registered.</summary>
    public class ApdSocketFactoryCollection : List<ApdSocketFactory>
    {
        public void RegisterStandard(ApdSocketFactory factory)
        {
            if (factory == null) throw new ArgumentNullException("factory");
            Add(factory);
        }
    }

    public class ApdSocketExtensionCollection<T> : List<T>
    {
        public void RegisterExtension(T extension)
        {
            if (extension == null) throw new ArgumentNullException("extension");
            Add(extension);
        }
    }

    public class ApdSocketListener : IDisposable
    {
        private readonly IPEndPoint _endpoint;
        private readonly object _lock = new object();
        private TcpListener _tcp;
        private AsyncQueue<ApdSocket> _accepted;
        private SemaphoreSlim _parallel;
        private int _pending;

        public ApdSocketListener(IPEndPoint endpoint, ApdSocketListenerOptions options)
        {
            if (endpoint == null) throw new ArgumentNullException("endpoint");
            _endpoint = endpoint;
            Options = options ?? new ApdSocketListenerOptions();
            Standards = new ApdSocketFactoryCollection();
            ConnectionExtensions = new ApdSocketExtensionCollection<ApdSocketConnectionExtension>();
        }

        public ApdSocketListenerOptions Options { get; private set; }

        public ApdSocketFactoryCollection Standards { get; private set; }

        public ApdSocketExtensionCollection<ApdSocketConnectionExtension> ConnectionExtensions { get; private set; }

        public bool IsStarted { get; private set; }

        /// <summary>The bound address once started (a port 0 becomes the one the system chose).</summary>
        public IPEndPoint LocalEndPoint
        {
            get
            {
                var tcp = _tcp;
                return IsStarted && tcp != null ? (IPEndPoint)tcp.LocalEndpoint : _endpoint;
            }
        }

        public void Start()
        {
            lock (_lock)
            {
                if (IsStarted) return;
                if (Standards.Count == 0) throw new InvalidOperationException("No standard registered.");
                _tcp = new TcpListener(_endpoint);
                _tcp.Start();
                _accepted = new AsyncQueue<ApdSocket>();
                _parallel = new SemaphoreSlim(Math.Max(1, Options.ParallelNegotiations));
                IsStarted = true;
                var tcp = _tcp;
                var accepted = _accepted;
                var parallel = _parallel;
                Task.Run(() => AcceptLoop(tcp, accepted, parallel));
            }
        }

        public void Stop()
        {
            AsyncQueue<ApdSocket> accepted;
            lock (_lock)
            {
                if (!IsStarted) return;
                IsStarted = false;
                try { _tcp.Stop(); } catch (Exception) { }
                accepted = _accepted;
            }
            accepted.Complete();
            // Connections negotiated but never taken are closed.
            ApdSocket socket;
            while (accepted.TryDequeue(out socket)) socket.Close();
        }

        /// <summary>The next negotiated connection; null once the listener is stopped.</summary>
        public Task<ApdSocket> AcceptApdSocketAsync()
        {
            var accepted = _accepted;
            if (accepted == null) return Task.FromResult<ApdSocket>(null);
            return accepted.DequeueAsync(CancellationToken.None);
        }

        public void Dispose()
        {
            Stop();
        }

        private async Task AcceptLoop(TcpListener tcp, AsyncQueue<ApdSocket> accepted, SemaphoreSlim parallel)
        {
            while (true)
            {
                TcpClient client;
                try
                {
                    client = await tcp.AcceptTcpClientAsync().ConfigureAwait(false);
                }
                catch (Exception)
                {
                    return; // stopped
                }
                if (Interlocked.Increment(ref _pending) > Math.Max(1, Options.NegotiationQueueCapacity))
                {
                    Interlocked.Decrement(ref _pending);
                    client.Close();
                    continue;
                }
                var _ = Task.Run(async () =>
                {
                    await parallel.WaitAsync().ConfigureAwait(false);
                    try
                    {
                        var socket = Negotiation.Negotiate(client, ConnectionExtensions, Standards, Options);
                        if (socket == null) return;
                        if (accepted.IsCompleted) socket.Close();
                        else accepted.Enqueue(socket);
                    }
                    finally
                    {
                        parallel.Release();
                        Interlocked.Decrement(ref _pending);
                    }
                });
            }
        }
    }

    /// <summary>The handshake of a new connection: connection extensions first, then the standards in order.</summary>
    internal static class Negotiation
    {
        public static ApdSocket Negotiate(TcpClient client, IEnumerable<ApdSocketConnectionExtension> connectionExtensions,
            IEnumerable<ApdSocketFactory> standards, ApdSocketListenerOptions options)
        {
            try
            {
                var timeout = (int)options.NegotiationTimeout.TotalMilliseconds;
                client.ReceiveTimeout = timeout;
                client.SendTimeout = timeout;
                Stream stream = client.GetStream();
                foreach (var extension in connectionExtensions)
                    stream = extension.ExtendConnection(stream);
                var firstLine = ReadLine(stream);
                if (firstLine != null)
                {
                    foreach (var standard in standards)
                    {
                        var socket = standard.Negotiate(client, stream, firstLine, options);
                        if (socket == null) continue;
                        client.ReceiveTimeout = 0;
                        client.SendTimeout = 0;
                        socket.StartReading();
                        return socket;
                    }
                }
            }
            catch (Exception)
            {
                // handshake failed, timed out or the peer went away
            }
            client.Close();
            return null;
        }

        /// <summary>One line of the handshake without its line end; null when the peer closes first.</summary>
        public static string ReadLine(Stream stream)
        {
            var bytes = new List<byte>(128);
            while (bytes.Count < 16384)
            {
                int b = stream.ReadByte();
                if (b < 0) return null;
                if (b == '\n')
                {
                    if (bytes.Count > 0 && bytes[bytes.Count - 1] == '\r') bytes.RemoveAt(bytes.Count - 1);
                    return System.Text.Encoding.UTF8.GetString(bytes.ToArray());
                }
                bytes.Add((byte)b);
            }
            return null;
        }
    }
}
