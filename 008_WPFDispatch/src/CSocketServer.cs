/*
 * Runs the dispatcher's two socket listeners, a plain one and a TLS one, each meant as a thread
 * entry point that receives the dispatcher form. Every accepted connection is logged to the form,
 * given a pipe from one static pool shared by both listeners, and that pipe is started. Each
 * listener then blocks on WpfGlobal.ServerSignal and stops once it is set. Only the plain listener
 * reports its status to the master (Normal after starting, Inactive before stopping) and calls
 * StopPipe on the pool.
 */
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Http;
using System.Security.Cryptography.X509Certificates;
using NLog;
using System.Timers;
using apd.Sockets;
using QuaveVan;
namespace WPF_Dispatch
{
    class CSocketServer
    {
        /// <summary>
        /// Built once when the type initializes, sized from NumStartPipe, and shared by connections
        /// from both listeners.
        /// </summary>
        private static readonly TranPipePool MPipePool = new TranPipePool(CSettaggi.Settaggi.NumStartPipe);
        /// <summary>
        /// mObj must be a DispatcherForm, because the connect handler casts it to log each
        /// connection.
        /// </summary>
        public static void WThreadExt(object mObj)
        {
            // Binds every IPv4 interface; this same string goes to UpdateMasterList, but only for
            // logging and a null check.
            var ip = "0.0.0.0";

            ushort port;
            // With load balancing on, the listener uses LocalPort; otherwise it uses ServerPort.
            if (CSettaggi.Settaggi.EnableLoadBalacing)
            {
                port = CSettaggi.Settaggi.LocalPort;
            }
            else
            {
                port = CSettaggi.Settaggi.ServerPort;
            }

            try
            {
                if (ip == "") return;

                var p = String.Format("{0}:{1}", ip, port);
                CGlobalLog.Wslog.Log(LogLevel.Debug, "Start Dispatcher server at {0}", p);

                IPEndPoint IPListenerEndpoint = new IPEndPoint(IPAddress.Parse(ip), port);
                // Clients negotiate the "websocket" subprotocol, and a 30,000 ms ping timeout
                // applies.
                ApdSocketListenerOptions optionsCopy = new ApdSocketListenerOptions { SubProtocols = new[] { "websocket" }, PingTimeout = TimeSpan.FromMilliseconds(30000) };
                using (ApdSocketEventListener sl = new ApdSocketEventListener(IPListenerEndpoint, optionsCopy, CSettaggi.Settaggi.EnableWebSocket))
                {
                    // Runs once per accepted connection. Failures in logging or in getting or
                    // starting a pipe are caught here and written to the form instead of leaving
                    // the handler.
                    sl.OnConnect += new ApdSocketEventListenerOnConnect(ws =>
                    {
                        try
                        {
                            // MapToIPv4 makes IPv4-mapped IPv6 peers appear in dotted IPv4 form.
                            var s = String.Format(
                                "(@)Connect incoming request from IP:Prot -> {0}:{1}",
                                ws.RemoteEndpoint.Address.MapToIPv4(),
                                ws.RemoteEndpoint.Port);
                            ((DispatcherForm)mObj).LogMessage(s);

                            var pipe = MPipePool.GetFreePipe(ws, mObj);
                            pipe.Start();
                        }
                        catch (Exception exception)
                        {
                            var str = "(!)Errorre su accept Server Socket: " + exception.Message;
                            ((DispatcherForm)mObj).LogMessage(str);
                        }
                    });

                    sl.Start();
                    // Normal is reported only after Start returns; if construction or Start
                    // throws, the outer catch logs it and the master is never updated.
                    UpdateMasterList(ip, port, QuaveVan.ServerStatus.Normal);
                    // The loop body runs once. The master is marked Inactive before the listener
                    // and pipes stop, so it stops sending work before connections close.
                    for (; ; )
                    {
                        WpfGlobal.ServerSignal.WaitOne();
                        UpdateMasterList(ip, port, QuaveVan.ServerStatus.Inactive);
                        sl.Stop();
                        MPipePool.StopPipe();
                        break;
                    }
                }
            }
            catch (Exception exception)
            {
                CGlobalLog.Wslog.Log(LogLevel.Error, "(!)WebSocket server error Ext.: {0}", exception.Message);
            }
        }

        /// <summary>
        /// With load balancing off, it posts the form fields slaveip and status to the master's
        /// slavestatus endpoint. With it on, it sets the status on this server's entry in the load
        /// balancer. The address reported in both cases is the ServerIp setting. All errors are
        /// logged, never rethrown.
        /// </summary>
        private static void UpdateMasterList(string serverIp, int serverPort, QuaveVan.ServerStatus status)
        {
            try
            {
                CGlobalLog.Globallog.Info(String.Format("Aggiornamento MASTER {0} con stato Dispatcher {1} ...", serverIp, status));
                if (serverIp == null) throw new ArgumentNullException("serverIp");

                if (!CSettaggi.Settaggi.EnableLoadBalacing)
                {
                    var client = new HttpClient();
                    var values = new List<KeyValuePair<string, string>>
                {
                    new KeyValuePair<string, string>("slaveip", string.Format("{0}",CSettaggi.Settaggi.ServerIp)),
                    new KeyValuePair<string, string>("status",string.Format("{0}",status))
                };

                    var content = new FormUrlEncodedContent(values);
                    // .Result blocks the listener thread until the master answers; transport
                    // failures end up in the catch below.
                    var response = client.PostAsync(CSettaggi.Settaggi.UriHttpMasterTp + "master/admin/slavestatus", content).Result;

                    CGlobalLog.Globallog.Error(!response.IsSuccessStatusCode ? "Aggiornamento MASTER non riuscito !" : "Aggiornamento MASTER riuscito !");
                }
                else
                {
                    WpfGlobal.LoadBalancer.GetRemoteServer().GetServerInfo(CSettaggi.Settaggi.ServerIp).Status = status;
                    CGlobalLog.Globallog.Error("Aggiornamento MASTER riuscito !");
                }
            }
            catch (Exception exception)
            {
                CGlobalLog.Globallog.Error(String.Format("Errore in aggiornamento MASTER: {0} !", exception.Message));
            }
        }

        /// <summary>
        /// WssServer holds "address@port". Split('@')[0] is parsed as the IP and [1] as the port,
        /// so a value without '@' throws and is logged by the outer catch.
        /// </summary>
        public static void WThreadWssExt(object mObj)
        {
            try
            {
                var p = String.Format("{0}:{1}", CSettaggi.Settaggi.WssServer.Split('@')[0], CSettaggi.Settaggi.WssServer.Split('@')[1]);
                CGlobalLog.Wslog.Log(LogLevel.Debug, "Start Dispathcer secure server at {0}", p);

                // Searches the LocalMachine Root store by subject name with validOnly false, so
                // invalid certificates also match. It takes the first match, and an empty result
                // throws at the index.
                var store = new X509Store(StoreName.Root, StoreLocation.LocalMachine);
                store.Open(OpenFlags.OpenExistingOnly);
                var servercersCol = store.Certificates;
                var findCerts = servercersCol.Find(X509FindType.FindBySubjectName,
                CSettaggi.Settaggi.SslSubjectName, false);
                var cert = findCerts[0];
                store.Close();
                IPEndPoint IPListenerEndpoint = new IPEndPoint(
                    IPAddress.Parse(CSettaggi.Settaggi.WssServer.Split('@')[0]),
                    int.Parse(CSettaggi.Settaggi.WssServer.Split('@')[1]));

                // Same options as the plain listener, plus a negotiation queue of 128 and up to 16
                // handshakes in parallel.
                ApdSocketListenerOptions optionsCopy = new ApdSocketListenerOptions { SubProtocols = new[] { "websocket" }, PingTimeout = TimeSpan.FromMilliseconds(30000), NegotiationQueueCapacity = 128, ParallelNegotiations = 16 };
                using (ApdSecureSocketEventListener sl = new ApdSecureSocketEventListener(
                    IPListenerEndpoint, optionsCopy, CSettaggi.Settaggi.EnableWebSocket, cert))
                {
                    sl.OnConnect += new ApdSocketEventListenerOnConnect(ws =>
                    {
                        try
                        {
                            var s = String.Format(
                                "(@)Connect incoming SSL request from IP:Prot -> {0}:{1}",
                                ws.RemoteEndpoint.Address.MapToIPv4(),
                                ws.RemoteEndpoint.Port);
                            ((DispatcherForm)mObj).LogMessage(s);

                            var pipe = MPipePool.GetFreePipe(ws, mObj);
                            pipe.Start();
                        }
                        catch (Exception exception)
                        {
                            var str = "(!)Errorre su accept Server SSL Socket: " + exception.Message;
                            ((DispatcherForm)mObj).LogMessage(str);
                        }
                    });

                    sl.Start();


                    // Waits on the same signal as the plain listener, then stops only this
                    // listener, with no master update and no pool shutdown.
                    for (; ; )
                    {
                        WpfGlobal.ServerSignal.WaitOne();
                        sl.Stop();
                        break;
                    }
                }
            }
            catch (Exception exception)
            {
                CGlobalLog.Wslog.Log(LogLevel.Error, "(!)Secure Socket server error Ext.: {0}", exception.Message);
            }
        }
    }
}
