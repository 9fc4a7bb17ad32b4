using System;
using System.Net;
using System.Net.Sockets;
using System.ServiceModel;
using SolraDex.AlyCE.Shared.Contracts.Services;
using SolraDex.FenriVia.WFO.Contract;
using Xunit;

namespace Wfo.Tests
{
    public class WFOServiceTests
    {
        /// <summary>WFOService in a ServiceHost on 127.0.0.1 (free port) and a channel to it.</summary>
        private sealed class Hosted : IDisposable
        {
            private readonly ServiceHost _host;
            private readonly ChannelFactory<IWFOServiceContract> _factory;
            public readonly IWFOServiceContract Service;

            public Hosted()
            {
                var probe = new TcpListener(IPAddress.Loopback, 0);
                probe.Start();
                var address = $"http://127.0.0.1:{((IPEndPoint)probe.LocalEndpoint).Port}/WFOService";
                probe.Stop();
                _host = new ServiceHost(typeof(WFOService), new Uri(address));
                _host.AddServiceEndpoint(typeof(IWFOServiceContract), new BasicHttpBinding(), "");
                _host.Open();
                _factory = new ChannelFactory<IWFOServiceContract>(new BasicHttpBinding(), address);
                Service = _factory.CreateChannel();
            }

            public void Dispose()
            {
                try { _factory.Close(); } catch { _factory.Abort(); }
                try { _host.Close(TimeSpan.FromSeconds(2)); } catch { _host.Abort(); }
            }
        }

        [Fact]
        public void ElaboraEventiWFO_ProcessesTheEventsOfTheGivenDatabase()
        {
            using (var db = new FakeSqlServer())
            using (var wfo = new FakeWfo { Handler = BackWorkerTests.Wfo })
            using (var hosted = new Hosted())
            {
                BackWorkerTests.Services(db, wfo);
                BackWorkerTests.Events(db, BackWorkerTests.Event(4, "<CLI_COD=C001/>", 9));

                Assert.Equal(1, hosted.Service.ElaboraEventiWFO(db.ConnectionString, out string error));

                Assert.Null(error);
                var mark = Assert.Single(db.Executed("UPDATE FW8I_MONLOGATT"));
                Assert.Equal(new object[] { 4, 0, 0 }, new[] { mark["id"], mark["flgElab"], mark["indValida"] });
            }
        }

        [Fact]
        public void ElaboraEventiWFO_InactiveServiceGivesMinusOneAndEmptyConnectionAFault()
        {
            using (var db = new FakeSqlServer())
            using (var wfo = new FakeWfo())
            using (var hosted = new Hosted())
            {
                BackWorkerTests.Services(db, wfo, active: 0);

                Assert.Equal(-1, hosted.Service.ElaboraEventiWFO(db.ConnectionString, out string error));
                Assert.Null(error);
                Assert.Empty(db.Executed("FW8I_MONLOGATT"));
                Assert.Throws<FaultException>(() => hosted.Service.ElaboraEventiWFO("", out error));
            }
        }
    }
}
