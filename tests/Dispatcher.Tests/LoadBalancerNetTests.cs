using System;
using System.Collections.Concurrent;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using System.Threading.Tasks;
using apd.Sockets;
using apd.Sockets.Default;
using apd.Sockets.Deflate;
using LoadBalancer.Net;
using LoadBalancer.Net.LoadBalancerQueryService;
using Xunit;

namespace Dispatcher.Tests
{
    /// <summary>058: the deflate socket and the rebalance rule.</summary>
    public class LoadBalancerNetTests
    {
        [Fact]
        public void DeflateSocket_SendsAndReceivesADeflatedMessage()
        {
            var listener = new ApdSocketListener(new IPEndPoint(IPAddress.Loopback, 0), new ApdSocketListenerOptions());
            var factory = new ApdSocketFactoryDefault(listener);
            factory.MessageExtensions.RegisterExtension(new ApdSocketDeflateExtension());
            listener.Standards.RegisterStandard(factory);
            listener.Start();
            try
            {
                ApdSocket peer = null;
                var echo = Task.Run(async () =>
                {
                    peer = await listener.AcceptApdSocketAsync();
                    var text = await peer.ReadStringAsync(new CancellationTokenSource(10000).Token);
                    peer.WriteString(text.ToUpperInvariant());
                });
                var message = string.Concat(Enumerable.Repeat("load balancer message ", 50));
                var received = new BlockingCollection<string>();
                using (var socket = new ApdDeflateSocket(CancellationToken.None))
                {
                    Assert.False(socket.Connect(IPAddress.Loopback, listener.LocalEndPoint.Port));
                    socket.EventReceive = (s, m) => received.Add(m);
                    Assert.True(socket.Send(message) > 0);
                    string answer;
                    Assert.True(received.TryTake(out answer, 10000));
                    Assert.Equal(message.ToUpperInvariant(), answer);
                }
                Assert.True(echo.Wait(10000));
                Assert.True(peer.IsCompressed);
            }
            finally
            {
                listener.Stop();
            }
        }

        [Fact]
        public void DeflateSocket_FramesLongMessagesDeflatedAndShortOnesPlain()
        {
            var server = new TcpListener(IPAddress.Loopback, 0);
            server.Start();
            try
            {
                using (var socket = new ApdDeflateSocket(CancellationToken.None))
                {
                    Assert.Equal(-2, socket.Send("not connected"));
                    Assert.False(socket.Connect("127.0.0.1", ((IPEndPoint)server.LocalEndpoint).Port));
                    using (var client = server.AcceptTcpClient())
                    {
                        client.ReceiveTimeout = 10000;
                        var stream = client.GetStream();
                        var handshake = new StreamReader(stream, Encoding.UTF8, false, 1);
                        Assert.Contains("permessage-deflate", ReadLine(stream));

                        var shortMessage = new string('a', 199);
                        var longMessage = new string('b', 200);
                        socket.Send(shortMessage);
                        socket.Send(longMessage);

                        uint header;
                        var data = ReadFrame(stream, out header);
                        Assert.Equal(0u, header & 0x80000000);
                        Assert.Equal(shortMessage, Encoding.UTF8.GetString(data));

                        data = ReadFrame(stream, out header);
                        Assert.NotEqual(0u, header & 0x80000000);
                        Assert.True(data.Length < 200);
                        using (var inflate = new StreamReader(new DeflateStream(new MemoryStream(data), CompressionMode.Decompress)))
                            Assert.Equal(longMessage, inflate.ReadToEnd());
                    }
                }
                // Nothing listens on the port any more.
                var closedPort = ((IPEndPoint)server.LocalEndpoint).Port;
                server.Stop();
                using (var socket = new ApdDeflateSocket(CancellationToken.None))
                    Assert.True(socket.Connect(IPAddress.Loopback, closedPort));
            }
            finally
            {
                server.Stop();
            }
        }

        private static string ReadLine(Stream stream)
        {
            var line = new StringBuilder();
            int b;
            while ((b = stream.ReadByte()) >= 0 && b != '\n') line.Append((char)b);
            return line.ToString();
        }

        private static byte[] ReadFrame(Stream stream, out uint header)
        {
            var head = ReadExact(stream, 4);
            header = BitConverter.ToUInt32(head, 0);
            return ReadExact(stream, (int)(header & 0x7FFFFFFF));
        }

        private static byte[] ReadExact(Stream stream, int count)
        {
            var buffer = new byte[count];
            for (int read = 0; read < count;)
            {
                var n = stream.Read(buffer, read, count - read);
                if (n <= 0) throw new EndOfStreamException();
                read += n;
            }
            return buffer;
        }

        [Fact]
        public void RebalanceRule_MovesOnlyTheExcessToAvailableServersWithRoom()
        {
            var loads = new[]
            {
                new ServerLoad { Key = "a", ClientCount = 9, MaximumInstances = 4, Available = true },
                new ServerLoad { Key = "b", ClientCount = 3, MaximumInstances = 5, Available = true },
                new ServerLoad { Key = "c", ClientCount = 0, MaximumInstances = 10, Available = false },
                new ServerLoad { Key = "d", ClientCount = 1, MaximumInstances = 3, Available = true }
            };
            var moves = LoadBalancerQuery.PlanRebalance(loads);
            // a has 5 too many: b and d have 2 places each, c may take none; one session stays on a.
            Assert.Equal(new[] { "a>b:2", "a>d:2" }, moves.Select(m => $"{m.From}>{m.To}:{m.Sessions}").ToArray());
            Assert.Equal(5, loads[0].ClientCount);

            var limited = new[]
            {
                new ServerLoad { Key = "a", ClientCount = 9, MaximumInstances = 4, Available = true },
                new ServerLoad { Key = "b", ClientCount = 0, MaximumInstances = 5, Available = true },
                new ServerLoad { Key = "d", ClientCount = 0, MaximumInstances = 9, Available = true }
            };
            moves = LoadBalancerQuery.PlanRebalance(limited, null, "b", 3);
            Assert.Equal(new[] { "a>b:3" }, moves.Select(m => $"{m.From}>{m.To}:{m.Sessions}").ToArray());
        }
    }
}
