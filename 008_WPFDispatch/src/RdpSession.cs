/*
 * Runs one TCP link between the dispatcher and an external RdpController process, which it
 * launches itself. Init binds a listener on the configured local IP with an OS-chosen port, starts
 * ServerThd, and asks the parent DispatcherForm to launch the controller with that port and the
 * session Guid. ServerThd accepts one connection within 60 seconds and hands it to the Run thread.
 * Run reads newline-delimited JSON, HandleData tracks workareas in Wta keyed by the controller's
 * idp, and SendRequest writes JSON commands back. Reads and writes share _lk, and HSignal tells
 * Run to stop, after which cleanup and OnCloseSession follow.
 */
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Collections;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;


namespace WPF_Dispatch
    {
    /// <summary>
    /// Codes passed to OnError: ErReceive for a failed read or line split inside Run, ErRunThread
    /// when the Run loop itself throws, ErParsingJson for a controller line HandleData could not
    /// process.
    /// </summary>
    enum RdpSessionErrCode
        {
        ErReceive,
        ErRunThread,
        ErParsingJson
        }
    class RdpSession:IDisposable
        {
        /// <summary>
        /// Port chosen by the OS at Bind in Init; it goes to the controller on its command line so
        /// the controller can connect back.
        /// </summary>
        private int _connectionPort;
        /// <summary>
        /// Shared by SendRequest and SkRead so a send and a read on _rdpSocket never run at the
        /// same time.
        /// </summary>
        private readonly object _lk = new object();
        private object _mparent;
        private Socket _rdpSocket,_server;
        /// <summary>
        /// Holds received text after the last newline, an incomplete JSON line, until the rest
        /// arrives.
        /// </summary>
        private string _skBuffer = "";
        public delegate void RdpSessionConnectionEventHandler(Object sender,JObject message);

        public delegate void RdpSessionErrorHandler(Object sender, RdpSessionErrCode code,string message);
        public delegate void RdpSessionEventHandler(Object sender);
        public event RdpSessionErrorHandler OnError;
        public event RdpSessionConnectionEventHandler OnConnectionEvent;
        public event RdpSessionEventHandler OnFreeSession;
        public event RdpSessionEventHandler OnCloseSession;
        private bool _disposed = false;
        protected Thread Thd;
        protected Thread SrvThd;
        /// <summary>
        /// Stop signal for Run: set when the peer closes, on "terminate", or when a send fails; Run
        /// checks it once per pass of its loop.
        /// </summary>
        protected AutoResetEvent HSignal;
        
        public bool Active = false;
        public string ClientSessionId = "";
        public string WtsSessionId = "";
        /// <summary>
        /// Count of workareas started by the controller: raised on "start", lowered by CloseWa,
        /// zeroed on "terminate" and when Run exits.
        /// </summary>
        public short NumClientWa = 0;
        public Guid NumLocId;
        /// <summary>
        /// Maps each controller idp to the TranPipe that was pending in Mpipe when its "start"
        /// arrived.
        /// </summary>
        public Hashtable Wta = new Hashtable(10);
        /// <summary>
        /// Pending pipe for the next workarea; HandleData moves it into Wta on "start" and then
        /// clears it, so it must be set before the controller reports that start.
        /// </summary>
        public TranPipe Mpipe;
        public RdpServer Rdpser = null;

        /// <summary>
        /// Only the disposing path releases anything; each dispose is wrapped because the handles
        /// may be null or already closed by ServerThd or Run.
        /// </summary>
        protected virtual void Dispose(bool disposing)
            {
            if (!this._disposed)
                {
                if (disposing)
                    {
                    // Dispose managed resources.
                    try { HSignal.Dispose(); } catch { };
                    try { _server.Dispose(); } catch { };
                    try { _rdpSocket.Dispose(); } catch { };
                    Wta.Clear();
                    _mparent = null;
                    Mpipe = null;
                    Rdpser = null;
                    }

                _disposed = true;
                }
            }

        public void Dispose()
            {
            Dispose(true);
            GC.SuppressFinalize(this);
            }

        /// <summary>
        /// Must run first: it creates HSignal, the Guid and the listener that both threads rely on.
        /// Failures from Bind, thread start or launching the controller are only logged through the
        /// parent form.
        /// </summary>
        public void Init(Object parent)
            {
            _mparent = parent;
            HSignal = new AutoResetEvent(false);
            NumLocId = Guid.NewGuid();
            ClientSessionId = "";
            _server = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);
            // Port 0 lets the OS pick a free port; this Parse sits before the try, so a malformed
            // LocalIp throws to the caller.
            IPEndPoint localEndPoint = new IPEndPoint(IPAddress.Parse(CSettaggi.Settaggi.LocalIp), 0);
            try
                {
                
                _server.Bind(localEndPoint);
                _connectionPort = ((IPEndPoint)_server.LocalEndPoint).Port;
                _server.Blocking = false;
                SrvThd = new Thread(ServerThd);
                SrvThd.Start(parent);
                // With a licence other than "demo" the controller is started through StartRdp
                // using an unexpanded %VBRPath% command string plus an RdpServer record for this
                // machine; in demo mode the path is expanded here and started through
                // StartDesktop.
                if (CSettaggi.Settaggi.Licenza != "demo")
                    {
                    String startstr = "%VBRPath%RdpController\\RdpController.exe --port " + _connectionPort + " --server \"" + CSettaggi.Settaggi.LocalIp + "\" --sessionid \"" + NumLocId + "\"";
                    Rdpser = new RdpServer
                        {
                        Description = System.Environment.MachineName,
                        IPServer = CSettaggi.Settaggi.RdpServerIp,
                        PortServer = Int32.Parse(CSettaggi.Settaggi.RdpServerPort),
                        Status = ServerStatus.active,
                        MaxSession = 0

                        };
                    ((DispatcherForm)parent).StartRdp(NumLocId,startstr, CSettaggi.Settaggi.RdpServer);
                    }
                else
                    {
                    String vbrpath = System.Environment.GetEnvironmentVariable("VBRPath");
                    String appath = vbrpath + "RdpController\\RdpController.exe";
                    String argv = "--port " + _connectionPort + " --server \"" + CSettaggi.Settaggi.LocalIp + "\" --sessionid \"" + NumLocId + "\"";

                    ((DispatcherForm)parent).StartDesktop(NumLocId,appath, argv);
                    }

                }
            catch (Exception e)
                {
                ((DispatcherForm)parent).LogMessage(String.Format("(!)Errore inizzializzazione server RDP: {0}", e.Message));
                }
            }




        /// <summary>
        /// Asks the controller to end; Run cleans up later when the connection closes or
        /// "terminate" comes back. The demo setting alone picks terminate or endprogram.
        /// </summary>
        public void StopSession()
            {
            if (_rdpSocket != null && _rdpSocket.Connected)
                {
                if(CSettaggi.Settaggi.Licenza != "demo")
                    SendRequest("{\"action\":\"terminate\"}\n");
                else
                    SendRequest("{\"action\":\"endprogram\"}\n");
                }

            }

        /// <summary>
        /// True only when some pipe in Wta has this Name and the activate request was sent without
        /// throwing; any exception, including a non-TranPipe value in Wta, yields false.
        /// </summary>
        public bool ActivateWa(String workareaId)
            {
            bool found = false;
            try
                {
                if (Wta.Values.Cast<Object>().Any((tp) => ((TranPipe)tp).Name == workareaId))
                    {

                    SendRequest("{\"action\":\"activate\",\"desk\":\"" + workareaId + "\"}\n");
                    found = true;
                    }
                }
            catch{}

            return found;
            }
        /// <summary>
        /// Example: with NumClientWa 1, a close is sent and the count drops to 0, so the session is
        /// freed: ClientSessionId cleared, OnFreeSession raised, Wta emptied. Called with the count
        /// already 0, it sends nothing but still frees.
        /// </summary>
        public void CloseWa(String workareaId)
            {
            if (NumClientWa > 0)
                {
                NumClientWa--;
                SendRequest("{\"action\":\"close\",\"desk\":\"" + workareaId + "\"}\n");
                }
            if (NumClientWa <= 0)
                {
                ClientSessionId = "";
                OnFreeSession?.Invoke(this);
                Wta.Clear();
                }

            }

        /// <summary>
        /// Starts the Run reader thread at most once; Run reads from _rdpSocket, which ServerThd
        /// sets before this call.
        /// </summary>
        public void SetSocket(Socket sk)
            {
            if (Thd == null)
                {
                Thd = new Thread(Run);
                Thd.Start();
                }
            }


        /// <summary>
        /// Returns bytes sent, -1 when the send would block, -2 when no controller is connected;
        /// messages are newline-terminated JSON.
        /// </summary>
        public int SendRequest(string msg)
            {
            int stato;
            if (_rdpSocket != null)
                {
                lock (_lk)
                    {
                    // Code page 850 is single-byte, so msg.Length equals the encoded byte count
                    // handed to Send.
                    byte[] mybytes = Encoding.GetEncoding(850).GetBytes(msg);
                    try
                        {
                        // Blocking only for this send so the whole buffer is written; the socket
                        // returns to non-blocking afterwards.
                        _rdpSocket.Blocking = true;
                        stato = _rdpSocket.Send(mybytes, msg.Length, SocketFlags.None);
                        }

                    catch (SocketException ex)
                        {
                        // Any other socket error ends the connection: Run is signalled and given
                        // up to one second to exit, the socket is dropped, and the exception
                        // reaches the caller.
                        if (ex.ErrorCode != (int)SocketError.WouldBlock)
                            {
                            if (Thd != null)
                                {
                                HSignal.Set();
                                Thd.Join(1000); //wait 
                                Thd = null;
                                }

                            _rdpSocket.Close();
                            _rdpSocket = null;
                            throw;
                            }
                        else
                            {
                            stato = -1;
                            }
                        }
                    _rdpSocket.Blocking = false;
                    }
                }
            else stato = -2;
            return stato;
            }

        /// <summary>
        /// Reads exactly what Available reports at that moment; WouldBlock yields an empty string,
        /// and other socket errors go up to Run, which reports ErReceive.
        /// </summary>
        private string SkRead()
            {
            lock (_lk)
                {

                string ritorno = "";
                try
                    {
                    byte[] bytesReceived = new byte[_rdpSocket.Available];

                    int numBytes = _rdpSocket.Receive(bytesReceived);
                    ritorno = Encoding.GetEncoding(850).GetString(bytesReceived, 0, numBytes);
                    }
                catch (SocketException ex)
                    {
                    if (ex.ErrorCode != (int)SocketError.WouldBlock)
                        {
                        throw;
                        }
                    }

                return ritorno;
                }
            }

        // Listen on the local endpoint and accept the controller connection.
        private void ServerThd(object param)
            {
            bool exitm = false;
            // Backlog of 1, as only the single controller connection is expected.
            _server.Listen(1);
            
            try
                {
                while (true)
                    {
                    // Poll takes microseconds, so this waits up to 60 seconds for the controller
                    // to connect.
                    if (_server.Poll(60 * 1000000, SelectMode.SelectRead))
                        {
                        try
                            {
                            _rdpSocket = _server.Accept();
                            _rdpSocket.ReceiveBufferSize = 1024;
                            _rdpSocket.SendBufferSize = 1024;
                            // One connection is accepted; an Accept failure also leaves the loop,
                            // but skips the timeout cleanup below.
                            SetSocket(_rdpSocket);
                            break;
                            }
                        catch
                            {
                            break;
                            }
                        }
                    else
                        {
                        // No connection within 60 seconds: the signal is closed, the controller is
                        // stopped via the parent form and OnCloseSession is raised.
                        exitm = true;
                        break;
                        }
                    }

                if (exitm)
                    {
                    _server.Close();
                    HSignal.Close();
                    HSignal = null;
                    try
                        {
                        ((DispatcherForm)param).StopRdp(NumLocId, 0);
                        }
                    catch (Exception) { };
                    OnCloseSession?.Invoke(this);
                    }

                }
            catch (SocketException ex)
                {
                // An interrupted socket call is ignored; any other socket error propagates out of
                // this thread.
                if (ex.ErrorCode != (int)SocketError.Interrupted)
                    {
                    throw;
                    }
                    }

            // The listener is closed once the connection is handed off or given up; Dispose
            // tolerates it being null.
            _server.Close();
            _server = null;
            }

        protected void Run(object args)
            {
            try
                {
                // Each pass waits at most 1 ms on the signal and then up to 1 s for data.
                while (!HSignal.WaitOne(1, true))
                    {
                    if (_rdpSocket.Poll(1000000, SelectMode.SelectRead))
                        {
                        try
                            {
                            // A readable socket with nothing available means the controller closed
                            // the connection, so the loop is told to stop.
                            if (_rdpSocket.Available != 0)
                                {

                                _skBuffer += SkRead();
                                // Only complete lines are handled. Example: buffer "{a}\n{b" gives
                                // index 4, "{a}\n" is split and handled, and "{b" stays for the
                                // next read.
                                int index = (_skBuffer.LastIndexOf('\n')) + 1;

                                if (index > 0)
                                    {
                                    string mymes = _skBuffer.Substring(0, index);
                                    _skBuffer = _skBuffer.Remove(0, index);

                                    string[] lines = mymes.Split('\n');
                                    // Empty pieces come from the trailing newline or blank lines
                                    // and are skipped.
                                    foreach (var line in lines.Where(line => line != ""))
                                        {
                                        HandleData(line);
                                        }
                                    }
                                }
                            else
                                {

                                HSignal.Set();
                                }
                            }
                        catch (Exception ex)
                            {
                            OnError?.Invoke(this, RdpSessionErrCode.ErReceive, ex.Message);
                            }
                        }

                    }
                }
            catch (Exception e)
                {
                OnError?.Invoke(this, RdpSessionErrCode.ErRunThread, e.Message);
                }
            // Runs however the loop ended: frees the server slot, closes signal and socket, resets
            // counters, stops the controller through the parent form and raises OnCloseSession.
            if (CGlobalLog.Rdplog != null)
                CGlobalLog.Rdplog.Info(("Socket RDPSession -> RdpController exit "));
            Rdpser?.RemoveSession();
            try
                {
                HSignal.Close();
                }
            catch { };
            try
                {
                _rdpSocket.Close();
                }
            catch { };
            this.NumClientWa = 0;
            this.ClientSessionId = "";
            try
                {
                ((DispatcherForm)_mparent).StopRdp(NumLocId, 0);
                }
            catch (Exception)
                { };
            
            OnCloseSession?.Invoke(this);
            }

        /// <summary>
        /// Each line is one JSON object dispatched on its "action"; unknown actions are ignored,
        /// and any failure, bad JSON included, is reported as ErParsingJson.
        /// </summary>
        private void HandleData(String dati)
            {
            try{
                JObject jdati = JObject.Parse(dati);
                switch (jdati.Value<string>("action"))
                    {
                    case "info":
                        {
                        WtsSessionId = jdati.Value<string>("wtsid");
                       
                        break;
                        }
                    case "start":
                        {
                        NumClientWa++;
                        // Hashtable.Add throws on a repeated idp; by then the counter is already
                        // raised and Mpipe is kept, and the error is reported through OnError.
                        Wta.Add(jdati.Value<string>("idp"), Mpipe);
                        Mpipe = null;
                        break;
                        }
                    case "close":
                        {
                            try
                            {
                            // Hashtable.Remove ignores a missing key and throws on a null idp,
                            // which the catch absorbs; the counter is not touched here, only in
                            // CloseWa.
                            Wta.Remove(jdati.Value<string>("idp"));
                            }
                        catch { }
                        break;
                        }
                    // Run also raises OnCloseSession when it exits after this signal.
                    case "terminate":
                        {
                        NumClientWa = 0;
                        ClientSessionId = "";
                        WtsSessionId = "";
                        HSignal.Set();
                        OnCloseSession?.Invoke(this);
                        break;
                        }
                    case "message":
                        {
                        // An unknown idp gives null from the Hashtable indexer, and the message is
                        // dropped.
                        var Tp2Client = (Wta[jdati.Value<string>("idp")] as TranPipe);
                        if(Tp2Client != null)
                            {
                            Tp2Client.WaitMessageFor("HBECCA1");
                            // Builds an "add" dialog command for the client; caption and text are
                            // UTF-8 then Base64 encoded so any characters survive inside the JSON
                            // string.
                            String respmessage = $"{{\"action\":\"add\",\"type\":\"dialog\",\"handle\":\"HBECCA1\",\"parent\":\"HBECCA1\",\"attributes\":{{\"Caption\":\"";
                            byte[] b = Encoding.UTF8.GetBytes("AVVISO DI SISTEMA");
                            respmessage += Convert.ToBase64String(b);
                            respmessage += "\",\"Text\":\"";
                            b = Encoding.UTF8.GetBytes(jdati.Value<string>("value"));
                            respmessage += Convert.ToBase64String(b);
                            respmessage += "\",\"Style\":16}}\n";
                            
                            Tp2Client.SendToClient(respmessage);
                            }
                        
                        break;
                        }
                    }
                }
            catch(Exception e)
                {
                OnError?.Invoke(this, RdpSessionErrCode.ErParsingJson, e.Message);
                }
            }

        /// <summary>
        /// Compact JSON of the RdpToJs view built from this session.
        /// </summary>
        public String Getserialized()
            {

            RdpToJs jser = new RdpToJs(this);
            return JsonConvert.SerializeObject(jser, Formatting.None);
            }
        }
    }
