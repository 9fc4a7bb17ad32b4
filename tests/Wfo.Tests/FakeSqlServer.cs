// Test helper: a small SQL Server stand-in on 127.0.0.1 that speaks the part of the TDS protocol the
// SqlClient of the framework uses (pre-login without encryption, SQL login, SQL batches and
// sp_executesql calls), so the parts' own SqlConnection code runs as it does against SQL Server.
// Each statement is answered with the latest table whose key its text contains and whose condition on
// its parameters, where one is given, it meets (no result when none does), and recorded with its
// parameters, so that a test can check what the code read and wrote.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace Wfo.Tests
{
    public sealed class FakeSqlServer : IDisposable
    {
        public sealed class Statement
        {
            public string Sql;
            public Dictionary<string, object> Parameters = new Dictionary<string, object>();
            public object this[string name] => Parameters[name];
        }

        private sealed class Table
        {
            public string Key;
            public string[] Names;
            public Type[] Types;
            public List<object[]> Rows = new List<object[]>();
            public string Error;
            public Func<Statement, bool> When;
        }

        private static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };
        private readonly TcpListener _listener;
        private readonly List<Table> _tables = new List<Table>();
        private readonly List<Statement> _statements = new List<Statement>();
        private readonly List<TcpClient> _clients = new List<TcpClient>();

        public int Port { get; }

        /// <summary>The user, password and database of each login, in order.</summary>
        public readonly List<string[]> Logins = new List<string[]>();

        public string ConnectionString =>
            $"Data Source=127.0.0.1,{Port};Initial Catalog=DITTA1;User ID=sa;Password=pwd;Connect Timeout=5;Pooling=false";

        public FakeSqlServer()
        {
            _listener = new TcpListener(IPAddress.Loopback, 0);
            _listener.Start();
            Port = ((IPEndPoint)_listener.LocalEndpoint).Port;
            new Thread(Accept) { IsBackground = true }.Start();
        }

        /// <summary>
        /// The answer to statements whose text contains key (the latest answer given first): the first row names the columns
        /// ("NAME:Type", the type a System type name, String when left out), the others are the values.
        /// </summary>
        public void Answer(string key, params object[][] rows) => Answer(key, null, rows);

        /// <summary>As above, for the statements that also meet the condition when (on their parameters).</summary>
        public void Answer(string key, Func<Statement, bool> when, params object[][] rows)
        {
            var columns = rows[0].Cast<string>().ToArray();
            var table = new Table
            {
                Key = key,
                Names = columns.Select(c => c.Split(':')[0]).ToArray(),
                Types = columns.Select(c => Type.GetType("System." + (c.Contains(":") ? c.Split(':')[1] : "String"), true)).ToArray(),
                When = when,
            };
            table.Rows.AddRange(rows.Skip(1));
            lock (_tables) _tables.Insert(0, table);
        }

        /// <summary>Statements whose text contains key fail with this SQL Server error.</summary>
        public void Fail(string key, string message)
        {
            lock (_tables) _tables.Insert(0, new Table { Key = key, Error = message });
        }

        public Statement[] Executed(string textPart)
        {
            lock (_statements) return _statements.Where(s => s.Sql.IndexOf(textPart, StringComparison.OrdinalIgnoreCase) >= 0).ToArray();
        }

        public void Dispose()
        {
            _listener.Stop();
            lock (_clients) foreach (var c in _clients) c.Close();
        }

        private void Accept()
        {
            while (true)
            {
                TcpClient client;
                try { client = _listener.AcceptTcpClient(); }
                catch { return; }
                lock (_clients) _clients.Add(client);
                new Thread(() => Serve(client)) { IsBackground = true }.Start();
            }
        }

        private void Serve(TcpClient client)
        {
            try
            {
                var stream = client.GetStream();
                while (true)
                {
                    var message = ReadMessage(stream, out byte type);
                    if (message == null) return;
                    switch (type)
                    {
                        case 0x12: Send(stream, PreLoginReply()); break;
                        case 0x10: lock (Logins) Logins.Add(Login(message)); Send(stream, LoginReply()); break;
                        case 0x01: Send(stream, Run(Batch(message), false)); break;
                        case 0x03: Send(stream, Run(Rpc(message), true)); break;
                        case 0x06: Send(stream, Done(0xFD, 0x0020, 0)); break;
                        default: Send(stream, Done(0xFD, 0, 0)); break;
                    }
                }
            }
            catch (IOException) { }
            catch (ObjectDisposedException) { }
            finally { client.Close(); }
        }

        // ---- packets ----

        private static byte[] ReadMessage(NetworkStream stream, out byte type)
        {
            type = 0;
            var body = new MemoryStream();
            var header = new byte[8];
            while (true)
            {
                if (!ReadExactly(stream, header, 8)) return null;
                type = header[0];
                int length = (header[2] << 8) | header[3];
                var data = new byte[length - 8];
                if (!ReadExactly(stream, data, data.Length)) return null;
                body.Write(data, 0, data.Length);
                if ((header[1] & 0x01) != 0) return body.ToArray();
            }
        }

        private static bool ReadExactly(NetworkStream stream, byte[] buffer, int count)
        {
            int read = 0;
            while (read < count)
            {
                int n = stream.Read(buffer, read, count - read);
                if (n <= 0) return false;
                read += n;
            }
            return true;
        }

        private static void Send(NetworkStream stream, byte[] payload)
        {
            const int max = 4096 - 8;
            int offset = 0;
            byte id = 1;
            do
            {
                int n = Math.Min(max, payload.Length - offset);
                bool last = offset + n >= payload.Length;
                var packet = new byte[n + 8];
                packet[0] = 0x04;
                packet[1] = (byte)(last ? 0x01 : 0x00);
                packet[2] = (byte)((n + 8) >> 8);
                packet[3] = (byte)(n + 8);
                packet[6] = id++;
                Buffer.BlockCopy(payload, offset, packet, 8, n);
                stream.Write(packet, 0, packet.Length);
                offset += n;
            } while (offset < payload.Length);
            stream.Flush();
        }

        private static byte[] PreLoginReply()
        {
            // VERSION, ENCRYPTION (not supported: the login and the session stay in clear), INSTOPT, MARS.
            var options = new[] { new byte[] { 15, 0, 0x07, 0xD0, 0, 0 }, new byte[] { 0x02 }, new byte[] { 0x00 }, new byte[] { 0x00 } };
            var w = new MemoryStream();
            int offset = options.Length * 5 + 1;
            for (int i = 0; i < options.Length; i++)
            {
                w.WriteByte((byte)(i == 3 ? 4 : i));
                w.WriteByte((byte)(offset >> 8)); w.WriteByte((byte)offset);
                w.WriteByte(0); w.WriteByte((byte)options[i].Length);
                offset += options[i].Length;
            }
            w.WriteByte(0xFF);
            foreach (var o in options) w.Write(o, 0, o.Length);
            return w.ToArray();
        }

        private static string[] Login(byte[] m)
        {
            // LOGIN7: (offset, characters) of the user name at 40, the password at 44 (each byte's halves
            // swapped, then XOR 0xA5) and the database at 68.
            string Text(int at, bool password) => Encoding.Unicode.GetString(m.Skip(BitConverter.ToUInt16(m, at)).Take(BitConverter.ToUInt16(m, at + 2) * 2)
                .Select(b => password ? (byte)(((b ^ 0xA5) << 4 | (b ^ 0xA5) >> 4) & 0xFF) : b).ToArray());
            return new[] { Text(40, false), Text(44, true), Text(68, false) };
        }

        private static byte[] LoginReply()
        {
            var w = new Writer();
            var name = Encoding.Unicode.GetBytes("FakeSqlServer");
            w.Byte(0xAD); w.UShort(1 + 4 + 1 + name.Length + 4);
            w.Byte(1); w.Bytes(0x74, 0x00, 0x00, 0x04);
            w.Byte((byte)(name.Length / 2)); w.Bytes(name);
            w.Bytes(15, 0, 0x07, 0xD0);
            // ENVCHANGE: the default collation, which SqlClient sends back with string parameters.
            w.Byte(0xE3); w.UShort(1 + 1 + Collation.Length + 1); w.Byte(7); w.Byte((byte)Collation.Length); w.Bytes(Collation); w.Byte(0);
            w.Bytes(Done(0xFD, 0, 0));
            return w.ToArray();
        }

        // ---- requests ----

        private static Statement Batch(byte[] message)
        {
            int headers = BitConverter.ToInt32(message, 0);
            return new Statement { Sql = Encoding.Unicode.GetString(message, headers, message.Length - headers) };
        }

        private static Statement Rpc(byte[] message)
        {
            var r = new Reader(message, BitConverter.ToInt32(message, 0));
            int nameLength = r.UShort();
            string proc = nameLength == 0xFFFF ? "#" + r.UShort() : Encoding.Unicode.GetString(r.Bytes(nameLength * 2));
            r.UShort();
            var values = new List<KeyValuePair<string, object>>();
            while (!r.End)
            {
                string name = Encoding.Unicode.GetString(r.Bytes(r.Byte() * 2));
                r.Byte();
                values.Add(new KeyValuePair<string, object>(name, r.Value()));
            }
            if (proc != "#10" && proc != "sp_executesql")
                return new Statement { Sql = proc, Parameters = values.ToDictionary(v => v.Key, v => v.Value) };
            var statement = new Statement { Sql = (string)values[0].Value };
            foreach (var v in values.Skip(2)) statement.Parameters[v.Key.TrimStart('@')] = v.Value;
            return statement;
        }

        // ---- answers ----

        private byte[] Run(Statement statement, bool rpc)
        {
            lock (_statements) _statements.Add(statement);
            Table table;
            lock (_tables) table = _tables.FirstOrDefault(t => statement.Sql.IndexOf(t.Key, StringComparison.OrdinalIgnoreCase) >= 0 && (t.When == null || t.When(statement)));
            var w = new Writer();
            long count = 0;
            ushort status = 0x0010;
            if (table != null && table.Error != null)
            {
                var text = Encoding.Unicode.GetBytes(table.Error);
                var server = Encoding.Unicode.GetBytes("FakeSqlServer");
                w.Byte(0xAA); w.UShort(4 + 1 + 1 + 2 + text.Length + 1 + server.Length + 1 + 4);
                w.Int(50000); w.Byte(1); w.Byte(16);
                w.UShort(text.Length / 2); w.Bytes(text);
                w.Byte((byte)(server.Length / 2)); w.Bytes(server);
                w.Byte(0); w.Int(1);
                status = 0x0002;
            }
            else if (table != null)
            {
                w.Byte(0x81); w.UShort(table.Names.Length);
                for (int i = 0; i < table.Names.Length; i++)
                {
                    w.Int(0); w.UShort(0x0001);
                    TypeInfo(w, table.Types[i], table.Rows.Select(row => row[i]));
                    w.Byte((byte)table.Names[i].Length); w.Bytes(Encoding.Unicode.GetBytes(table.Names[i]));
                }
                foreach (var row in table.Rows)
                {
                    w.Byte(0xD1);
                    for (int i = 0; i < row.Length; i++) Value(w, table.Types[i], row[i], table.Rows.Select(x => x[i]));
                }
                count = table.Rows.Count;
            }
            if (!rpc) { w.Bytes(Done(0xFD, status, count)); return w.ToArray(); }
            w.Bytes(Done(0xFF, (ushort)(status | 0x0001), count));
            w.Byte(0x79); w.Int(0);
            w.Bytes(Done(0xFE, 0, 0));
            return w.ToArray();
        }

        private static byte[] Done(byte token, ushort status, long count)
        {
            var w = new Writer();
            w.Byte(token); w.UShort(status); w.UShort(0xC1); w.Long(count);
            return w.ToArray();
        }

        private static int Scale(IEnumerable<object> values) =>
            values.Where(v => v != null).Select(v => (decimal.GetBits((decimal)v)[3] >> 16) & 0xFF).DefaultIfEmpty(0).Max();

        private static void TypeInfo(Writer w, Type type, IEnumerable<object> values)
        {
            if (type == typeof(string)) { w.Byte(0xE7); w.UShort(8000); w.Bytes(Collation); }
            else if (type == typeof(int)) { w.Byte(0x26); w.Byte(4); }
            else if (type == typeof(short)) { w.Byte(0x26); w.Byte(2); }
            else if (type == typeof(byte)) { w.Byte(0x26); w.Byte(1); }
            else if (type == typeof(long)) { w.Byte(0x26); w.Byte(8); }
            else if (type == typeof(bool)) { w.Byte(0x68); w.Byte(1); }
            else if (type == typeof(double)) { w.Byte(0x6D); w.Byte(8); }
            else if (type == typeof(DateTime)) { w.Byte(0x6F); w.Byte(8); }
            else if (type == typeof(decimal)) { w.Byte(0x6A); w.Byte(17); w.Byte(38); w.Byte((byte)Scale(values)); }
            else if (type == typeof(Guid)) { w.Byte(0x24); w.Byte(16); }
            else throw new NotSupportedException(type.Name);
        }

        private static void Value(Writer w, Type type, object value, IEnumerable<object> column)
        {
            if (type == typeof(string))
            {
                if (value == null) { w.UShort(0xFFFF); return; }
                var bytes = Encoding.Unicode.GetBytes((string)value);
                w.UShort(bytes.Length); w.Bytes(bytes);
                return;
            }
            if (value == null) { w.Byte(0); return; }
            if (type == typeof(int)) { w.Byte(4); w.Int((int)value); }
            else if (type == typeof(short)) { w.Byte(2); w.Bytes(BitConverter.GetBytes((short)value)); }
            else if (type == typeof(byte)) { w.Byte(1); w.Byte((byte)value); }
            else if (type == typeof(long)) { w.Byte(8); w.Long((long)value); }
            else if (type == typeof(bool)) { w.Byte(1); w.Byte((byte)((bool)value ? 1 : 0)); }
            else if (type == typeof(double)) { w.Byte(8); w.Bytes(BitConverter.GetBytes((double)value)); }
            else if (type == typeof(Guid)) { w.Byte(16); w.Bytes(((Guid)value).ToByteArray()); }
            else if (type == typeof(DateTime))
            {
                var d = (DateTime)value;
                w.Byte(8); w.Int((d.Date - new DateTime(1900, 1, 1)).Days); w.Int((int)Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3));
            }
            else
            {
                var d = (decimal)value;
                int scale = Scale(column);
                var scaled = decimal.Truncate(d * (decimal)Math.Pow(10, scale));
                var bits = decimal.GetBits(Math.Abs(scaled));
                w.Byte(17); w.Byte((byte)(d < 0 ? 0 : 1)); w.Int(bits[0]); w.Int(bits[1]); w.Int(bits[2]); w.Int(0);
            }
        }

        private sealed class Writer
        {
            private readonly MemoryStream _s = new MemoryStream();
            public void Byte(byte b) => _s.WriteByte(b);
            public void Bytes(params byte[] b) => _s.Write(b, 0, b.Length);
            public void UShort(int v) => Bytes((byte)v, (byte)(v >> 8));
            public void Int(int v) => Bytes(BitConverter.GetBytes(v));
            public void Long(long v) => Bytes(BitConverter.GetBytes(v));
            public byte[] ToArray() => _s.ToArray();
        }

        /// <summary>Reads the parameters of an RPC request (TYPE_INFO and value of the common types).</summary>
        private sealed class Reader
        {
            private readonly byte[] _b;
            private int _p;
            public Reader(byte[] b, int p) { _b = b; _p = p; }
            public bool End => _p >= _b.Length;
            public byte Byte() => _b[_p++];
            public int UShort() { int v = BitConverter.ToUInt16(_b, _p); _p += 2; return v; }
            public int Int() { int v = BitConverter.ToInt32(_b, _p); _p += 4; return v; }
            public byte[] Bytes(int n) { var r = new byte[n]; Buffer.BlockCopy(_b, _p, r, 0, n); _p += n; return r; }

            public object Value()
            {
                byte type = Byte();
                switch (type)
                {
                    case 0x30: return Byte();
                    case 0x32: return Byte() != 0;
                    case 0x34: return BitConverter.ToInt16(Bytes(2), 0);
                    case 0x38: return Int();
                    case 0x7F: return BitConverter.ToInt64(Bytes(8), 0);
                    case 0x26: case 0x68: case 0x6D: case 0x6F: case 0x24:
                        {
                            Byte();
                            int n = Byte();
                            if (n == 0) return null;
                            var v = Bytes(n);
                            if (type == 0x68) return v[0] != 0;
                            if (type == 0x24) return new Guid(v);
                            if (type == 0x6D) return n == 4 ? (object)BitConverter.ToSingle(v, 0) : BitConverter.ToDouble(v, 0);
                            if (type == 0x6F)
                                return new DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(v, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(v, 4) / 0.3));
                            return n == 1 ? v[0] : n == 2 ? BitConverter.ToInt16(v, 0) : n == 4 ? BitConverter.ToInt32(v, 0) : (object)BitConverter.ToInt64(v, 0);
                        }
                    case 0x6A: case 0x6C:
                        {
                            Byte(); Byte(); int scale = Byte();
                            int n = Byte();
                            if (n == 0) return null;
                            var v = Bytes(n);
                            var d = new decimal(BitConverter.ToInt32(v, 1), n > 5 ? BitConverter.ToInt32(v, 5) : 0, n > 9 ? BitConverter.ToInt32(v, 9) : 0, v[0] == 0, (byte)scale);
                            return d;
                        }
                    case 0xE7: case 0xEF: case 0xA7: case 0xAF: case 0xA5: case 0xAD:
                        {
                            int max = UShort();
                            bool text = type != 0xA5 && type != 0xAD;
                            if (text) Bytes(5);
                            byte[] data;
                            if (max == 0xFFFF)
                            {
                                long total = BitConverter.ToInt64(Bytes(8), 0);
                                if (total == -1) return null;
                                var all = new MemoryStream();
                                for (int chunk = Int(); chunk != 0; chunk = Int()) all.Write(Bytes(chunk), 0, chunk);
                                data = all.ToArray();
                            }
                            else
                            {
                                int n = UShort();
                                if (n == 0xFFFF) return null;
                                data = Bytes(n);
                            }
                            return !text ? data : (object)(type == 0xE7 || type == 0xEF ? Encoding.Unicode.GetString(data) : Encoding.GetEncoding(1252).GetString(data));
                        }
                    case 0x63: case 0x23:
                        {
                            Int(); Bytes(5);
                            int n = Int();
                            if (n == -1) return null;
                            var data = Bytes(n);
                            return type == 0x63 ? Encoding.Unicode.GetString(data) : Encoding.GetEncoding(1252).GetString(data);
                        }
                    default:
                        throw new NotSupportedException("TDS type 0x" + type.ToString("X2"));
                }
            }
        }
    }
}
