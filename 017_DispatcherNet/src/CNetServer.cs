using System;
using System.Net;
using System.Net.Sockets;
using System.Collections.Generic;
using System.Threading;
using Dispatcher.Net.Global;
using Dispatcher.Net.EndPoint;
using Dispatcher.Net;

namespace Dispatcher.Net
{
    /// <summary>
    /// La classe Server modela una comunicazione di tipo Server/Client su Socket TCP/IP.  
    /// Il Server attende connessioni in ascolto sul TCP/IP definito.
    /// La classe supporta la comunicaizone in modo asincrono.
    /// </summary>
    /// <example>
    /// Il seguente esempio modella il comportamento di un Server che riceve richieste dalla porta locale 19080
    /// E' previsto che il client spedisca SEMPRE testo di tipo CSTRING
    /// <code lang="CS">
    /// [Test]
    /// [Category("CSERVER")]
    /// public void ATester()
    /// {
    ///     Console.WriteLine("Test the Server with CSTRING requests");
    ///     _server = new CNetServer();
    ///     _server.HostIp = "127.0.0.1";
    ///     _server.HostPort = 19080;
    ///     _server.TypeOfProtocol = TYPEOFPROTOCOL.tpCSTRING;
    ///     _server.OnReceive = s => Console.WriteLine("Server ricevuto: '{0}'", s);
    ///     _server.OnError = x => Console.WriteLine("Server errore: {0}", x.Message);
    ///     _server.OnConnect = x => Console.WriteLine("New connection from {0} on LocalPort {1}", x.RemoteHost, x.LocalPort);
    ///     _server.OnClose = x => Console.WriteLine("Server si chiude:");
    ///     _server.StartServer();
    /// } 
    /// 
    /// [TearDown]
    /// public void ATearDown()
    /// {
    ///     Console.WriteLine("Stop TEHestServer");
    ///     _server.StopServer();
    ///     _server.Dispose();
    /// 
    ///}
    ///</code>
    /// </example>
    /// 

    public class CNetServer : IDisposable
    {
        /// <summary>
        /// L'evento scatta quando ricevo una connessione client
        /// </summary>
        public Action<SKEndPoint> OnConnect { get; set; }

        /// <summary>
        /// L'evento scatta quando ricevo un messaggio dal client
        /// </summary>
        public Action<string> OnReceive { get; set; }

        /// <summary>
        /// L'evento scatta quando chiudo la connessione
        /// </summary>
        public Action<SKEndPoint> OnClose { get; set; }

        /// <summary>
        /// L'evento scatta quando vengono presi degli errori in ricezione
        /// </summary>
        public Action<Exception> OnError { get; set; }

        /// <summary>
        /// Restituisce l'indirizzo ip del server
        /// </summary>
        public string HostIp
        {
            get { return _param.ServerIp; }
            set { _param.ServerIp = value; }
        }

        /// <summary>
        /// Restituisce la porta del server o la imposta
        /// </summary>
        public int HostPort
        {
            get { return _param.ServerPort; }
            set { _param.ServerPort = value; }
        }

        public TYPEOFPROTOCOL TypeOfProtocol { get; set; }

        #region IDisposable
        private bool _disposed = false;

        /// <summary>
        /// Within this class this is only called with true, from Dispose(). A second call does
        /// nothing because of _disposed.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (!_disposed)
            {
                if (disposing)
                {
                    StopServer();
                }
                _disposed = true;
            }
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion // IDisposable
        private AutoResetEvent _hSignal = new AutoResetEvent(false);
        private Thread _thRun;
        private SocketListener _server;
        private SKEndPoint _esocket;
        private CParam _param;
        public CNetServer()
        {
            _param = new CParam { ServerIp = "127.0.0.1", ServerPort = 9080 };
            _server = null;
            Clients = new List<SKEndPoint>(10);
            TypeOfProtocol = TYPEOFPROTOCOL.tpSTRING;
            // No-op handlers let the forwarding methods invoke without null checks. Assigning null
            // to one of these properties makes the next matching event throw
            // NullReferenceException.
            OnReceive = x => { };
            OnClose = x => { };
            OnError = x => { };
            OnConnect = x => { };
        }

        public void StartServer()
        {
            try
            {
                HostLog.Debug(string.Format("Server start on IP:{0}, Port:{1}", _param.ServerIp, _param.ServerPort)); 
                // Create the SocketListenerSettings
                _server = new SocketListener(new CNetServer.SocketListenerSettings(3, 10, 8192, 8192, 5, _param.ServerIp, _param.ServerPort));
                // Start the server
                _server.StartListen();
                _server.OnConnect += ServerOnConnectSession;
            }
            catch (Exception e)
            {
                HostLog.Error("SBService Start erro: {0}", e);
                throw;
            }
        }

        public void StopServer()
        {
            // Handlers are detached before StopEngine so that a close an endpoint raises while
            // stopping does not reach OnEndPointClose. ForEach runs on a copy taken under the lock,
            // as a client that leaves meanwhile still removes itself from Clients.
            List<SKEndPoint> clients;
            lock (Clients) clients = new List<SKEndPoint>(Clients);
            clients.ForEach(s =>
                                {
                                    s.OnClose -= OnEndPointClose;
                                    s.OnReceive -= OnEndPointReceive;
                                    s.OnError -= OnEndPointError;
                                    s.StopEngine(); 
                });
            lock (Clients) Clients.Clear();
            // _server is null until StartServer runs. Calling StopServer earlier only clears the
            // client list.
            if (_server != null)
            {
                _server.StopSession();
                _server.OnConnect -= ServerOnConnectSession;
                _server.Dispose();
            }
        }

        /// <summary>
        /// Chiude tutte le connessioni in corso
        /// </summary>
        public void Close()
        {
            try
            {
                if (_thRun != null)
                {
                    _esocket.StopEngine();
                    _hSignal.Set();
                    try
                    { _thRun.Join(1000); }
                    catch
                    { _thRun.Abort(); }
                }
            }
            finally
            {
                _thRun = null;
                _hSignal.Reset();
            }
        }

        /// <summary>
        /// Restituisce la lista dei client al momento connessi
        /// </summary>
        public List<SKEndPoint> Clients;

        /// <summary>
        /// Invia il testo dato a tutti i clients connessi
        /// </summary>
        /// <param name="messaggio"></param>
        /// <returns></returns>
        public bool SendAll(string messaggio)
        {
            bool ret = false;
            try
            {
                lock (Clients) Clients.ForEach(s => s.Send(messaggio));
            }
            catch (Exception)
            {
                ret = true;
            }
            return ret;
        }

        #region Event
        // Server Mode
        private void ServerOnConnectSession(Socket obj)
        {
            try
            {
                // _esocket always holds only the most recent connection. Earlier ones are
                // reachable only through Clients.
                _esocket = new SKEndPoint(obj);
                _esocket.OnReceive += OnEndPointReceive;
                _esocket.OnError += OnEndPointError;
                _esocket.OnClose += OnEndPointClose;
                // The protocol is copied when a client connects, so a later change to
                // TypeOfProtocol applies only to new connections.
                _esocket.TypeOfProtocol = this.TypeOfProtocol;
                // The endpoint is added to Clients and announced before StartEngine, so a SendAll
                // made from the OnConnect handler already includes it.
                lock (Clients) Clients.Add(_esocket);
                OnConnect(_esocket);
                _esocket.StartEngine();
            }
            catch (Exception e)
            {
                HostLog.Error("Server OnConnectionSession erro: {0}", e);
                Close();
            }
        }

        private void OnEndPointClose(object endpoint)
        {
            // If the sender is not an SKEndPoint, the cast yields null. Remove then changes
            // nothing, and OnClose receives null.
            lock (Clients) Clients.Remove(endpoint as SKEndPoint);
            OnClose(endpoint as SKEndPoint);
        }

        private void OnEndPointError(Exception obj)
        {
            OnError(obj);
        }

        private void OnEndPointReceive(string obj)
        {
            OnReceive(obj);
        }
        #endregion
        #region SocketListenerSettings
        /// <summary>
        /// SocketListenerSetting := Restituisce le impostazioini del Server Listener
        /// </summary>
        private class SocketListenerSettings
        {
            private int maxConnections;
            private int opsToPreAllocate;
            private int backlog;
            private int receiveBufferSize;
            private int sendBufferSize;
            private IPEndPoint localEndPoint;

            /// <summary>
            /// StartServer passes 3, 10, 8192, 8192, 5, giving a backlog of 10 and 8192-byte
            /// receive and send buffers.
            /// </summary>
            public SocketListenerSettings(int maxConnections, int backlog, int receiveBufferSize, int sendBufferSize, int opsToPreAllocate, string LocalIP, int LocalPort)
            {
                this.maxConnections = maxConnections;
                this.backlog = backlog;
                this.receiveBufferSize = receiveBufferSize;
                this.sendBufferSize = sendBufferSize;
                this.opsToPreAllocate = opsToPreAllocate;
                // IPAddress.Parse accepts only a literal address and throws FormatException for
                // anything else, including host names.
                this.localEndPoint = new IPEndPoint(IPAddress.Parse(LocalIP), LocalPort);
            }

            public int MaxConnections
            {
                get { return maxConnections; }
            }

            public int Backlog
            {
                get { return backlog; }
            }

            public int ReceiveBufferSize
            {
                get { return receiveBufferSize; }
            }

            public int SendBufferSize
            {
                get { return sendBufferSize; }
            }

            public int OpsToPreAllocate
            {
                get { return opsToPreAllocate; }
            }

            public IPEndPoint LocalEndPoint
            {
                get { return localEndPoint; }
            }
        }
        #endregion // SocketListenerSettings
        #region SocketListner

        private class SocketListener : IDisposable
        {
            private SocketListenerSettings socketListenerSettings;
            private Socket server;
            private bool disposed = false;
            // Server mode
            protected Thread SrvThd;

            protected readonly AutoResetEvent hSignal = new AutoResetEvent(false);
            public Action<Socket> OnConnect { get; set; }

            protected virtual void Dispose(bool disposing)
            {
                if (!disposed)
                {
                    if (disposing)
                    {
                        hSignal.Dispose();
                        server.Dispose();
                    }
                    disposed = true;
                }
            }

            #region Server Setting

            public void Dispose()
            {
                Dispose(true);
                GC.SuppressFinalize(this);
            }

            public SocketListener(SocketListenerSettings theSocketListenerSettings)
            {
                this.socketListenerSettings = theSocketListenerSettings;
                Init();
            }

            /// <summary>
            /// Initializes server by preallocating reusable buffers.
            /// </summary>
            private void Init()
            {
                // Create a TCP/IP socket
                server = new Socket(socketListenerSettings.LocalEndPoint.AddressFamily, SocketType.Stream, ProtocolType.Tcp);
                var localEndPoint = socketListenerSettings.LocalEndPoint;
                server.ReceiveBufferSize = socketListenerSettings.ReceiveBufferSize;
                server.SendBufferSize = socketListenerSettings.SendBufferSize;
                // Bind and Listen run in the constructor, so an address that cannot be bound
                // throws out of new SocketListener inside StartServer, which logs it and rethrows.
                server.Bind(localEndPoint);
                server.Listen(socketListenerSettings.Backlog);
                // On a non-blocking socket Accept throws a SocketException when nothing is
                // pending. The Poll before Accept in StartAccept keeps it from being called in
                // that case.
                server.Blocking = false;
            }

            /// <summary>   
            /// Starts the server such that it is listening for   
            /// incoming connection requests.      
            /// </summary>    
            public void StartListen()
            {
                try
                {
                    // Restarting stops the running accept thread first, so only one thread ever
                    // polls the listening socket.
                    if ((SrvThd != null) && (SrvThd.ThreadState == ThreadState.Running)) 
                    {
                        HostLog.Warn("StartListen on TcpServer: Server thread alredy running.... Closing all active connections and restart thread !!");
                        StopSession();
                    }
                    SrvThd = new Thread(StartAccept);
                    SrvThd.Start();
                }
                catch (Exception ex)
                {
                    HostLog.Error("Server.StartListen error: " + ex.Message);
                    throw;
                }
            }

            private void StartAccept()
            {
                try
                {
                    HostLog.Debug("Start internal Server ServerTcp accept");
                    // Each turn waits 1 ms on the stop signal, then polls up to 1,000,000
                    // microseconds (one second) for a pending connection. A stop request is
                    // therefore noticed within about one second.
                    while (hSignal.WaitOne(1, true) == false)
                    {
                        // accept connections
                        if (server.Poll(1000000, SelectMode.SelectRead) == true)
                        {
                            try
                            {
                                // Any exception from Accept or from the OnConnect handler is
                                // swallowed, so the accept loop keeps running.
                                var socketfd = server.Accept();
                                HostLog.Debug("Server SocketListner_StartAccept new request from: " + socketfd.RemoteEndPoint);
                                // OnConnect runs on the accept thread, so connections are handled
                                // one at a time and a slow handler delays the next accept.
                                OnConnect(socketfd);
                            }
                            catch (Exception) { }
                        }
                    }
                }
                catch (SocketException ex) 
                {
                    // Only socket errors from the loop itself reach here, for example Poll on a
                    // closed listener. They are rethrown on the accept thread, where no caller
                    // catches them.
                    HostLog.Error("Server SocketListner.StartAccept error: " + ex.Message);
                    throw;
                }
            }

            public void StopSession()
            {
                try
                {
                    // IsAlive also covers a thread waiting in WaitOne or Poll, which must see the signal before
                    // hSignal is closed below.
                    if ((SrvThd != null) && SrvThd.IsAlive)
                    {
                        hSignal.Set();
                        // The 1500 ms join allows for the loop's one-second poll plus the 1 ms
                        // signal wait.
                        if (SrvThd.Join(1500) == false)
                        {
                            // Force Abort
                            SrvThd.Abort("Terminate!!");
                        }
                    }
                }
                finally
                {
                    SrvThd = null;
                    hSignal.Close();
                }
            }

            #endregion //Server Setting
            /// <summary>
            /// Read from the bound socket rather than from the settings, so binding port 0 reports
            /// the port the system assigned.
            /// </summary>
            public int LocalPort { get { return LocalEndPoint.Port; } }
            public string LocalIP { get { return LocalEndPoint.Address.ToString(); } }
            public IPEndPoint LocalEndPoint
            {
                get
                {
                    return server.LocalEndPoint as IPEndPoint;
                }
            }
        }
        #endregion//SocketListner
    }

}
