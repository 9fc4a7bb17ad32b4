// Stand-in for apd.Sockets (see ApdSocket.cs): the websocket standard of RFC 6455 on the server side:
// the HTTP upgrade handshake (with sub-protocol choice and the permessage-deflate extension of RFC 7692,
// each message compressed on its own), masked client frames, fragmentation, ping/pong and close.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net.Sockets;
using System.Security.Cryptography;
using System.Text;
using apd.Sockets;
using apd.Sockets.Deflate;
using apd.Sockets.Event;
using apd.Sockets.Extensibility;
using apd.Sockets.Websocket;

namespace apd.WebSockets.Rfc6455
{
    public class ApdSocketFactoryRfc6455 : ApdSocketFactory
    {
        private const string AcceptGuid = "258EAFA5-E914-47DA-95CA-C5AB0DC85B11";

        public ApdSocketFactoryRfc6455(ApdSocketListener listener) : base(listener)
        {
        }

        protected internal override ApdSocket Negotiate(TcpClient client, Stream stream, string firstLine, ApdSocketListenerOptions options)
        {
            var request = UpgradeRequest.Read(firstLine, stream);
            if (request == null) return null;
            if (!request.IsWebSocketUpgrade)
            {
                Write(stream, "HTTP/1.1 400 Bad Request\r\nConnection: close\r\nContent-Length: 0\r\n\r\n");
                return null;
            }

            string accept;
            using (var sha = SHA1.Create())
                accept = Convert.ToBase64String(sha.ComputeHash(Encoding.ASCII.GetBytes(request.Key + AcceptGuid)));
            var answer = new StringBuilder("HTTP/1.1 101 Switching Protocols\r\nUpgrade: websocket\r\nConnection: Upgrade\r\n");
            answer.Append("Sec-WebSocket-Accept: ").Append(accept).Append("\r\n");
            var protocol = request.Protocols.FirstOrDefault(p => (options.SubProtocols ?? new string[0]).Contains(p, StringComparer.OrdinalIgnoreCase));
            if (protocol != null) answer.Append("Sec-WebSocket-Protocol: ").Append(protocol).Append("\r\n");
            var deflate = HasExtension(ApdSocketDeflateExtension.ExtensionName)
                          && request.Extensions.Any(e => e.StartsWith(ApdSocketDeflateExtension.ExtensionName, StringComparison.OrdinalIgnoreCase));
            if (deflate) answer.Append("Sec-WebSocket-Extensions: permessage-deflate; server_no_context_takeover; client_no_context_takeover\r\n");
            answer.Append("\r\n");
            Write(stream, answer.ToString());
            return new Rfc6455Socket(client, stream, deflate, options.PingTimeout);
        }

        private static void Write(Stream stream, string text)
        {
            var bytes = Encoding.ASCII.GetBytes(text);
            stream.Write(bytes, 0, bytes.Length);
            stream.Flush();
        }
    }

    public class Rfc6455Socket : ApdSocket
    {
        private const int OpContinuation = 0, OpText = 1, OpBinary = 2, OpClose = 8, OpPing = 9, OpPong = 10;
        private readonly KeepAlive _keepAlive;

        internal Rfc6455Socket(TcpClient client, Stream stream, bool compressed, TimeSpan pingTimeout) : base(client, stream, compressed)
        {
            _keepAlive = new KeepAlive(pingTimeout, () => WriteRaw(Frame(OpPing, new byte[0], false)), Shutdown);
        }

        protected override string ReadMessage()
        {
            MemoryStream message = null;
            bool compressed = false;
            while (true)
            {
                int b0 = Stream.ReadByte();
                if (b0 < 0) return null;
                var b1 = ReadExact(1)[0];
                _keepAlive.Received();
                bool fin = (b0 & 0x80) != 0, rsv1 = (b0 & 0x40) != 0;
                int opcode = b0 & 0x0F;
                long length = b1 & 0x7F;
                if (length == 126)
                {
                    var l = ReadExact(2);
                    length = (l[0] << 8) | l[1];
                }
                else if (length == 127)
                {
                    var l = ReadExact(8);
                    length = 0;
                    for (int i = 0; i < 8; i++) length = (length << 8) | l[i];
                }
                var mask = (b1 & 0x80) != 0 ? ReadExact(4) : null;
                var data = ReadExact((int)length);
                if (mask != null)
                    for (int i = 0; i < data.Length; i++) data[i] ^= mask[i % 4];

                switch (opcode)
                {
                    case OpClose:
                        // Answer with the same code, then end the connection.
                        WriteRaw(Frame(OpClose, data.Length >= 2 ? new[] { data[0], data[1] } : new byte[0], false));
                        return null;
                    case OpPing:
                        WriteRaw(Frame(OpPong, data, false));
                        continue;
                    case OpPong:
                        continue;
                    case OpText:
                    case OpBinary:
                        message = new MemoryStream();
                        compressed = rsv1 && IsCompressed;
                        break;
                    case OpContinuation:
                        if (message == null) throw new IOException("Continuation frame without a message.");
                        break;
                    default:
                        throw new IOException("Unknown websocket opcode " + opcode + ".");
                }
                message.Write(data, 0, data.Length);
                if (!fin) continue;
                var payload = message.ToArray();
                return compressed ? ApdSocketDeflateExtension.Inflate(payload, true) : Encoding.UTF8.GetString(payload);
            }
        }

        protected override void WriteMessage(string message)
        {
            var frame = IsCompressed
                ? Frame(OpText, ApdSocketDeflateExtension.Compress(message), true)
                : Frame(OpText, Encoding.UTF8.GetBytes(message), false);
            Stream.Write(frame, 0, frame.Length);
            Stream.Flush();
        }

        protected override void WriteClose()
        {
            _keepAlive.Dispose();
            var frame = Frame(OpClose, new byte[] { 0x03, 0xE8 }, false); // 1000: normal closure
            Stream.Write(frame, 0, frame.Length);
            Stream.Flush();
        }

        /// <summary>One unmasked frame with FIN set, as a server sends it.</summary>
        private static byte[] Frame(int opcode, byte[] payload, bool compressed)
        {
            var frame = new List<byte>(payload.Length + 10) { (byte)(0x80 | (compressed ? 0x40 : 0) | opcode) };
            if (payload.Length < 126)
            {
                frame.Add((byte)payload.Length);
            }
            else if (payload.Length <= ushort.MaxValue)
            {
                frame.Add(126);
                frame.Add((byte)(payload.Length >> 8));
                frame.Add((byte)payload.Length);
            }
            else
            {
                frame.Add(127);
                for (int i = 7; i >= 0; i--) frame.Add((byte)((long)payload.Length >> (8 * i)));
            }
            frame.AddRange(payload);
            return frame.ToArray();
        }
    }
}

namespace apd.Sockets.Websocket
{
    /// <summary>The HTTP request that opens a websocket.</summary>
    internal sealed class UpgradeRequest
    {
        private readonly Dictionary<string, string> _headers = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

        public string Key
        {
            get { return Header("Sec-WebSocket-Key"); }
        }

        public IEnumerable<string> Protocols
        {
            get { return List(Header("Sec-WebSocket-Protocol"), ','); }
        }

        public IEnumerable<string> Extensions
        {
            get { return List(Header("Sec-WebSocket-Extensions"), ','); }
        }

        public bool IsWebSocketUpgrade
        {
            get
            {
                return List(Header("Upgrade"), ',').Contains("websocket", StringComparer.OrdinalIgnoreCase)
                       && List(Header("Connection"), ',').Contains("Upgrade", StringComparer.OrdinalIgnoreCase)
                       && Header("Sec-WebSocket-Version") == "13"
                       && !string.IsNullOrEmpty(Key);
            }
        }

        /// <summary>Reads the header lines after the request line; null when the line is no GET request.</summary>
        public static UpgradeRequest Read(string requestLine, Stream stream)
        {
            var parts = requestLine.Split(' ');
            if (parts.Length < 3 || parts[0] != "GET" || !parts[2].StartsWith("HTTP/", StringComparison.Ordinal)) return null;
            var request = new UpgradeRequest();
            while (true)
            {
                var line = apd.Sockets.Negotiation.ReadLine(stream);
                if (line == null) throw new IOException("The connection closed during the handshake.");
                if (line.Length == 0) return request;
                var colon = line.IndexOf(':');
                if (colon <= 0) continue;
                var name = line.Substring(0, colon).Trim();
                var value = line.Substring(colon + 1).Trim();
                string previous;
                request._headers[name] = request._headers.TryGetValue(name, out previous) ? previous + ", " + value : value;
            }
        }

        private string Header(string name)
        {
            string value;
            return _headers.TryGetValue(name, out value) ? value : null;
        }

        private static IEnumerable<string> List(string value, char separator)
        {
            return (value ?? string.Empty).Split(separator).Select(v => v.Trim()).Where(v => v.Length > 0).ToList();
        }
    }
}

namespace apd.Sockets.Event
{
    /// <summary>
    /// Websocket keep-alive: after a silent period a ping is sent; when the next period passes without
    /// anything received either, the connection is given up.
    /// </summary>
    internal sealed class KeepAlive : IDisposable
    {
        private readonly System.Threading.Timer _timer;
        private readonly Action _ping;
        private readonly Action _giveUp;
        private volatile bool _received;
        private volatile bool _pingSent;

        public KeepAlive(TimeSpan period, Action ping, Action giveUp)
        {
            _ping = ping;
            _giveUp = giveUp;
            if (period > TimeSpan.Zero)
                _timer = new System.Threading.Timer(Tick, null, period, period);
        }

        public void Received()
        {
            _received = true;
            _pingSent = false;
        }

        private void Tick(object state)
        {
            try
            {
                if (_received)
                {
                    _received = false;
                    return;
                }
                if (_pingSent)
                {
                    Dispose();
                    _giveUp();
                    return;
                }
                _pingSent = true;
                _ping();
            }
            catch (Exception)
            {
                Dispose();
                _giveUp();
            }
        }

        public void Dispose()
        {
            if (_timer != null) _timer.Dispose();
        }
    }
}
