using System;
using System.Threading;
using System.Threading.Tasks;
using QuaveVan.CalneNex;

namespace QuaveVan
{
    /// <summary>
    /// The load-balancer master as the dispatcher starts it: the settings of VBRPath are loaded (QuaveVan),
    /// the web server listens on BaseUri, the socket for the servers on port 9001 (WebsocketUri, from
    /// ServerIp:ServerPort, is only logged), and the servers that connect there are served one
    /// LoadBalancerServer each. The listeners keep running after StopLoadBalancer: one start per process.
    /// </summary>
    public class LoadBalanceServer : IDisposable
    {
        private readonly LbConfiguration _configuration;
        private readonly QuaveVan _quaveVan;
        private Timer _clientPoll;

        public LoadBalanceServer(LbConfiguration configuration)
        {
            _configuration = configuration ?? new LbConfiguration();
            if (_configuration.Logger != null) HostLog.Logger = _configuration.Logger;
            _quaveVan = new QuaveVan();
        }

        public void StartLoadBalancer()
        {
            Global.BaseUri = new[] { new Uri(_configuration.BaseUri) };
            Global.WebsocketUri = new Uri($"ws://{_configuration.ServerIp}:{_configuration.ServerPort}/");
            Global.LoadBalancerServer.GetRemoteServer().Loaddati();
            // Off the caller's context (the dispatcher's window): the web host's wait must not come back to it.
            var context = SynchronizationContext.Current;
            SynchronizationContext.SetSynchronizationContext(null);
            try
            {
                Global.LoadBalancerServer.Start();
            }
            finally
            {
                SynchronizationContext.SetSynchronizationContext(context);
            }
            var period = Math.Max(1, Global.ClientPollTimer);
            _clientPoll = new Timer(OnClientPoll, null, period, period);
        }

        public void StopLoadBalancer()
        {
            _clientPoll?.Dispose();
            _clientPoll = null;
            Global.LoadBalancerServer.Stop();
            _quaveVan.StopLoadBalancer();
        }

        public CRemoteServerFactory GetRemoteServer()
        {
            return Global.LoadBalancerServer.GetRemoteServer();
        }

        /// <summary>Serves every connection accepted since the last look.</summary>
        private void OnClientPoll(object state)
        {
            IPClient client;
            while (Global.IpClients.TryDequeue(out client))
            {
                var server = new LoadBalancerServer(client.EndPoint) { IpClient = client };
                var ipclient = client;
                // When the connection ends, so does the server's association.
                Task.Run(() => server.Start(ipclient)).ContinueWith(t => SocketModule.Release(ipclient));
            }
        }

        public void Dispose()
        {
            _clientPoll?.Dispose();
            _quaveVan.Dispose();
        }
    }
}
