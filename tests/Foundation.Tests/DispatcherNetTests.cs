using System.Net;
using System.Net.Sockets;
using System.Threading;
using Dispatcher.Net;
using Xunit;

namespace Foundation.Tests
{
    public class DispatcherNetTests
    {
        private static int FreePort()
        {
            var l = new TcpListener(IPAddress.Loopback, 0);
            l.Start();
            int port = ((IPEndPoint)l.LocalEndpoint).Port;
            l.Stop();
            return port;
        }

        [Fact]
        public void ClientMessageReachesServer()
        {
            string received = null;
            var arrived = new ManualResetEventSlim();
            var connected = new ManualResetEventSlim();
            using (var server = new CNetServer { HostIp = "127.0.0.1", HostPort = FreePort() })
            {
                server.OnReceive = s => { received = s; arrived.Set(); };
                server.StartServer();
                var client = new CNetClient { HostIp = "127.0.0.1", HostPort = server.HostPort };
                client.OnConnect = e => connected.Set();
                client.Connect();
                try
                {
                    Assert.True(connected.Wait(10000), "client did not connect");
                    Assert.True(client.Send("hello dispatcher") > 0);
                    Assert.True(arrived.Wait(10000), "server got nothing");
                    Assert.Equal("hello dispatcher", received);
                    Assert.Single(server.Clients);
                }
                finally
                {
                    server.StopServer();
                    client.Close();
                }
            }
        }

        [Fact]
        public void StoppedServerStartsAgainOnTheSamePort()
        {
            using (var server = new CNetServer { HostIp = "127.0.0.1", HostPort = FreePort() })
            {
                server.StartServer();
                server.StopServer();
                server.StartServer();
                using (var raw = new TcpClient("127.0.0.1", server.HostPort))
                    Assert.True(raw.Connected);
            }
        }

        [Fact]
        public void JsonLinesAreDeliveredWholeAndPartialLineWaits()
        {
            var got = new System.Collections.Concurrent.BlockingCollection<string>();
            using (var server = new CNetServer { HostIp = "127.0.0.1", HostPort = FreePort(), TypeOfProtocol = TYPEOFPROTOCOL.tpJSON })
            {
                server.OnReceive = s => got.Add(s);
                server.StartServer();
                using (var raw = new TcpClient("127.0.0.1", server.HostPort))
                {
                    var buf = System.Text.Encoding.ASCII.GetBytes("{\"a\":1}\n{\"b\"");
                    raw.GetStream().Write(buf, 0, buf.Length);
                    Assert.True(got.TryTake(out var first, 10000));
                    Assert.Equal("{\"a\":1}\n", first);
                    buf = System.Text.Encoding.ASCII.GetBytes(":2}\n");
                    raw.GetStream().Write(buf, 0, buf.Length);
                    Assert.True(got.TryTake(out var second, 10000));
                    Assert.Equal("{\"b\":2}\n", second);
                    server.StopServer();
                }
            }
        }

        [Fact]
        public void PeerClosingAfterAPartialJsonLineIsSeenAsClosed()
        {
            var closed = new ManualResetEventSlim();
            var got = new System.Collections.Concurrent.BlockingCollection<string>();
            using (var server = new CNetServer { HostIp = "127.0.0.1", HostPort = FreePort(), TypeOfProtocol = TYPEOFPROTOCOL.tpJSON })
            {
                server.OnReceive = s => got.Add(s);
                server.OnClose = e => closed.Set();
                server.StartServer();
                using (var raw = new TcpClient("127.0.0.1", server.HostPort))
                {
                    var buf = System.Text.Encoding.ASCII.GetBytes("{\"a\":1}\n{\"b\"");
                    raw.GetStream().Write(buf, 0, buf.Length);
                    Assert.True(got.TryTake(out var first, 10000));
                }
                try
                {
                    Assert.True(closed.Wait(10000), "the server did not see the peer close");
                    Assert.Empty(server.Clients);
                }
                finally
                {
                    server.StopServer();
                }
            }
        }

        [Fact]
        public void StopServerWhileClientsLeaveStopsThemAll()
        {
            using (var server = new CNetServer { HostIp = "127.0.0.1", HostPort = FreePort() })
            {
                server.StartServer();
                var clients = new TcpClient[10];
                for (var i = 0; i < clients.Length; i++) clients[i] = new TcpClient("127.0.0.1", server.HostPort);
                while (server.Clients.Count < clients.Length) Thread.Sleep(10);
                foreach (var client in clients) client.Close();
                server.StopServer();
                Assert.Empty(server.Clients);
            }
        }
    }
}
