using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.Threading;
using Newtonsoft.Json.Linq;
using QuaveVan;
using Xunit;

namespace Dispatcher.Tests
{
    /// <summary>The load-balancer master (009): its web routes and the servers on its socket.</summary>
    [Collection("Master")]
    public class MasterTests
    {
        private readonly VbrPathFixture _vbr;

        public MasterTests(VbrPathFixture vbr)
        {
            _vbr = vbr;
        }

        private static HttpResponseMessage Send(RunningMaster master, HttpMethod method, string path, params string[] form)
        {
            var request = new HttpRequestMessage(method, master.HttpBase + path);
            if (form.Length > 0)
                request.Content = new FormUrlEncodedContent(Enumerable.Range(0, form.Length / 2).Select(i => new KeyValuePair<string, string>(form[2 * i], form[2 * i + 1])));
            return master.Http.SendAsync(request).Result;
        }

        private static HttpResponseMessage SessionRequest(RunningMaster master, string key)
        {
            return master.Http.GetAsync(master.HttpBase + "app/page?ssid=" + key + "-1").Result;
        }

        [Fact]
        public void GetRemoteServerList_ListsTheServersOfTheVbrPath()
        {
            var master = _vbr.Master;
            {
                var response = master.Http.GetAsync(master.HttpBase + "master/admin?getremoteserverlist").Result;
                Assert.Equal(HttpStatusCode.OK, response.StatusCode);
                var servers = (JArray)JObject.Parse(response.Content.ReadAsStringAsync().Result)["Servers"];
                Assert.Equal("autorun-1", (string)servers.Single()["InstanceID"]);

                // Only a request with exactly one query parameter is an RPC command.
                var twoParameters = master.Http.GetAsync(master.HttpBase + "master/admin?getremoteserverlist&x=1").Result;
                Assert.Equal(HttpStatusCode.NotImplemented, twoParameters.StatusCode);
            }
        }

        [Fact]
        public void SlaveRoutes_AddUpdateAndReportSlaves()
        {
            var master = _vbr.Master;
            {
                var file = Path.Combine(_vbr.Root, "Dispatcher", "rdpservers.ini");
                Assert.Equal(HttpStatusCode.OK, Send(master, HttpMethod.Post, "master/admin/addslave",
                    "slavedesc", "Slave A", "slaveip", "10.9.8.7:8080", "maxsession", "3", "baseuri", "http://10.9.8.7:9090/").StatusCode);
                var saved = JArray.Parse(File.ReadAllText(file)).Single(s => (string)s["ipServer"] == "10.9.8.7:8080");
                Assert.Equal("Slave A", (string)saved["description"]);
                Assert.Equal(3, (int)saved["maxSession"]);

                Assert.Equal(HttpStatusCode.OK, Send(master, HttpMethod.Put, "master/admin/updslave",
                    "slavekey", "10.9.8.7:8080", "slavedesc", "Slave A2", "slaveip", "10.9.8.7:8081", "maxsession", "5", "baseuri", "http://10.9.8.7:9091/").StatusCode);
                saved = JArray.Parse(File.ReadAllText(file)).Single(s => ((string)s["ipServer"]).StartsWith("10.9.8.7:", StringComparison.Ordinal));
                Assert.Equal("Slave A2", (string)saved["description"]);
                Assert.Equal("10.9.8.7:8081", (string)saved["ipServer"]);
                Assert.Equal(0, (int)saved["maxSession"]);

                Assert.Equal(HttpStatusCode.OK, Send(master, HttpMethod.Post, "master/admin/slavestatus", "slaveip", "10.9.8.7:8081", "status", "Normal").StatusCode);
                Assert.Equal(ServerStatus.Normal, master.Server.GetRemoteServer().GetServerInfo("10.9.8.7").Status);
                Assert.Equal(HttpStatusCode.OK, Send(master, HttpMethod.Post, "master/admin/testslave", "slaveip", "10.9.8.7:8081").StatusCode);

                // A status for a slave the master does not know, or one that is no status, fails.
                Assert.Equal(HttpStatusCode.InternalServerError, Send(master, HttpMethod.Post, "master/admin/slavestatus", "slaveip", "10.1.1.1", "status", "Normal").StatusCode);
                Assert.Equal(HttpStatusCode.InternalServerError, Send(master, HttpMethod.Post, "master/admin/slavestatus", "slaveip", "10.9.8.7", "status", "Sleeping").StatusCode);
            }
        }

        [Fact]
        public void Slave_AssociatesOverTheSocket_AndRequestsOfItsSessionsAreRedirected()
        {
            var master = _vbr.Master;
            using (var slave = new SlaveConnection(master.SocketPort))
            {
                Assert.Equal(HttpStatusCode.NotFound, SessionRequest(master, "keyassoc").StatusCode);

                var reply = slave.Associate("keyassoc", "inst-assoc", 2, 2, "http://slave-a.test:9090/");
                Assert.NotNull(reply);
                Assert.True((bool)reply["result"]["associate"]["Authenticated"]);
                Assert.Equal("inst-assoc", (string)reply["result"]["id"]);

                var redirect = SessionRequest(master, "keyassoc");
                Assert.Equal(HttpStatusCode.SeeOther, redirect.StatusCode);
                Assert.StartsWith("http://slave-a.test:9090/", redirect.Headers.Location.ToString());
            }
        }

        [Fact]
        public void SocketRequests_FaultsAreAnswered()
        {
            var master = _vbr.Master;
            using (var slave = new SlaveConnection(master.SocketPort))
            {
                // A whole JSON object is not a request: the master wraps what it reads in braces.
                Assert.Equal(-1000, (int)slave.Request("{\"associate\":{}}")["result"]["error"]["code"]);
                Assert.Equal(-1001, (int)slave.Request("\"nosuchcommand\":{},\"id\":\"7\"")["result"]["error"]["code"]);
                Assert.Equal(-1002, (int)slave.Request("\"associate\":{\"Guidkey\":\"key-x\"},\"id\":\"8\"")["result"]["error"]["code"]);
            }
        }

        [Fact]
        public void SessionsOfADisconnectedServerWithNoClients_ArePurged()
        {
            var master = _vbr.Master;
            using (var slave = new SlaveConnection(master.SocketPort))
            {
                Assert.NotNull(slave.Associate("keypurge", "inst-purge", 0, 0));
                Assert.Equal(HttpStatusCode.SeeOther, SessionRequest(master, "keypurge").StatusCode);
            }

            // The clean-up timer runs 5 s after the start and then every 10 s.
            var deadline = DateTime.Now.AddSeconds(20);
            while (SessionRequest(master, "keypurge").StatusCode == HttpStatusCode.SeeOther && DateTime.Now < deadline)
                Thread.Sleep(250);
            Assert.Equal(HttpStatusCode.NotFound, SessionRequest(master, "keypurge").StatusCode);
        }

        [Fact]
        public void ServersOfTheVbrPath_StayInTheSnapshotAfterTheCleanUp()
        {
            var master = _vbr.Master;
            var file = Path.Combine(_vbr.Root, "config", "snapshots.json");

            // The clean-up runs 5 s after the start and then every 10 s; the snapshot every 4 s.
            Thread.Sleep(TimeSpan.FromSeconds(16));
            JObject snapshot = null;
            for (var i = 0; snapshot == null && i < 50; i++)
            {
                try { snapshot = JObject.Parse(File.ReadAllText(file)); }
                catch (Exception) { Thread.Sleep(100); }
            }

            Assert.NotNull(snapshot["Applications"]["autorun-1"]);
        }

        [Fact]
        public void RebalanceTimer_MovesTheExcessToAConnectedServerWithNoClients()
        {
            var master = _vbr.Master;
            using (var busy = new SlaveConnection(master.SocketPort))
            using (var idle = new SlaveConnection(master.SocketPort))
            {
                Assert.NotNull(busy.Associate("keybusy", "inst-busy", 6, 2));
                Assert.NotNull(idle.Associate("keyidle", "inst-idle", 0, 10, "http://idle.test:9090/"));

                // The rebalance timer runs 5 s after the start and then every 60 s; the clean-up runs
                // meanwhile and keeps the idle server, whose connection lasts. The busy server is told
                // where its sessions go.
                var order = busy.Receive(75);
                Assert.NotNull(order);
                var move = order["result"]["rebalance"];
                Assert.Equal("keybusy", (string)move["From"]);
                Assert.Equal("keyidle", (string)move["To"]);
                Assert.Equal("http://idle.test:9090/", (string)move["BaseUri"]);
                Assert.Equal(4, (int)move["Sessions"]);
                Assert.Equal(HttpStatusCode.SeeOther, SessionRequest(master, "keyidle").StatusCode);
            }
        }
    }
}
