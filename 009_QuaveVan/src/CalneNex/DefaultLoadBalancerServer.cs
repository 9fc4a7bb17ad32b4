/*
 * Builds the cluster view at startup and then keeps it current with periodic work. Start reads the
 * server definitions from autorun_applications.json under VBRPath. It keeps only servers whose
 * Description contains this machine's name, or every server when none match, and registers each in
 * Global.GlobalSessionDataDictionary under its Guidkey. It then schedules six timers, which may
 * reset authentication, prune sessions without clients, write snapshots.json and sessions.json,
 * log the balance script path and request a rebalance. Last, it launches the Nancy web host and a
 * socket listener on port 9001 that queues accepted clients in Global.IpClients.
 */
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Runtime.Serialization.Json;
using System.Threading;
using QuaveVan.Endpoint;
using QuaveVan.Interface;
using QuaveVan.Webserver;
using apd.Sockets;
using apd.Sockets.Default;
using LoadBalancer.LBSocketService;
using Environment = System.Environment;

namespace QuaveVan.CalneNex
{
    /// <inheritdoc />
    /// <summary>
    /// LoadBalancerServer class handling load balancer requests to 
    /// handlinh the least busy VBR server; status, authentication and redicting the user to the most suitable VBR rendering server
    /// </summary>
    internal class DefaultLoadBalancerServer : IDisposable
    {
        /// <summary>
        /// Start creates all six timers together, so Stop checks only this one for null before
        /// pausing the rest.
        /// </summary>
        private Timer _timerWorkerSeverList;
        private Timer _timerWebSessionCleanUp;
        private Timer _timerWorkerSnapshotList;
        private Timer _timerWorkerOnListener;
        private Timer _timerWorkerOnBalance;
        private Timer _timerWorkerSessionList;
        /// <summary>
        /// Created by StartNancyReceiver; its token is what NancyWebServer.Start waits on, so
        /// cancelling it stops the web host.
        /// </summary>
        private CancellationTokenSource _cancellationToken;
        private string _snapshotFilePath;
        private string _sessionFilePath;
        private int _index;
        private DataContractJsonSerializer _serverIdentificationDataIn;
        /// <summary>
        /// Servers selected in Start; GetRemoteServerListJSon serializes it, and
        /// OnWebSessionCleanUp uses it to protect the registered entries from removal.
        /// </summary>
        private readonly ServerIdentificationDataOut _serverIdentificationDataOut = new ServerIdentificationDataOut { Servers = new List<ServerIdentification>() };
        private readonly CRemoteServerFactory _remoteServer = new CRemoteServerFactory();

        /// <summary>
        /// The slaves registered with the master (Dispatcher\rdpservers.ini under VBRPath).
        /// </summary>
        public CRemoteServerFactory GetRemoteServer()
        {
            return _remoteServer;
        }

        /// <summary>
        /// The server list is loaded before the timers start because every timer callback reads the
        /// session dictionary. A failure while loading is only logged, so startup continues with
        /// whatever was registered, possibly nothing.
        /// </summary>
        public void Start()
        {
            #region Enumerate all servers in the cluster
            var fs = (FileStream)null;
            try
            {
                //*** load server identification file
                var _serverdefinitionFilePath = Path.Combine(Environment.GetEnvironmentVariable("VBRPath"), "autorun_applications.json");
                HostLog.Info($"Reading load balancer server identification data file '{_serverdefinitionFilePath}'");
                var t = File.ReadAllText(_serverdefinitionFilePath);

                HostLog.Info($"Create DataContractJsonSerializer");
                // DataContractJsonSerializer reads from a stream, so the file text is written into
                // a MemoryStream first; the StreamWriter must be flushed or the stream stays
                // empty.
                var stream = new MemoryStream();
                var sw = new StreamWriter(stream);
                sw.Write(t);
                sw.Flush();
                HostLog.Info($"Stream ready");

                // Rewinds the stream after writing; without this ReadObject would start at the end
                // and fail.
                stream.Position = 0;
                _serverIdentificationDataIn = new DataContractJsonSerializer(typeof(ServerIdentificationDataIn));
                ServerIdentificationDataIn servers;
                HostLog.Info($"Serialize data");
                try
                {
                    servers = (ServerIdentificationDataIn)_serverIdentificationDataIn.ReadObject(stream);
                }
                catch (Exception ex)
                {
                    HostLog.Error($"Serializing error: {ex.Message}");
                    // The rethrown exception carries the file path and is caught by the outer
                    // catch, which logs it and lets Start go on to the timers.
                    throw  new Exception($"Error reading '{_serverdefinitionFilePath}', {ex.Message}");
                }

                #region *** enumerate all servers, filter computername, create list if server object
                int count = 0;
                HostLog.Info($"Enumerate all available servers");
                // The match is a case-sensitive substring test: with machine name HOSTA, a
                // Description of "render-HOSTA-1" is kept and "render-hosta-1" is not.
                foreach (var server in servers?.Servers)
                {
                    if (server.Description.Contains(Environment.MachineName))
                    {
                        HostLog.Info($"Server: {Environment.MachineName}");
                        ServerIdentification s = server;
                        _serverIdentificationDataOut.Servers.Add(s);
                        SessionData session;
                        // An existing session keeps its ClientCount and Authenticated values and
                        // only gets the fresh Server; a new one starts with ClientCount 0 and
                        // Authenticated true.
                        Global.GlobalSessionDataDictionary.TryGetValue(s.Guidkey, out session);
                        if (session == null)
                        {
                            session = new SessionData(null)
                            {
                                Server      = s,
                                ClientCount = 0,
                                Authenticated = true
                            };
                        }
                        else
                        {
                            session.Server = s;
                        }
                        // The update delegate returns the same object, so whether or not the key
                        // already exists, the dictionary ends up holding this session.
                        Global.GlobalSessionDataDictionary.AddOrUpdate(s.Guidkey, session, (oldKey, oldValue) => session);
                        count++;
                    }
                }
                // No server named this machine, so this node is treated as not local and every
                // listed server is registered the same way as above.
                if (count == 0)
                {
                    isLocal = false;
                    List<ServerIdentification> servList = new List<ServerIdentification>();
                    foreach (var server in servers?.Servers)
                    {
                        ServerIdentification s = server;
                        servList.Add(s);
                    }

                    foreach (var server in servList)
                    {
                        _serverIdentificationDataOut.Servers.Add(server);
                        SessionData session;
                        Global.GlobalSessionDataDictionary.TryGetValue(server.Guidkey, out session);
                        if (session == null)
                        {
                            session = new SessionData(null)
                            {
                                Server = server,
                                ClientCount = 0,
                                Authenticated = true
                            };
                        }
                        else
                        {
                            session.Server = server;
                        }
                        Global.GlobalSessionDataDictionary.AddOrUpdate(server.Guidkey, session, (oldKey, oldValue) => session);
                    }
                }
                #endregion
                fs?.Close();
            }
            catch (Exception ex)
            {
                HostLog.Error($"{DateTime.Now} Initializing Loadbalancing server error: {ex.Message}");
            }
            #endregion
            //*** Start one or multiple Websocket server for client websocket communication.
            _snapshotFilePath = Path.Combine(Environment.GetEnvironmentVariable("VBRPath"), "config/snapshots.json");
            _sessionFilePath = Path.Combine(Environment.GetEnvironmentVariable("VBRPath"), "config/sessions.json");
            // Timers are created disabled (due time -1) only on the first Start; later calls reuse
            // them and just reschedule below.
            if (_timerWorkerSeverList == null)
            {
                //*** create, but does not start timers
                _timerWorkerSeverList = new Timer(new TimerCallback(OnSeverList), false, -1, Timeout.Infinite);
                _timerWebSessionCleanUp = new Timer(new TimerCallback(OnWebSessionCleanUp), false, -1, Timeout.Infinite);
                _timerWorkerSnapshotList = new Timer(new TimerCallback(OnSnapListTime), false, -1, Timeout.Infinite);
                _timerWorkerOnListener = new Timer(new TimerCallback(OnWorkerOnListenerTime), false, -1, Timeout.Infinite);
                _timerWorkerOnBalance = new Timer(new TimerCallback(OnWorkerOnRebalanceTimeAsync), false, -1, Timeout.Infinite);
                _timerWorkerSessionList = new Timer(new TimerCallback(OnSnapSessionListTime), false, -1, Timeout.Infinite);
            }
            // First ticks come after 5 s, or 20 s for the session list. Periods are 10 s for the
            // server list and cleanup, 4 s for snapshots, 30 s for the listener log, 60 s for
            // rebalance and 14 s for sessions. Callbacks run on the thread pool and can overlap if
            // one outlasts its period.
            _timerWorkerSeverList.Change(5000, 10000);
            _timerWebSessionCleanUp.Change(5000, 10000);
            _timerWorkerSnapshotList.Change(5000, 4000);
            _timerWorkerOnListener.Change(5000, 30000);
            _timerWorkerOnBalance.Change(5000, 60000);
            _timerWorkerSessionList.Change(20000, 14000);
            // Both are async void, so they return to Start at their first await and neither blocks
            // startup; the listener then keeps accepting forever.
            StartNancyReceiver();
            StartListener();
        }

        /// <summary>
        /// Change(-1, -1) disables the timers without disposing them, so a later Start can
        /// reschedule them; the web host and the socket listener keep running.
        /// </summary>
        public void Stop()
        {
            if (_timerWorkerSeverList != null)
            {
                //*** stop timers
                _timerWorkerSeverList.Change(-1, -1);
                _timerWebSessionCleanUp.Change(-1,-1);
                _timerWorkerSnapshotList.Change(-1, -1);
                _timerWorkerSessionList.Change(-1, -1);
                _timerWorkerOnListener.Change(-1, -1);
                _timerWorkerOnBalance.Change(-1, -1);
            }
        }

        /// <summary>
        /// Same as Stop: only the timers are paused, and they are not disposed.
        /// </summary>
        public void Dispose()
        {
            Stop();
        }

        #region parameters Hashtable LoadBalancerServerDefs

        /// <summary>
        /// Return the server list as JSON
        /// </summary>
        /// <returns></returns>
        public string GetRemoteServerListJSon()
        {
            // An empty list is answered with a literal JSON object holding an empty Servers array
            // instead of running the serializer.
            if (_serverIdentificationDataOut.Servers.Count <= 0) return "{ \"Servers\" : [] }";
            var msg = "";
            //*** construct Server list
            using (var ms = new MemoryStream())
            {
                try
                {
                    var serverOut = new DataContractJsonSerializer(typeof(ServerIdentificationDataOut));
                    serverOut.WriteObject(ms, _serverIdentificationDataOut);
                    ms.Position = 0;
                    // If serialization fails, the error is logged and the empty string is
                    // returned.
                    msg = Json.Beautify(new StreamReader(ms).ReadToEnd());
                }
                catch (Exception ex)
                {
                    HostLog.Error($"{DateTime.Now} GetRemoteServerListJSon Error writing JSon Stream for 'Servers' {ex.Message}");
                }
            }
            return msg;
        }
        #endregion
        
        /// <summary>
        /// Each call makes a new token source. NancyWebServer reads its static BaseUri and
        /// CancellationToken when it starts, so both must be assigned before the await. The log
        /// line needs Global.BaseUri to hold at least one entry.
        /// </summary>
        private async void StartNancyReceiver()
        {
            HostLog.Info($"{DateTime.Now} NancyWebserver Listner starting {Global.BaseUri.ToArray()[0]}");
            _cancellationToken = new CancellationTokenSource();
            NancyWebServer.BaseUri = Global.BaseUri;
            NancyWebServer.CancellationToken = _cancellationToken.Token;
            await NancyWebServer.Start().ConfigureAwait(false);
        }

        /// <summary>
        /// Start TCP receiver
        /// </summary>
        private async void StartListener()
        {
            // Guards against a second listener when Start is called again; the flag is set before
            // binding.
            if (_listenerStarted) return;
            _listenerStarted = true;
            HostLog.Info($"{DateTime.Now} Client managment server started on: {Global.WebsocketUri.ToString()}...");
            var server = new DefaultSocket();
            server.ReceiveBufferSize = 1024 * 64;
            // The port is fixed at 9001 on all interfaces; the WebsocketUri written in the log
            // above does not choose it.
            server.Listen(IPAddress.Any, 9001, ReuseAddress:false);
            while (true)
            {
                // Accepts connections one after another forever; a faulted accept is logged and
                // skipped.
                await server.AcceptAsync().Unwrap().ContinueWith(t =>
                {
                    if (t.IsFaulted || t.IsCanceled)
                    {
                        HostLog.Error($"{DateTime.Now} Accepting client connection failed: {t.Exception?.GetBaseException().Message}");
                        return;
                    }
                    HostLog.Info($"{DateTime.Now} Websocket server started, accepting client connections from remote IP: {t.Result.RemoteEndpoint}");
                    // Each accepted socket is wrapped in an IPClient and queued for whatever
                    // consumes Global.IpClients.
                    Global.IpClients.Enqueue(new IPClient(t.Result));
                }).ConfigureAwait(false);
            }
        }

        public HostRemoteSession c_hostRemoteSession;
        /// <summary>
        /// False by default and set false again by Start when no server names this machine;
        /// OnSeverList reads it.
        /// </summary>
        private bool isLocal;
        private bool _listenerStarted;

        public void AssociateRemoteHost(HostRemoteSession monhttphost)
        {
            c_hostRemoteSession = monhttphost;
        }

        /// <summary>
        /// Enumerate supported server, the service will attempt to make connections to avaialble servers, if no server can be found, a timeout
        /// is generated and the full enumerate process repeated.
        /// </summary>
        /// <param name="state">if state == true; rebalance, if state == false just authenticate and acquire handshake from servers in the list </param>
        private void OnSeverList(object state)
        {
            HostLog.Info($"{DateTime.Now} OnSeverList worker event...");
            // Unless both VBRUSERNAME and VBRPASSWORD are set, every tick returns without doing
            // anything.
            if (string.IsNullOrEmpty(Environment.GetEnvironmentVariable("VBRUSERNAME")) || string.IsNullOrEmpty(Environment.GetEnvironmentVariable("VBRPASSWORD")))
                return;
            // When the node is not local, every session is marked unauthenticated on each tick,
            // which is every 10 s.
            if (!isLocal)
            {
                foreach (var session in Global.GlobalSessionDataDictionary.Values)
                {
                    session.Authenticated = false;
                }
            }
        }
        /// <summary>
        /// Removing entries while enumerating is allowed because the ConcurrentDictionary
        /// enumerator tolerates concurrent changes. Example: session "x1" with ClientCount 0 and no
        /// matching server Guidkey is removed, while a registered server entry at ClientCount 0
        /// stays.
        /// </summary>
        private void OnWebSessionCleanUp(object state)
        {
            int counter = 0;
            foreach (var session in Global.GlobalSessionDataDictionary)
            {
                // Sessions with no clients are removed, but not the server entries registered at
                // startup, which begin with ClientCount 0.
                if (session.Value.ClientCount <= 0 && _serverIdentificationDataOut.Servers.All(server => server.Guidkey != session.Key))
                {
                    SessionData s;
                    Global.GlobalSessionDataDictionary.TryRemove(session.Key, out s);
                    // Counts only entries this pass actually removed; if another thread removed
                    // one first, s is null and it is not counted.
                    if( s != null ) counter++;
                }
            }
            if(counter > 0) HostLog.Error($"{DateTime.Now} started and removed {counter} expired web service sessions");
        }

        /// <summary>
        /// Every 14 s, sessions.json is rewritten as a map from Server.InstanceID to SessionData.
        /// UseSimpleDictionaryFormat writes it as a plain JSON object ({"id": {...}}) rather than a
        /// key/value array. Two sessions with the same InstanceID make Dictionary.Add throw; the
        /// catch logs it and the new file stays empty.
        /// </summary>
        private void OnSnapSessionListTime(object state)
        {
            if (File.Exists(_sessionFilePath))
                File.Delete(_sessionFilePath);
            var fs = new FileStream(_sessionFilePath, FileMode.Create)
            {
                Position = 0
            };
            try
            {
                var serializer =
                    new DataContractJsonSerializer(typeof(SessionDataList), new DataContractJsonSerializerSettings() { UseSimpleDictionaryFormat = true });

                var servers = new SessionDataList() { Sessions = new Dictionary<string, SessionData>() };
                foreach (var server in Global.GlobalSessionDataDictionary.Values)
                {
                    servers.Sessions.Add(server.Server.InstanceID, server);
                }
                serializer.WriteObject(fs, servers);
                fs.SetLength(fs.Position);
            }
            catch (Exception ex)
            {
                HostLog.Error($"{DateTime.Now} Writing session list error: {ex.Message}");
            }
            finally
            {
                fs.Close();
            }
        }

        /// <summary>
        /// Every 4 s, snapshots.json is rewritten as a map from InstanceID to the server's
        /// MaximumInstances and its Description, stored as artinumber. A duplicate InstanceID makes
        /// Add throw, which leaves the freshly created file empty after the logged error.
        /// </summary>
        private void OnSnapListTime(object state)
        {
            if (File.Exists(_snapshotFilePath))
                File.Delete(_snapshotFilePath);
            var fs = new FileStream(_snapshotFilePath, FileMode.Create)
            {
                Position = 0
            };
            try
            {
                var serializer =
                    new DataContractJsonSerializer(typeof(ApplicationSettings), new DataContractJsonSerializerSettings() { UseSimpleDictionaryFormat = true });

                var snapShotList = new ApplicationSettings() { Applications = new Dictionary<string, ApplicationInfo>() };

                foreach (var server in Global.GlobalSessionDataDictionary.Values)
                {
                    var t = new ApplicationInfo
                    {
                        MaximumInstances = server.Server.MaximumInstances,
                        Description = new ApplicationData()
                        {
                            artinumber = server.Server.Description
                        },
                    };
                    snapShotList.Applications.Add(server.Server.InstanceID, t);
                }
                serializer.WriteObject(fs, snapShotList);
                fs.SetLength(fs.Position);
            }
            catch (Exception ex)
            {
                HostLog.Error($"{DateTime.Now} Writing snapshot list error: {ex.Message}");
            }
            finally
            {
                fs.Close();
            }
        }


        /// <summary>
        /// Only logs the script path, built by plain concatenation, so VBRLBSPath needs a trailing
        /// separator: "C:\lbs\" gives "C:\lbs\balance.ps1".
        /// </summary>
        private void OnWorkerOnListenerTime(object state)
        {
            HostLog.Info(string.Format($"{DateTime.Now} Balance Load Balancer calls {Environment.GetEnvironmentVariable("VBRLBSPath") + @"balance.ps1"}{Environment.NewLine}"));
        }

        /// <summary>
        /// Keeps rebalance requests from overlapping when one takes longer than the 60 s timer
        /// period.
        /// </summary>
        private bool loadBalancerRequestPending;

        /// <summary>
        /// Async void timer callback: the timer thread is released at the await and the rest runs
        /// when the request completes.
        /// </summary>
        private async void OnWorkerOnRebalanceTimeAsync(object state)
        {
            if (loadBalancerRequestPending == false)
            {
                loadBalancerRequestPending = true;
                HostLog.Info(string.Format($"{DateTime.Now} Load Balancer Request Rebalance"));
                try
                {
                    string ret = await TheLBS.RebalanceAsync(true, null, null,
                          null, null, true);
                    HostLog.Info(string.Format($"{DateTime.Now} Load Balancer Rebalance Result(s): {ret}"));
                }
                catch (Exception ex)
                {
                    HostLog.Error(string.Format("{0} Load Balancer failed to connect: {1}{2}", DateTime.Now, ex.Message, Environment.NewLine));
                }
                // Cleared after both success and a caught failure, so the next tick can try again.
                loadBalancerRequestPending = false;
            }
        }
    }
}
