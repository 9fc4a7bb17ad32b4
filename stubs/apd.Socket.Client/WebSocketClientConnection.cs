// Stand-in for the apd.Socket.Client websocket client library, which no registry serves. It holds only
// what 048_FWBORESOURCE/CLSFW_VBRSOCKET calls: Start (HTTP upgrade handshake of RFC 6455), SendText,
// Close, Closed and the ConnectionRead / ConnectionClose events, over a plain TcpClient. A server that
// accepts the offered "permessage-deflate" extension gets its compressed messages inflated one message at
// a time (no shared window between messages); this side always sends uncompressed frames.
using System;
using System.IO;
using System.IO.Compression;
using System.Net.Security;
using System.Net.Sockets;
using System.Security.Cryptography;
using System.Text;
using System.Threading;

namespace apd.Socket.Client
{
    public delegate void WebSocketConnectionData(WebSocketConnection aConnection, bool aFinal, bool aRes1, bool aRes2, bool aRes3, int aCode, MemoryStream aData);

    public delegate void WebSocketConnectionClose(WebSocketConnection aConnection, int aCloseCode, string aCloseReason, bool aClosedByPeer);

    /// <summary>One websocket connection: frame reading and writing once the handshake is done.</summary>
    public class WebSocketConnection
    {
        public const int OpContinuation = 0, OpText = 1, OpBinary = 2, OpClose = 8, OpPing = 9, OpPong = 10;

        private readonly object _writeLock = new object();
        private TcpClient _client;
        private Stream _stream;
        private Thread _reader;
        private volatile bool _closed = true;
        private bool _closeSent;
        protected bool Deflate;

        public event WebSocketConnectionData ConnectionRead;
        public event WebSocketConnectionClose ConnectionClose;

        /// <summary>True before Start succeeds and after either side closed the connection.</summary>
        public bool Closed => _closed;

        protected void Attach(TcpClient client, Stream stream)
        {
            _client = client;
            _stream = stream;
            _closed = false;
            _client.ReceiveTimeout = 0;
            _reader = new Thread(ReadLoop) { IsBackground = true, Name = "apd.Socket.Client reader" };
            _reader.Start();
        }

        /// <summary>Sends one text message; false when the connection is not open.</summary>
        public bool SendText(string aText)
        {
            return SendFrame(OpText, Encoding.UTF8.GetBytes(aText ?? ""));
        }

        /// <summary>Sends a close frame with the code and ends the connection.</summary>
        public void Close(int aCloseCode)
        {
            if (_closed) return;
            var payload = new byte[] { (byte)(aCloseCode >> 8), (byte)aCloseCode };
            SendFrame(OpClose, payload);
            _closeSent = true;
            Shutdown(aCloseCode, "", false);
        }

        private bool SendFrame(int opcode, byte[] payload)
        {
            lock (_writeLock)
            {
                if (_closed || _stream == null) return false;
                var header = new MemoryStream();
                header.WriteByte((byte)(0x80 | opcode));
                if (payload.Length < 126)
                    header.WriteByte((byte)(0x80 | payload.Length));
                else if (payload.Length <= ushort.MaxValue)
                {
                    header.WriteByte(0x80 | 126);
                    header.WriteByte((byte)(payload.Length >> 8));
                    header.WriteByte((byte)payload.Length);
                }
                else
                {
                    header.WriteByte(0x80 | 127);
                    for (int i = 7; i >= 0; i--) header.WriteByte((byte)((long)payload.Length >> (8 * i)));
                }
                // Frames from a client are always masked (RFC 6455, 5.3).
                var mask = new byte[4];
                using (var rng = RandomNumberGenerator.Create()) rng.GetBytes(mask);
                header.Write(mask, 0, 4);
                var masked = new byte[payload.Length];
                for (int i = 0; i < payload.Length; i++) masked[i] = (byte)(payload[i] ^ mask[i % 4]);
                try
                {
                    var h = header.ToArray();
                    _stream.Write(h, 0, h.Length);
                    _stream.Write(masked, 0, masked.Length);
                    _stream.Flush();
                    return true;
                }
                catch (IOException)
                {
                    return false;
                }
                catch (ObjectDisposedException)
                {
                    return false;
                }
            }
        }

        private void ReadLoop()
        {
            MemoryStream message = null;
            bool messageCompressed = false;
            int messageCode = 0;
            try
            {
                while (!_closed)
                {
                    int b0 = _stream.ReadByte();
                    int b1 = b0 < 0 ? -1 : _stream.ReadByte();
                    if (b1 < 0) { Shutdown(1006, "", true); return; }
                    bool fin = (b0 & 0x80) != 0, rsv1 = (b0 & 0x40) != 0, rsv2 = (b0 & 0x20) != 0, rsv3 = (b0 & 0x10) != 0;
                    int opcode = b0 & 0x0F;
                    long len = b1 & 0x7F;
                    if (len == 126) { var l = ReadExact(2); len = (l[0] << 8) | l[1]; }
                    else if (len == 127) { var l = ReadExact(8); len = 0; for (int i = 0; i < 8; i++) len = (len << 8) | l[i]; }
                    byte[] mask = (b1 & 0x80) != 0 ? ReadExact(4) : null;
                    var data = ReadExact((int)len);
                    if (mask != null) for (int i = 0; i < data.Length; i++) data[i] ^= mask[i % 4];

                    if (opcode == OpClose)
                    {
                        int code = data.Length >= 2 ? (data[0] << 8) | data[1] : 1005;
                        string reason = data.Length > 2 ? Encoding.UTF8.GetString(data, 2, data.Length - 2) : "";
                        if (!_closeSent) SendFrame(OpClose, data.Length >= 2 ? new[] { data[0], data[1] } : new byte[0]);
                        Shutdown(code, reason, true);
                        return;
                    }
                    if (opcode == OpPing) { SendFrame(OpPong, data); continue; }
                    if (opcode == OpPong) continue;

                    if (opcode != OpContinuation) { messageCode = opcode; messageCompressed = Deflate && rsv1; message = new MemoryStream(); }
                    if (!messageCompressed)
                    {
                        ConnectionRead?.Invoke(this, fin, rsv1, rsv2, rsv3, opcode, new MemoryStream(data));
                        continue;
                    }
                    message.Write(data, 0, data.Length);
                    if (fin)
                    {
                        ConnectionRead?.Invoke(this, true, false, rsv2, rsv3, messageCode, Inflate(message.ToArray()));
                        message = null;
                    }
                }
            }
            catch (Exception)
            {
                Shutdown(1006, "", true);
            }
        }

        private static MemoryStream Inflate(byte[] compressed)
        {
            // RFC 7692, 7.2.2: the sender strips the final 00 00 FF FF of the deflate block.
            var input = new MemoryStream();
            input.Write(compressed, 0, compressed.Length);
            input.Write(new byte[] { 0, 0, 0xFF, 0xFF }, 0, 4);
            input.Position = 0;
            var output = new MemoryStream();
            using (var inflater = new DeflateStream(input, CompressionMode.Decompress))
                inflater.CopyTo(output);
            output.Position = 0;
            return output;
        }

        private byte[] ReadExact(int count)
        {
            var buffer = new byte[count];
            int read = 0;
            while (read < count)
            {
                int n = _stream.Read(buffer, read, count - read);
                if (n <= 0) throw new IOException("connection closed");
                read += n;
            }
            return buffer;
        }

        private void Shutdown(int code, string reason, bool byPeer)
        {
            lock (_writeLock)
            {
                if (_closed) return;
                _closed = true;
                try { _stream?.Dispose(); } catch { }
                try { _client?.Close(); } catch { }
            }
            ConnectionClose?.Invoke(this, code, reason, byPeer);
        }
    }

    /// <summary>Client side: opens the TCP connection and performs the opening handshake.</summary>
    public class WebSocketClientConnection : WebSocketConnection
    {
        private const string AcceptGuid = "258EAFA5-E914-47DA-95CA-C5AB0DC85B11";

        /// <summary>Milliseconds allowed for the TCP connect and for the server's handshake answer.</summary>
        public int HandshakeTimeout { get; set; } = 5000;

        /// <summary>
        /// Connects to aHost:aPort and asks for aResourceName; aOrigin "-" sends no Origin header. Returns
        /// false when the connection or the handshake fails (the server did not answer 101 with the right key).
        /// </summary>
        public bool Start(string aHost, string aPort, string aResourceName, bool aSsl, string aOrigin, string aProtocol, string aExtension)
        {
            var client = new TcpClient();
            try
            {
                var connect = client.BeginConnect(aHost, int.Parse(aPort), null, null);
                if (!connect.AsyncWaitHandle.WaitOne(HandshakeTimeout)) { client.Close(); return false; }
                client.EndConnect(connect);
                Stream stream = client.GetStream();
                if (aSsl)
                {
                    var ssl = new SslStream(stream);
                    ssl.AuthenticateAsClient(aHost);
                    stream = ssl;
                }

                var keyBytes = new byte[16];
                using (var rng = RandomNumberGenerator.Create()) rng.GetBytes(keyBytes);
                string key = Convert.ToBase64String(keyBytes);
                var request = new StringBuilder();
                request.Append("GET ").Append(string.IsNullOrEmpty(aResourceName) ? "/" : aResourceName).Append(" HTTP/1.1\r\n");
                request.Append("Host: ").Append(aHost).Append(':').Append(aPort).Append("\r\n");
                request.Append("Upgrade: websocket\r\nConnection: Upgrade\r\n");
                request.Append("Sec-WebSocket-Key: ").Append(key).Append("\r\n");
                request.Append("Sec-WebSocket-Version: 13\r\n");
                if (!string.IsNullOrEmpty(aOrigin) && aOrigin != "-") request.Append("Origin: ").Append(aOrigin).Append("\r\n");
                if (!string.IsNullOrEmpty(aProtocol) && aProtocol != "-") request.Append("Sec-WebSocket-Protocol: ").Append(aProtocol).Append("\r\n");
                if (!string.IsNullOrEmpty(aExtension) && aExtension != "-") request.Append("Sec-WebSocket-Extensions: ").Append(aExtension).Append("\r\n");
                request.Append("\r\n");
                var bytes = Encoding.ASCII.GetBytes(request.ToString());
                stream.Write(bytes, 0, bytes.Length);
                stream.Flush();

                client.ReceiveTimeout = HandshakeTimeout;
                string answer = ReadHeaders(stream);
                if (answer == null) { client.Close(); return false; }
                var lines = answer.Split(new[] { "\r\n" }, StringSplitOptions.RemoveEmptyEntries);
                if (lines.Length == 0 || !lines[0].StartsWith("HTTP/1.1 101", StringComparison.Ordinal)) { client.Close(); return false; }

                string expected;
                using (var sha = SHA1.Create())
                    expected = Convert.ToBase64String(sha.ComputeHash(Encoding.ASCII.GetBytes(key + AcceptGuid)));
                bool accepted = false;
                Deflate = false;
                foreach (var line in lines)
                {
                    int colon = line.IndexOf(':');
                    if (colon <= 0) continue;
                    string name = line.Substring(0, colon).Trim(), value = line.Substring(colon + 1).Trim();
                    if (name.Equals("Sec-WebSocket-Accept", StringComparison.OrdinalIgnoreCase)) accepted = value == expected;
                    if (name.Equals("Sec-WebSocket-Extensions", StringComparison.OrdinalIgnoreCase) && value.StartsWith("permessage-deflate", StringComparison.OrdinalIgnoreCase)) Deflate = true;
                }
                if (!accepted) { client.Close(); return false; }
                Attach(client, stream);
                return true;
            }
            catch (Exception)
            {
                client.Close();
                return false;
            }
        }

        /// <summary>Reads the answer up to the empty line; null when the server closes or times out first.</summary>
        private static string ReadHeaders(Stream stream)
        {
            var sb = new StringBuilder();
            while (sb.Length < 16384)
            {
                int b = stream.ReadByte();
                if (b < 0) return null;
                sb.Append((char)b);
                if (sb.Length >= 4 && sb[sb.Length - 1] == '\n' && sb[sb.Length - 2] == '\r' && sb[sb.Length - 3] == '\n' && sb[sb.Length - 4] == '\r')
                    return sb.ToString();
            }
            return null;
        }
    }
}
