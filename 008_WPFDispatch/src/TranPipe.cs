/*
 * Bridges one external client connection (CliEndPoint) with a program the pipe launches, whose
 * traffic arrives through an internal TCP listener or, when pipe IPC is enabled, a named pipe
 * server. Run drives a state machine held in Stato: 0 waits for an endpoint, 1 reads the start
 * command, 2 asks the session manager to start the program, 3 waits for the program's socket, 4
 * relays traffic and pings, and 5 tears the session down. Newline-terminated JSON from the client
 * passes through four chained dataflow stages: parsing, activation and keyboard handling,
 * acknowledgement handling, and reassembly. The last stage either sends the text to the internal
 * server or queues it in _szSendToServerBuffer, which state 1 reads as the start command and state
 * 4 flushes. Replies from the program come back through Server_OnDataSocket and are written to the
 * client, and completing _startBuffer when Run exits shuts the stage chain down in order.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Security.Cryptography;
using System.Text;
using System.Threading;
using System.Threading.Tasks;
using apd.Sockets;
using NLog;
using Npgsql;
using WPF_Dispatch.Server;
using System.Threading.Tasks.Dataflow;
using Newtonsoft.Json.Linq;
using WPF_Dispatch.Interface;
using System.Xml;
using System.IO;

namespace WPF_Dispatch
{
    internal partial class TranPipe : ThreadSimple
    {
        public short Errore;
        private int _mIdPipe;
        /// <summary>
        /// External client connection. Run reads it, sends to it, and closes it in state 5, then
        /// sets it to null so state 0 can recognise an idle pipe; a new connection is handed over
        /// by assigning this property.
        /// </summary>
        private IEndPoint _cliEndPoint;
        /// <summary>
        /// Internal listener the launched program connects to; client text reaches the program
        /// through SendRequest on it, and its events drive the client count, the modal-window flags
        /// and the data relay.
        /// </summary>
        private SocketListener _skServer;
        /// <summary>
        /// Stays null unless EnablePipeIpc is set; it shares the data and error handlers with
        /// _skServer, but its close and connect events are not wired.
        /// </summary>
        private NamedPipeServer _pipeServer;

        /// <summary>
        /// Holder of the UI logger; every user-visible message casts it to DispatcherForm, so it
        /// must hold one before Run starts logging.
        /// </summary>
        public object MLogmsg;
        /// <summary>
        /// Count of internal sockets connected; it is raised in AddSockInt and lowered in
        /// Server_OnCloseSocket, and reaching zero moves an active pipe to state 5.
        /// </summary>
        private int _numOfClient;
        /// <summary>
        /// Serialises writes through the Stato setter; reads of Stato take no lock.
        /// </summary>
        private readonly object _lkStato = new object();
        private readonly object _lkListIn = new object();
        /// <summary>
        /// Set by AddSockInt when the program's socket connects before state 4; state 3 polls it to
        /// move on, and state 5 clears it.
        /// </summary>
        private bool _bSockIntActivate;
        /// <summary>
        /// Current state, 0 to 5. A few places write it directly to get past the rule in the Stato
        /// setter.
        /// </summary>
        private short _stato;

        public string SessionId = "";
        public string WorkareaId = "";
        public int IdSession = -1;
        public int TpProtocol;
        /// <summary>
        /// Static, so all pipes in the process serialise their session XML writes.
        /// </summary>
        private static readonly object LkWriteXml = new object();
        private readonly SocketListenerSettings _serverSettings;
        /// <summary>
        /// Control handle registered by WaitMessageFor; ActivewaParse clears it and sets
        /// _closesignal when a client message names the same control.
        /// </summary>
        private string _mWaitMessageFor;
        /// <summary>
        /// Starting value of the ping countdown; at 10000 per loop pass it allows 18000 passes of
        /// the Run loop without traffic from the program before a ping is sent.
        /// </summary>
        private const int Pinginterval = 180000000;
        /// <summary>
        /// Amount taken from the ping countdown on each Run loop pass in states 1 to 4, and the
        /// poll interval used while the pipe is idle.
        /// </summary>
        private const int Sockpooltm = 10000;
        /// <summary>
        /// Start-up timeout compared against DateTime.Ticks differences; at 100 ns per tick,
        /// 600000000 ticks is 60 seconds.
        /// </summary>
        private readonly int _timeoutStartapp = 600000000;
        /// <summary>
        /// True while at least one modal window reported by the server is open; AckParse then
        /// answers acknowledgements itself.
        /// </summary>
        private bool _stopMenuJalvotroCommand;
        /// <summary>
        /// Guards the one-time handling of the program's startup-ready message; Run clears it on
        /// start and whenever state 0 is idle.
        /// </summary>
        private bool _startupready;
        /// <summary>
        /// Head of the dataflow chain: Run posts arrays of raw JSON lines here, and completing it
        /// ends every stage in turn.
        /// </summary>
        private readonly BufferBlock<string[]> _startBuffer;
        /// <summary>
        /// Set and cleared by the operation notifications; AckParse only logs a warning when a new
        /// operation arrives while this is set.
        /// </summary>
        private bool _operationInProggress;
        /// <summary>
        /// Guards _szSendToServerBuffer between the Assembla task and the state 4 flush in Run.
        /// </summary>
        private readonly object _syncBufferServer = new object();

        /// <summary>
        /// Manual-reset event that state 5 waits on before closing; WaitMessageFor resets it, and a
        /// matching client message or a new connection sets it again.
        /// </summary>
        private readonly EventWaitHandle _closesignal = new ManualResetEvent(false);
        public TtpVersion TpVersion;

        /// <summary>
        /// Ping countdown: lowered once per Run loop pass in states 1 to 4, restored whenever the
        /// program sends data, and a ping goes out when it reaches zero in state 4.
        /// </summary>
        private int _nCntDwon = Pinginterval;
        /// <summary>
        /// Handles of the modal windows reported open; while any remain, _stopMenuJalvotroCommand
        /// stays true.
        /// </summary>
        private readonly List<string> _listModalWindow = new List<string>();
        private string _remoteEndPoint = "";
        /// <summary>
        /// Menu command and its parameters taken from the start command; they are sent once to the
        /// program when it reports startup-ready with cmd true, then cleared.
        /// </summary>
        private string _cmdJalvotroMenu = "";
        private string _cmdJalvotroParam = "";
        /// <summary>
        /// When true, state 2 creates the process on the current desktop itself instead of sending
        /// a JSON start command.
        /// </summary>
        private bool _onlydesk;
        /// <summary>
        /// Client text built by Assembla while the pipe is not in state 4; state 1 parses it as the
        /// start command, state 3 discards it on each pass, and state 4 forwards it.
        /// </summary>
        private string _szSendToServerBuffer = "";


        /// <summary>
        /// Creates the listeners and wires the four-stage pipeline; the stage tasks start running
        /// at once and end only when _startBuffer is completed.
        /// </summary>
        public TranPipe()
        {

            // Settings must exist before CreateTcpServer, which passes them to the listener.
            _serverSettings = new SocketListenerSettings(10, 1, 4096 * 32, 4096 * 32, 2, CSettaggi.Settaggi.LocalIp, 0);
            // The TCP server is created first because CreatePipeServer copies its EnableCacheImage
            // flag.
            CreateTcpServer();
            CreatePipeServer();

            // Each stage reads one BufferBlock and writes the next: _startBuffer to jsonBuffer,
            // then acBuffer, then setBuffer, and Assembla consumes setBuffer.
            _startBuffer = new BufferBlock<string[]>();
            BufferBlock<JObject[]> jsonBuffer = new BufferBlock<JObject[]>();
            BufferBlock<JObject[]> acBuffer = new BufferBlock<JObject[]>();
            BufferBlock<JObject[]> setBuffer = new BufferBlock<JObject[]>();
            // The returned tasks are not stored or awaited, so a stage that throws stops silently
            // and the ones after it receive nothing more.
            ParseJson(_startBuffer, jsonBuffer);
            ActivewaParse(jsonBuffer, acBuffer);
            AckParse(acBuffer, setBuffer);
            Assembla(setBuffer);
        }

        public bool EnableCacheImage { get; set; }
        public string TpLogin { get; set; }
        public string TpClient { get; set; }
        public string TpProcId { get; set; }

        #region porperty

        /// <summary>
        /// Also used as the desktop name for the launched program and as the pipe key given to the
        /// session manager; for IdPipe 3 it begins with VBRPipe3-, followed by the local IP and the
        /// listener's port.
        /// </summary>
        public string Name => String.Format("VBRPipe{0}-{1}__{2}", _mIdPipe, CSettaggi.Settaggi.LocalIp, _skServer.LocalPort);

        public int IdPipe
        {
            get { return _mIdPipe; }
            set { _mIdPipe = value; }
        }

        public IEndPoint CliEndPoint
        {
            get { return _cliEndPoint; }

            set { _cliEndPoint = value; }
        }

        /// <summary>
        /// States accepted in any situation are 0 to 4; any other value, such as 5, is stored only
        /// while the current state is above 0.
        /// </summary>
        public short Stato
        {
            get { return _stato; }
            set
            {
                lock (_lkStato)
                {
                    // Example: from state 0, setting 5 leaves 0, so an idle pipe cannot be sent
                    // into closing; from state 4, setting 5 stores 5.
                    if (value >= 0 && value < 5)
                        _stato = value;
                    else if (_stato > 0)
                        _stato = value;
                }
            }
        }

        #endregion

        /// <summary>
        /// First stage: turns each array of raw lines into an array of parsed objects, dropping
        /// empty lines and lines that fail to parse.
        /// </summary>
        private async Task ParseJson(ISourceBlock<string[]> source, ITargetBlock<JObject[]> target)
        {
            // Parse failures are logged and return null, so one bad line does not lose the other
            // lines of the same batch.
            Func<string, JObject> isParse = (f) =>
            {
                try
                {
                    return JObject.Parse(f);
                }
                catch
                {
                    CGlobalLog.Globallog.Error("Error parsing JSon from from client: " + f);
                    return null;
                }
            };
            // OutputAvailableAsync returns false only once the source is completed and drained,
            // which ends the loop.
            while (await source.OutputAvailableAsync())
            {
                string[] line = source.Receive();
                List<JObject> outJs = new List<JObject>(5);
                foreach (string ll in line)
                {
                    if (!String.IsNullOrEmpty(ll))
                    {
                        JObject jo = isParse(ll);
                        if (jo != null) outJs.Add(jo);
                    }
                }
                // Batches in which no line parsed are not forwarded, so later stages never see an
                // empty array.
                if (outJs.Any())
                {
                    CGlobalLog.Globallog.Info("Execute JSon parsen");
                    target.Post(outJs.ToArray());
                }
            }
            // Completing the target is what lets the next stage's loop end.
            target.Complete();
        }

        /// <summary>
        /// Second stage: consumes activation requests, and as side effects answers keyboard-layout
        /// requests and releases a pending WaitMessageFor; every other message goes on.
        /// </summary>
        private async Task ActivewaParse(ISourceBlock<JObject[]> source, ITargetBlock<JObject[]> target)
        {
            Func<JObject, bool> isActivate = (f) =>
            {
                bool ac = false;
                try
                {
                    // Only an action system, sub activate message returns true; that message is
                    // removed from the stream and turned into ActivateWa for this session and
                    // pipe.
                    if (f.Value<string>("action") == "system" && f.Value<string>("sub") == "activate")
                        ac = true;
                    else if (f.Value<string>("control") == _mWaitMessageFor && _mWaitMessageFor != "")
                    {
                        // The control named by WaitMessageFor arrived: clearing the handle stops
                        // it from matching again, and setting the event lets state 5 proceed; the
                        // message is still forwarded.
                        _mWaitMessageFor = "";
                        _closesignal.Set();
                    }
                    else if (f.Value<string>("status") == "setkeyb")
                    {
                        // The layout text from CSettaggi is Base64 encoded so it fits in a JSON
                        // string; the reply is sent straight to the client and the request still
                        // travels on to the program.
                        string layout = f.Value<string>("layout");
                        string ss= CSettaggi.LoadKeybLayout(layout);
                        byte[] btEx = Encoding.UTF8.GetBytes(ss);
                        string b64Ex = Convert.ToBase64String(btEx);
                        StringBuilder bf=new StringBuilder();
                        bf.Append("{\"action\":\"system\",\"sub\":\"setkeyb\",\"hkb\":\""); 
                        bf.Append(f.Value<string>("layout"));
                        bf.Append("\",\"layout\":\"");
                        bf.Append(b64Ex);
                        bf.Append("\"}\n");
                        CliEndPoint.Send(bf.ToString());
                    }
                }
                catch {}
                // A missing field or a failed send is swallowed here, and the message then counts
                // as not an activation and is forwarded.
                return ac;
            };
            while (await source.OutputAvailableAsync())
            {
                JObject[] inJs = source.Receive();
                List<JObject> outJs = new List<JObject>(5);
                foreach (JObject jo in inJs)
                {
                    // Activation messages are handled here and never reach the program.
                    if (isActivate(jo))
                    {
                        WpfGlobal.GlRdpSessionManager.ActivateWa(SessionId, Name);
                    }
                    else
                        outJs.Add(jo);
                }
                if (outJs.Any())
                {
                    CGlobalLog.Globallog.Info("Execute Active WA parsen");
                    target.Post(outJs.ToArray());
                }
            }
            target.Complete();
        }

        /// <summary>
        /// Third stage: while a modal window is open it answers plain acknowledgement requests to
        /// the client itself and strips their ack flag; every message is forwarded.
        /// </summary>
        private async Task AckParse(ISourceBlock<JObject[]> source, ITargetBlock<JObject[]> target)
        {
            Func<JObject, bool> isAck = (f) =>
            {
                bool s = true;
                try
                {
                    // Only ack equal to the text true with no op field is answered; for example
                    // handle 42 produces a system ack message with handle 42 and from APD.
                    if (f.Value<string>("ack") == "true" && String.IsNullOrEmpty(f.Value<string>("op")))
                    {
                        try
                        {
                            string sk = String.Format("{{\"action\":\"system\",\"sub\":\"ack\",\"handle\":\"{0}\",\"from\":\"APD\"}}", f["handle"]);
                            CliEndPoint.Send(sk);
                            // Returning false after sending, or after a failed send, makes the
                            // caller remove the ack field so the program does not acknowledge
                            // again.
                            f["ack"] = false;
                            s = false;
                        }
                        catch
                        {
                            s = false;
                        }
                    }

                }
                catch
                {

                }
                return s;
            };
            // True only when op reads as boolean true; a missing or non-boolean op is swallowed
            // and counts as false.
            Func<JObject, bool> isOper = (f) =>
            {
                bool s = false;
                try
                {
                    if (f.Value<bool>("op"))
                        s = true;
                }
                catch
                {
                }
                return s;
            };
            while (await source.OutputAvailableAsync())
            {
                JObject[] inJs = source.Receive();
                List<JObject> outJs = new List<JObject>(5);
                foreach (JObject jo in inJs)
                {
                    // Modal window open: acknowledgement handling applies; otherwise only the
                    // operation check below runs.
                    if (_stopMenuJalvotroCommand)
                    {
                        if (!isAck(jo))
                        {
                            jo.Remove("ack");
                        }
                        outJs.Add(jo);
                    }
                    else
                    {
                        // An operation that arrives while another is in progress is still
                        // forwarded; the only difference is the warning.
                        if (isOper(jo))
                        {
                            if (!_operationInProggress)
                            {
                                outJs.Add(jo);
                            }
                            else
                            {
                                CGlobalLog.Globallog.Log(LogLevel.Warn, "TranPipe Operation already active: " + jo["param"]["opid"]);
                                outJs.Add(jo);
                            }
                        }
                        else
                            outJs.Add(jo);
                    }
                }
                // The log line is written for every batch, including ones that forward nothing.
                if (outJs.Any())
                        target.Post(outJs.ToArray());
                CGlobalLog.Globallog.Info("Execute ACK parsen");
            }
            target.Complete();
        }

        /// <summary>
        /// Final stage: serialises each object on one line ending in a newline and delivers the
        /// text to the program, or queues it until the pipe reaches state 4.
        /// </summary>
        private async Task Assembla(ISourceBlock<JObject[]> source)
        {
            StringBuilder outJs = new StringBuilder();
            while (await source.OutputAvailableAsync())
            {
                JObject[] inJs = source.Receive();
                // Formatting.None keeps each object on a single line, so the newline separators
                // stay unambiguous for the receiver.
                for (int i = 0; i < inJs.Count(); i++)
                {
                    outJs.Append(inJs[i].ToString(Newtonsoft.Json.Formatting.None));
                    outJs.Append("\n");
                }
                // The same lock guards the state 4 flush in Run, so queued text and new text are
                // not interleaved or lost between check and clear.
                lock (_syncBufferServer)
                {
                    if (outJs.Length > 0)
                    {
                        CGlobalLog.Globallog.Info("Execute Assembla parsen");
                        // Before state 4 the text is appended to the queue; state 1 reads it as
                        // the start command and state 3 clears it on each pass.
                        if (Stato == 4)
                            _skServer.SendRequest(outJs.ToString());
                        else
                            _szSendToServerBuffer += outJs.ToString();
                        outJs.Clear();
                    }
                }
            }
        }

        /// <summary>
        /// Builds the internal listener and hooks its four events; a failure is logged and
        /// rethrown, so the constructor fails.
        /// </summary>
        private void CreateTcpServer()
        {
            CGlobalLog.Globallog.Log(LogLevel.Debug, "TranPipe CreateTcpServer");
            try
            {
                _skServer = new SocketListener(this, _serverSettings);
                _skServer.OnCloseSession += Server_OnCloseSocket;
                _skServer.OnDataEvent += Server_OnDataSocket;
                _skServer.OnError += Server_OnErrorSocket;
                _skServer.OnConnectSession += Server_OnConnectionSocket;
            }
            catch (Exception e)
            {
                CGlobalLog.Globallog.Log(LogLevel.Error, "TranPipe CreateTcpServer error: " + e.Message);
                throw;
            }
        }
        /// <summary>
        /// Unhooks handlers, stops and disposes the listener; errors are only logged because this
        /// runs during thread shutdown.
        /// </summary>
        private void DestroyTcpServer()
        {
            try
            {
                CGlobalLog.Globallog.Log(LogLevel.Debug, "TranPipe DestroyTcpServer");
                _skServer.OnDataEvent -= Server_OnDataSocket;
                _skServer.OnError -= Server_OnErrorSocket;
                _skServer.OnConnectSession -= Server_OnConnectionSocket;
                _skServer.StopSession();
                _skServer.Dispose();
            }
            catch (Exception e)
            {
                CGlobalLog.Globallog.Log(LogLevel.Error, "TranPipe DestroyTcpServer error: " + e.Message);
            }
        }
        /// <summary>
        /// Does nothing unless EnablePipeIpc is set, leaving _pipeServer null; Run's start-command
        /// handling checks for null before using it.
        /// </summary>
        private void CreatePipeServer()
        {
            if (CSettaggi.Settaggi.EnablePipeIpc)
            {
                CGlobalLog.Globallog.Log(LogLevel.Debug, "TranPipe create NamedPipeServed");
                try
                {
                    _pipeServer = new NamedPipeServer(this);
                    _pipeServer.OnDataEvent += Server_OnDataSocket;
                    _pipeServer.OnError += Server_OnErrorSocket;
                    // Copied again in StartPipeServer, because Run may turn on the listener's
                    // image cache after the constructor has run.
                    _pipeServer.EnableCache = _skServer.EnableCacheImage;
                }
                catch (Exception e)
                {
                    CGlobalLog.Globallog.Log(LogLevel.Error, "TranPipe CreatePipeServer error: " + e.Message);
                    throw;
                }

            }
        }
        private void DestroyPipeServer()
        {
            try
            {
                CGlobalLog.Globallog.Log(LogLevel.Debug, "TranPipe Destroy NamedPipeServer");
                _pipeServer.OnDataEvent -= Server_OnDataSocket;
                _pipeServer.OnError -= Server_OnErrorSocket;
                _pipeServer.StopSession();
                _pipeServer.Dispose();
            }
            catch (Exception e)
            {
                CGlobalLog.Globallog.Log(LogLevel.Error, "TranPipe Destroy NamedPipeServer error: " + e.Message);
            }
        }
        /// <summary>
        /// Called once at the start of Run, after EnableCacheImage has been decided, so the pipe
        /// server listens with the final cache setting.
        /// </summary>
        private void StartPipeServer()
        {
            if (CSettaggi.Settaggi.EnablePipeIpc)
            {
                try
                {
                    _pipeServer.EnableCache = _skServer.EnableCacheImage;
                    _pipeServer.StartListen();
                }
                catch (Exception e)
                {
                    CGlobalLog.Globallog.Log(LogLevel.Error, "TranPipe StartPipeServer error: " + e.Message);
                }

            }
        }
        #region Event tpserver

        /// <summary>
        /// A closed internal socket lowers the count; only when none remain does the pipe move to
        /// state 5.
        /// </summary>
        private void Server_OnCloseSocket(object sender)
        {
            Interlocked.Decrement(ref _numOfClient);
            CGlobalLog.Globallog.Log(LogLevel.Debug, "Pipe: " + Name + " - Close client. Client connessi: " + _numOfClient);
            if (_numOfClient > 0)
                return;

            // Resetting to 0 also corrects a count that went negative; for example two closes
            // after one connect leave -1, which becomes 0.
            Interlocked.Exchange(ref _numOfClient, 0);
            if (Stato > 0)
                Stato = 5;
        }

        /// <summary>
        /// Accepts internal connections only while waiting for or running the program (states 3 and
        /// 4); in other states cancel is left as the listener passed it.
        /// </summary>
        private void Server_OnConnectionSocket(object sender, ref bool cancel)
        {
            try
            {
                // In state 3 the connection sets _bSockIntActivate; in state 4 AddSockInt tells
                // the new socket pipe_ready directly.
                if (Stato == 3 || Stato == 4)
                {
                    AddSockInt(sender as ApdSocket);
                    cancel = false;
                }
            }
            catch (Exception e)
            {
                CGlobalLog.Globallog.Log(LogLevel.Error, "Server_OnConnectionSocket Error: " + e.Message);
            }
        }

        /// <summary>
        /// Receives notifications from both listeners through the error channel; the codes track
        /// modal windows and running operations.
        /// </summary>
        private void Server_OnErrorSocket(object sender, ErrorCode code, string message)
        {
            if (code == ErrorCode.NotifyStopCommand)
            {
                CGlobalLog.Globallog.Log(LogLevel.Debug, "Modal window activated, handle: " + message);
                // The same handle can be listed more than once; the enable notification removes
                // every copy.
                _listModalWindow.Add(message);
                _stopMenuJalvotroCommand = true;
            }
            if (code == ErrorCode.NotifyEnableCommand)
            {
                // An enable for an unknown handle is ignored; the stop flag clears only when the
                // last listed modal window is gone.
                if (_listModalWindow.Exists(p => p == message))
                {
                    _listModalWindow.RemoveAll(p => p == message);
                    if (_listModalWindow.Count() == 0)
                    {
                        CGlobalLog.Globallog.Log(LogLevel.Debug, "Modal window deactivated: " + message);
                        _stopMenuJalvotroCommand = false;
                    }
                }
            }

            // These two flags only affect the warning in AckParse.
            if (code == ErrorCode.NotifyEndOperation)
            {
                _operationInProggress = false;
            }
            if (code == ErrorCode.NotifyStartOperation)
            {
                _operationInProggress = true;
            }
        }

        /// <summary>
        /// Relays the program's output to the client, except for the first startup-ready message,
        /// which is consumed to trigger the optional start-up menu command.
        /// </summary>
        private void Server_OnDataSocket(object sender, string message)
        {
            try
            {
                // Only the first startup-ready message after a session start is intercepted; later
                // ones are relayed to the client like any other data.
                if (!_startupready && message.Contains("startup-ready"))
                {
                    CGlobalLog.Globallog.Debug($"Server_OnDataSocket on pipe {Name}, message {message}");
                    _startupready = true;
                    // The menu command goes to the program only if it reported cmd true and the
                    // start command supplied a command; the text is sent as a Click event on the
                    // jalvotro-menu control.
                    if (message.Trim().Contains("\"cmd\":true") && !String.IsNullOrEmpty(_cmdJalvotroMenu))
                    {
                        string t =
                            "{\"action\":\"event\",\"event\":\"Click\",\"control\":\"jalvotro-menu\",\"param\":{\"value\":\"" +
                            _cmdJalvotroMenu + "\",\"favouriteParams\":\"" + _cmdJalvotroParam + "\"}}\n";
                        CGlobalLog.Globallog.Debug($"Start auto command:({t})");
                        _skServer.SendRequest(t);
                    }
                    // Cleared in either case, so the command can run at most once per session.
                    _cmdJalvotroMenu = "";
                    _cmdJalvotroParam = "";
                }
                else
                {
                    // Any data from the program restarts the ping countdown, so pings go out only
                    // after a quiet period.
                    _nCntDwon = Pinginterval;
                    CliEndPoint.Send(message);
                }
            }
            catch (Exception e)
            {
                CGlobalLog.Globallog.Log(LogLevel.Error, "Pipe: " + Name + " - OnDataSocket error: " + e.Message);
            }
        }
        #endregion
        /// <summary>
        /// Registers a newly connected internal socket under _lkListIn; it is called from
        /// Server_OnConnectionSocket.
        /// </summary>
        public void AddSockInt(ApdSocket sk)
        {
            lock (_lkListIn)
            {
                try
                {
                    Interlocked.Increment(ref _numOfClient);
                    CGlobalLog.Globallog.Log(LogLevel.Debug, "Pipe: " + Name + " - Add new client. Client connessi: " + _numOfClient);
                    // In state 4 the program is already running, so the new socket is told
                    // pipe_ready at once; earlier, state 3 sends pipe_ready to the listener when
                    // it sees the flag.
                    if (Stato == 4)
                        sk.WriteString("{\"action\":\"system\",\"status\":\"pipe_ready\"}\n");
                    else
                        _bSockIntActivate = true;
                }
                catch (Exception e)
                {
                    CGlobalLog.Globallog.Log(LogLevel.Error, "AddSockInt error: " + e.Message);
                }
            }
        }

        /// <summary>
        /// Send failures are swallowed, so callers get no indication that the client did not
        /// receive the message.
        /// </summary>
        public void SendToClient(string message)
        {
            try
            {
                CliEndPoint.Send(message);
            }
            catch { }
        }

        /// <summary>
        /// Resets _closesignal so that state 5 holds back the close until a client message naming
        /// this handle arrives or its retry limit runs out.
        /// </summary>
        public void WaitMessageFor(string handle)
        {
            _closesignal.Reset();
            _mWaitMessageFor = handle;
        }

        /// <summary>
        /// Copies the login, client remote IP and main version out of the session XML into the
        /// pipe; missing nodes give null, and parse errors are only logged.
        /// </summary>
        private static void DecodeXmlParam(TranPipe pipe, String data)
        {
            try
            {
                XmlDocument xml = new XmlDocument();
                // With no resolver, DTDs and external entities in the session XML are not fetched
                // while loading.
                xml.XmlResolver = null;
                xml.LoadXml(data);

                if (xml.DocumentElement == null) return;
                // Absolute XPath from the sessione root; the ?. means a missing node yields null
                // rather than throwing.
                pipe.TpLogin = xml.DocumentElement.SelectSingleNode(@"/sessione/utente/login")?.InnerText;
                pipe.TpClient = xml.DocumentElement.SelectSingleNode(@"/sessione/client/remote_ip")?.InnerText;
                pipe.TpVersion.Set(xml.DocumentElement.SelectSingleNode(@"/sessione/xmlsessione/teamportal/versioni/versione_main")?.InnerText);
            }
            catch (Exception ex)
            {
                CGlobalLog.Globallog.Log(LogLevel.Error, $"DecodeXMLParam, parsing XML Session Error: {ex.Message}");
            }
        }

        /// <summary>
        /// Writes the session XML under VBRPath plus datisessioni; returns false on success and
        /// true on failure, and on success replaces filename with the full path.
        /// </summary>
        private static bool SaveXml(String data, ref string filename)
        {
            lock (LkWriteXml)
            {
                try
                {
                    // An unset VBRPath concatenates as an empty string, so the folder then
                    // resolves relative to the current directory.
                    if (!Directory.Exists(Environment.GetEnvironmentVariable("VBRPath") + "datisessioni"))
                        Directory.CreateDirectory(Environment.GetEnvironmentVariable("VBRPath") + "datisessioni");

                    // VBRPath is expected to end with a separator; for example with VBRPath set to
                    // a folder ending in a backslash and filename abc, the file is that folder
                    // plus datisessioni plus abc.xml.
                    string filename2 = Environment.GetEnvironmentVariable("VBRPath") + "datisessioni\\" + filename +
                                       ".xml";
                    CGlobalLog.Globallog.Log(LogLevel.Trace, "SaveXML: " + filename + " - " + data);
                    using (StreamWriter sw = new StreamWriter(filename2))
                    {
                        sw.Write(data);
                    }
                    // Only reached after a successful write, so on failure the caller keeps the
                    // bare session id.
                    filename = filename2;
                    return false;
                }
                catch (Exception e)
                {
                    CGlobalLog.Globallog.Log(LogLevel.Error, "SaveXML Error: " + e.Message);
                    return true;
                }
            }
        }
        #region run thread

        /// <summary>
        /// Thread body: processes client input and runs the state machine on each pass until
        /// HSignal is set, then shuts down the pipeline and both servers.
        /// </summary>
        protected override void Run()
        {
            string mBuffer = "";
            string procName = "";
            string param = "";
            string sXmlSessione = "";
            string sXmlFile = "";
            string mAckPart = "";
            MessageType messageType = MessageType.Undefined;
            short errpipe = 0;
            // Poll interval for the client endpoint; it is 50 at first, then 100 after a new
            // connection, 1000 once the program runs, and Sockpooltm while idle.
            int sockpollInterval = 50;
            _startupready = false;
            long startWaitTick = 0;

            try
            {
                // The image cache is enabled when the setting is TRUE or PROXY in any letter case;
                // it must be decided before StartPipeServer copies the flag.
                if (CSettaggi.Settaggi.EnableCacheImage.Equals("TRUE", StringComparison.OrdinalIgnoreCase) ||
                    CSettaggi.Settaggi.EnableCacheImage.Equals("PROXY", StringComparison.OrdinalIgnoreCase))
                    _skServer.EnableCacheImage = true;

                StartPipeServer();

                // The first connection starts directly in state 1, so CliEndPoint must already be
                // assigned; if it is null the Send below throws and the outer handler ends the
                // thread.
                Stato = 1;
                _closesignal.Set();
                // The same ready message is sent in state 0 for later connections.
                CliEndPoint.Send("{\"dispatcher_pipe_ready\"}\n");
                // The 1 ms wait on HSignal both paces the loop and checks for a stop request on
                // each pass.
                while (!HSignal.WaitOne(1, false))
                {
                    try
                    {
                        // The client is read only in states 1 to 4; in state 0 the endpoint may be
                        // null and in state 5 it is being closed.
                        if (Stato > 0 && Stato < 5)
                        {
                            // The countdown moves per loop pass, not per elapsed time, so the real
                            // ping interval depends on the poll interval in use.
                            _nCntDwon -= Sockpooltm;
                            if (CliEndPoint.Poll(sockpollInterval, SelectMode.SelectRead))
                            {
                                string buffer = CliEndPoint.Read();
                                try
                                {
                                    // A read that returns nothing is treated as the client having
                                    // closed the connection.
                                    if (buffer.Length > 0)
                                    {
                                        mBuffer += buffer;
                                        // At the start of a message the first character must be an
                                        // opening brace; otherwise everything buffered is
                                        // discarded and the next read starts fresh.
                                        if (messageType == MessageType.Undefined)
                                        {
                                            if (mBuffer[0] == '{')
                                                messageType = MessageType.Json;
                                            else
                                            {
                                                messageType = MessageType.Undefined;
                                                mBuffer = "";
                                            }
                                        }
                                        switch (messageType)
                                        {
                                            case MessageType.Json:
                                                // nn is the length up to and including the last
                                                // newline, or 0 when no newline has arrived yet, in
                                                // which case the text stays buffered.
                                                int nn = mBuffer.LastIndexOf('\n') + 1;
                                                if (nn > 0)
                                                {
                                                    // The character before the last newline must close
                                                    // an object. Example: the text {"a":1} with a
                                                    // newline and then {"b" gives nn 8 and index 6 is
                                                    // the closing brace, so the first line is taken and
                                                    // {"b" stays buffered.
                                                    if (mBuffer[nn - 2] == '}')
                                                    {
                                                        mAckPart += mBuffer.Substring(0, nn);
                                                        mBuffer = mBuffer.Remove(0, nn);
                                                        if (mBuffer.Length == 0)
                                                            messageType = MessageType.Undefined;
                                                        else
                                                            messageType = MessageType.Json;
                                                        if (mAckPart.Length > 0)
                                                        {
                                                            // Split leaves an empty string after the final
                                                            // newline; ParseJson skips empty entries.
                                                            _startBuffer.Post(mAckPart.Split('\n'));
                                                            mAckPart = "";
                                                        }
                                                    }
                                                    else
                                                    {
                                                        #region stampa scarti
                                                       // The last line does not end with a closing brace:
                                                       // the text from the last newline onward is dropped
                                                       // and the earlier part stays buffered.
                                                       mBuffer = mBuffer.Remove(nn - 1);
                                                        #endregion
                                                    }
                                                }
                                                break;
                                        }
                                    }
                                    else
                                    {
                                        // Remote close: state 5 ends the session.
                                        string s = $"(!)Socket Ext. chiuso from: {_remoteEndPoint}";
                                        ((DispatcherForm)MLogmsg).LogMessage(s);
                                        Stato = 5;
                                    }
                                }
                                catch (Exception E)
                                {
                                    string s = $"(!)TranPipe.Run ExtSocket read error {E.Message} from: {_remoteEndPoint}";
                                    ((DispatcherForm)MLogmsg).LogMessage(s);
                                    Stato = 5;
                                }
                            }
                        }

                        // State machine: 0 idle or new connection, 1 start command, 2 program
                        // start, 3 wait for the program's socket, 4 running, 5 closing.
                        switch (Stato)
                        {
                            case 0:
                                // A non-null endpoint in state 0 means a new connection was
                                // assigned after the previous session closed.
                                if (CliEndPoint != null)
                                {
                                    try
                                    {
                                        // The new session begins only once the endpoint reports it
                                        // is available; until then this branch is retried on each
                                        // pass.
                                        if (CliEndPoint.IsAvailable)
                                        {
                                            CGlobalLog.Globallog.Log(LogLevel.Debug,
                                                $"TranPipe.Run {Name} start new connection from: {_remoteEndPoint}");
                                            CliEndPoint.Send("{\"dispatcher_pipe_ready\"}\n");
                                            _closesignal.Set();
                                            _listModalWindow.Clear();
                                            // _closesignal is set and the modal list cleared so
                                            // nothing left from the previous session blocks the
                                            // close or the acknowledgement handling.
                                            sockpollInterval = 100;
                                            Stato++;
                                        }
                                    }
                                    catch (Exception e)
                                    {
                                        CGlobalLog.Globallog.Log(LogLevel.Error,
                                            "TranPipe.StartListen error: " + e.Message);
                                        // Written directly, because the setter ignores 5 while the
                                        // state is 0.
                                        _stato = 5;
                                    }

                                }
                                else
                                {
                                    // Idle with no endpoint: every per-session field is reset on
                                    // each pass, so a new connection starts clean.
                                    sockpollInterval = Sockpooltm;
                                    mAckPart = "";
                                    _szSendToServerBuffer = "";
                                    mBuffer = "";
                                    _numOfClient = 0;
                                    SessionId = "";
                                    WorkareaId = "";
                                    sXmlSessione = "";
                                    _startupready = false;
                                    _stopMenuJalvotroCommand = false;
                                    _operationInProggress = false;
                                    _cmdJalvotroParam = "";
                                    _cmdJalvotroMenu = "";
                                }

                                break;
                            case 1:

                                #region start messagge

                                // State 1 waits until Assembla has queued client text, then
                                // handles it as one start command and clears the queue.
                                try
                                {
                                    if (_szSendToServerBuffer.Length > 0)
                                    {
                                        try
                                        {
                                            CGlobalLog.Globallog.Log(LogLevel.Trace, "TranPipe received start command: " + _szSendToServerBuffer);
                                            JObject js = JObject.Parse(_szSendToServerBuffer);
                                            // Only a system execute message starts a program; any
                                            // other first message gets the setChannel reply and
                                            // the pipe stays in state 1.
                                            if (js.Value<string>("action") == "system" && js.Value<string>("sub") == "execute")
                                            {
                                                string sessionId = js.Value<string>("sessionID");
                                                // The session id is rejected if it holds a path
                                                // separator or is exactly two dots, because it
                                                // becomes part of file paths in SaveXml, in the disk
                                                // fallback below and in the delete in state 5.
                                                if (sessionId?.IndexOfAny(new[] { '\\', '/' }) >= 0 || sessionId == "..")
                                                    throw new ArgumentException("sessionID: " + sessionId);
                                                SessionId = sessionId;
                                                WorkareaId = js.Value<string>("workareaID");
                                                try
                                                {
                                                    // The listeners are tagged with the process id and a
                                                    // connection id made of session and work area, for
                                                    // example s1 and w2 give s1-w2.
                                                    TpProcId = js.Value<string>("procID");
                                                    _skServer.procID = TpProcId;
                                                    _skServer.IDConnessione = SessionId + "-" + WorkareaId;
                                                    if (_pipeServer != null)
                                                    {
                                                        _pipeServer.procID = TpProcId;
                                                        _pipeServer.IDConnessione = SessionId + "-" + WorkareaId;
                                                    }
                                                }
                                                catch
                                                {
                                                    // If reading procID or tagging the listeners fails,
                                                    // both listeners get process id 0 and TpProcId is
                                                    // emptied.
                                                    TpProcId = String.Empty;
                                                    _skServer.procID = "0";
                                                    if (_pipeServer != null)
                                                        _pipeServer.procID = "0";
                                                }
                                                try
                                                {
                                                    // protocol is optional; a missing or non-numeric
                                                    // value keeps the previous TpProtocol, which state 2
                                                    // sends in the start command.
                                                    TpProtocol = js.Value<int>("protocol");
                                                }
                                                catch
                                                {
                                                }
                                                // value names the program: the literal debug, an
                                                // existing file path, an alias key, or a path
                                                // beginning with a registry reference between
                                                // percent signs.
                                                param = WebUtility.HtmlDecode(js.Value<string>("value"));
                                                _cmdJalvotroMenu = js.Value<string>("cmd");
                                                _cmdJalvotroParam =
                                                    js.Value<string>("favouriteParams") ?? "";
                                                sXmlFile = "";
                                                // With GW_TOKEN, the session XML is fetched from the
                                                // database cache keyed by the token's MD5 hash, and
                                                // a file on disk is the fallback; without it the XML
                                                // comes inline in XMLSession.
                                                string gwToken = js.Value<string>("GW_TOKEN");
                                                if (gwToken != null)
                                                {
                                                    CGlobalLog.Globallog.Log(LogLevel.Debug, "GWToken != null, try retrieve XMLSession from token");
                                                    try
                                                    {
                                                        byte[] okey = Encoding.UTF8.GetBytes(gwToken);
                                                        
                                                        string kvalue;
                                                        string sHash;
                                                        using (MD5 md5Hash = MD5.Create())
                                                        {
                                                            // The token's UTF-8 bytes are hashed and the hash
                                                            // string becomes the @key parameter; the query text
                                                            // itself has no token content in it.
                                                            sHash = GetMd5Hash(md5Hash, okey);
                                                            kvalue = "SELECT * FROM bp098_tbcache where bp098_key = @key";
                                                            CGlobalLog.Globallog.Log(LogLevel.Trace, "SQL command: " + kvalue);
                                                            
                                                        }
                                                        if (WpfGlobal.GlPostgreSql.Connection.State != System.Data.ConnectionState.Open)
                                                        {
                                                            WpfGlobal.GlPostgreSql.Connect(
                                                                CSettaggi.Settaggi.TpdbServerIp,
                                                                CSettaggi.Settaggi.TpdbServerPort,
                                                                CSettaggi.Settaggi.TpdbServerUp,
                                                                CSettaggi.Settaggi.TpdbServerDb);
                                                        }
                                                        NpgsqlCommand command = new NpgsqlCommand(kvalue,
                                                            WpfGlobal.GlPostgreSql.Connection);
                                                        if (command != null)
                                                        {
                                                            command.Parameters.AddWithValue("@key", sHash);
                                                            // If no row matches, sXmlSessione keeps its previous
                                                            // value, which state 0 resets to empty between
                                                            // sessions.
                                                            using (NpgsqlDataReader reader = command.ExecuteReader())
                                                            if (reader.HasRows)
                                                            {
                                                                while (reader.Read())
                                                                {
                                                                    // The fourth column holds the XML as Base64; with
                                                                    // several rows, the last one read wins.
                                                                    string b64Ex = (string) reader[3];
                                                                    CGlobalLog.Globallog.Log(LogLevel.Trace, "XMLSession from Postgres: " + b64Ex);
                                                                    sXmlSessione = Encoding.UTF8.GetString(
                                                                        Convert.FromBase64String(b64Ex));
                                                                    // Keeps the text from the XML declaration through
                                                                    // the closing sessione tag; 11 is the length of that
                                                                    // closing tag, so it is included in the result.
                                                                    int offset = sXmlSessione.IndexOf("<?xml", StringComparison.Ordinal);
                                                                    int len = sXmlSessione.IndexOf("</sessione>", StringComparison.Ordinal) -
                                                                              offset + 11;
                                                                    sXmlSessione = sXmlSessione.Substring(offset, len);
                                                                }

                                                            }
                                                        }
                                                    }
                                                    catch (Exception ex)
                                                    {
                                                        // Any database failure, including a connection
                                                        // failure, falls back to reading the session XML
                                                        // from a per-session folder on disk; if that fails
                                                        // too, the XML is empty.
                                                        try
                                                        {
                                                            CGlobalLog.Globallog.Log(LogLevel.Error, "Read XMLSession from Postgres Error: " + ex.Message);
                                                            string filepath = "C:\\teamportal\\data\\filestorage\\www\\_tmp\\" +
                                                                              SessionId + "\\session.xml";
                                                            CGlobalLog.Globallog.Log(LogLevel.Debug, "Try read XMLSession from disk: " + filepath);
                                                            using (
                                                                StreamReader file = new StreamReader(filepath))
                                                            {
                                                                sXmlSessione = file.ReadToEnd();
                                                            }
                                                        }
                                                        catch (Exception ex2)
                                                        {
                                                            CGlobalLog.Globallog.Log(LogLevel.Error, "Try read XMLSession from disk ERROR: " + ex2.Message);
                                                            sXmlSessione = "";
                                                        }
                                                    }
                                                }
                                                else
                                                    sXmlSessione = js.Value<string>("XMLSession");

                                                // Only a non-empty XML is decoded and saved;
                                                // otherwise sXmlFile stays empty and state 2 sends
                                                // an empty xmlfile.
                                                if (!String.IsNullOrEmpty(sXmlSessione))
                                                {
                                                    sXmlFile = SessionId;
                                                    CGlobalLog.Globallog.Debug($"{DateTime.Now} Start decode XML Session");
                                                    DecodeXmlParam(this, sXmlSessione);
                                                    CGlobalLog.Globallog.Debug($"{DateTime.Now} End decode XML Session");
                                                    // The return value is ignored; on success sXmlFile
                                                    // becomes the full path sent in the start command,
                                                    // and on failure it stays the bare session id.
                                                    SaveXml(sXmlSessione, ref sXmlFile);
                                                    CGlobalLog.Globallog.Debug($"{DateTime.Now} End save XML Session to file");
                                                }

                                                // The comparison ignores case, so Debug also selects
                                                // the debug path.
                                                if (param.ToLower() != "debug")
                                                {
                                                    // Resolution order: an existing file path, then the
                                                    // configured alias, then the raw value, then a
                                                    // registry lookup when the value contains
                                                    // %HKEY_LOCAL_MACHINE.
                                                    if (File.Exists(param))
                                                    {
                                                        procName = param;
                                                    }
                                                    else
                                                    {
                                                        procName = (String) CSettaggi.Settaggi.Alias[param];
                                                        if (String.IsNullOrEmpty(procName))
                                                        {
                                                            if (param.LastIndexOf("%HKEY_LOCAL_MACHINE") == -1)
                                                            {
                                                                procName = param;
                                                            }
                                                            else
                                                            {
                                                                // The value must start with a percent sign. Example:
                                                                // %HKEY_LOCAL_MACHINE\A\B\Dir%\app.exe gives key
                                                                // HKEY_LOCAL_MACHINE\A\B and value name Dir; a
                                                                // missing value name returns the fixed default
                                                                // folder, and app.exe is appended.
                                                                string s = param.Substring(1, param.LastIndexOf('%') - 1);
                                                                string s2 = (string)Microsoft.Win32.Registry.GetValue(
                                                                    s.Substring(0, s.LastIndexOf('\\')),
                                                                    s.Substring(s.LastIndexOf('\\') + 1), @"C:\SolraDex Software\Jalvotro Enterprise\FRAMEWORK\EXE");
                                                                procName = s2 + param.Substring(param.LastIndexOf('%') + 1);
                                                            }
                                                        }
                                                        // A resolved program moves to state 2; otherwise the
                                                        // client gets execute -1 and the pipe stays in state
                                                        // 1 waiting for another start command.
                                                        if (!String.IsNullOrEmpty(procName))
                                                            Stato++;
                                                        else
                                                        {
                                                            // Client error codes for start: -1 no program
                                                            // resolved, -2 failure handling the command, -3
                                                            // failure outside it, -4 timeout waiting for the
                                                            // program's socket.
                                                            CliEndPoint.Send("{\"action\":\"system\",\"sub\":\"execute\",\"value\":-1}\n");
                                                            ((DispatcherForm) MLogmsg).LogMessage("(!)Alias (NULLO) in associazione programma di lancio !!");
                                                        }
                                                    }
                                                }
                                                else
                                                {
                                                    #region debug case
                                                    // Debug start: the alias program is created on the
                                                    // current desktop straight away, state 2 is skipped
                                                    // and the start-up timer begins.
                                                    procName = (String)CSettaggi.Settaggi.Alias[param];
                                                    String s1 = $"(@)Avvio programma: {procName}, dektop: Default";
                                                    ((DispatcherForm)MLogmsg).LogMessage(s1);
                                                    Desktop mDsk = Desktop.GetCurrent() ;
                                                    mDsk.CreateProcess(procName, Name, "");
                                                    Stato = 3;
                                                    startWaitTick = DateTime.Now.Ticks;
                                                    #endregion
                                                }
                                            }
                                            else
                                            {
                                                // Any message other than execute gets the setChannel
                                                // reply and is otherwise ignored.
                                                CliEndPoint.Send("{\"action\":\"system\",\"sub\":\"setChannel\",\"who\":\"GE\",\"channel\":1}\n");
                                            }
                                        }
                                        catch (Exception e)
                                        {
                                            // A failure here, including a rejected session id,
                                            // sends execute -2 and closes the pipe.
                                            CliEndPoint.Send("{\"action\":\"system\",\"sub\":\"execute\",\"value\":-2}\n");
                                            string sMex = $"(!)Errore Alias ({param}) in associazione programma di lancio: {e.Message}";
                                            CGlobalLog.Globallog.Log(LogLevel.Error, sMex);
                                            ((DispatcherForm) MLogmsg).LogMessage(sMex);
                                            Stato = 5;
                                        }
                                    }
                                }
                                catch (Exception e)
                                {
                                    CliEndPoint.Send("{\"action\":\"system\",\"sub\":\"execute\",\"value\":-3}\n");
                                    CGlobalLog.Globallog.Log(LogLevel.Error, e.Message);
                                    ((DispatcherForm) MLogmsg).LogMessage("(!)Start message error: " + e.Message);
                                    Stato = 5;
                                }
                                // The queue is cleared after every state 1 pass, so each queued
                                // start command is handled once.
                                _szSendToServerBuffer = "";

                                #endregion

                                break;
                            case 2:

                               #region invio comando start

                               // State 2 sends one start request to the session manager, then
                               // waits in state 3 for the program to connect.
                               try
                                {
                                    string sMex = $"(@)Avvio programma: {procName}, dektop: {Name}" ;
                                    CGlobalLog.Globallog.Log(LogLevel.Debug, sMex);
                                    string sXML;
                                    // With _onlydesk the process is created here and the program
                                    // path itself is passed to StartProgram in place of JSON.
                                    if (_onlydesk)
                                    {
                                        sXML = procName;
                                        sMex = $"(@)Avvio programma: {procName}, dektop: Default";
                                        ((DispatcherForm) MLogmsg).LogMessage(sMex);
                                        Desktop mDsk = Desktop.GetCurrent() ;
                                        mDsk.CreateProcess(procName, Name, sXmlFile);
                                    }
                                    else
                                    {
                                        // Program path and XML path are Base64 encoded so
                                        // backslashes and quotes cannot break the JSON; desk
                                        // carries Name so the program can be matched to this pipe.
                                        byte[] bytExe = Encoding.UTF8.GetBytes(procName);
                                        string b64Exe = Convert.ToBase64String(bytExe);
                                        if (sXmlFile == "")
                                            sXML = "{\"action\":\"start\",\"desk\":\"" + Name +
                                                       "\",\"prog\":\"" + b64Exe + "\",\"xmlfile\":\"\",\"protocol\":" + TpProtocol + "}\n";
                                        else
                                        {
                                            byte[] btfile = Encoding.UTF8.GetBytes(sXmlFile);
                                            string b64file = Convert.ToBase64String(btfile);
                                            sXML = "{\"action\":\"start\",\"desk\":\"" + Name +
                                                       "\",\"prog\":\"" + b64Exe + "\",\"xmlfile\":\"" + b64file +
                                                       "\",\"protocol\":" + TpProtocol + "}\n";
                                        }
                                    }
                                    CGlobalLog.Globallog.Log(LogLevel.Info, "START COMMAND: " + sXML);
                                    WpfGlobal.GlRdpSessionManager.StartProgram(this, SessionId, sXML);
                                    // The timer started here is the one state 3 compares against
                                    // _timeoutStartapp.
                                    Stato++;
                                    startWaitTick = DateTime.Now.Ticks;
                                }
                                catch (Exception e)
                                {
                                    CGlobalLog.Globallog.Log(LogLevel.Error, e.Message);
                                    ((DispatcherForm) MLogmsg).LogMessage("(!) Errore starting new Desktop/Process: TranPipe");
                                    Stato = 5;
                                }

                                #endregion

                                break;
                            case 3:

                                #region attesa socket interni

                                try
                                {
                                    // _bSockIntActivate is set by AddSockInt when the program's
                                    // socket connects; until then this state only checks the
                                    // timeout.
                                    if (_bSockIntActivate)
                                    {
                                        // Both sides are told pipe_ready: the program through the
                                        // listener and the client through its endpoint.
                                        _skServer.SendRequest("{\"action\":\"system\",\"status\":\"pipe_ready\"}\n");
                                        CliEndPoint.Send("{\"action\":\"system\",\"status\":\"pipe_ready\"}\n");
                                        try
                                        {
                                            StringBuilder sb = new StringBuilder();
                                            // The language list is built from configured entries
                                            // written with single quotes, which are turned into
                                            // double quotes to form JSON; the default keyboard
                                            // layout follows in Base64.
                                            sb.Append("{\"action\":\"system\",\"sub\":\"keyb\",\"languages\":[");
                                            for (int i = 0; i < CSettaggi.Settaggi.Languages.Count; i++)
                                            {
                                                if (i > 0)
                                                    sb.Append(",");
                                                sb.Append(CSettaggi.Settaggi.Languages[i].Replace("'", "\""));
                                            }
                                            sb.Append("],");
                                            byte[] btEx = Encoding.UTF8.GetBytes(CSettaggi.KeybDefaultLayout);
                                            string b64Ex = Convert.ToBase64String(btEx);
                                            sb.Append("\"layout\":\"");
                                            sb.Append(b64Ex);
                                            sb.Append("\"}\n");
                                            CliEndPoint.Send(sb.ToString());
                                        }
                                        catch (Exception e)
                                        {
                                            CGlobalLog.Globallog.Log(LogLevel.Error, $"Send languages table error: {e.Message}");
                                        }
                                        // A failure sending the language table does not stop the
                                        // move to state 4.
                                        Stato++;
                                        sockpollInterval = 1000;
                                        startWaitTick = DateTime.Now.Ticks;
                                    }
                                    else
                                    {
                                        // Elapsed ticks since state 2 started the program;
                                        // 600000000 ticks, 60 seconds, without a connection sends
                                        // execute -4 and closes.
                                        long elapsed = DateTime.Now.Ticks - startWaitTick;
                                        if (elapsed >= _timeoutStartapp)
                                        {
                                            CliEndPoint.Send("{\"action\":\"system\",\"sub\":\"execute\",\"value\":-4}\n");
                                            string s =$"(!)Time-Out avvio attesa connessione da programma:({procName})";
                                            ((DispatcherForm) MLogmsg).LogMessage(s);
                                            Stato = 5;
                                        }
                                    }
                                }
                                catch (Exception e)
                                {
                                    CGlobalLog.Globallog.Log(LogLevel.Error, e.Message);
                                    ((DispatcherForm) MLogmsg).LogMessage("(!) Errore start programma: TranPipe");
                                }
                                // Client text queued while waiting is dropped on each pass, so
                                // only text arriving after state 4 is reached gets to the program.
                                _szSendToServerBuffer = "";

                                #endregion
                                break;

                            case 4:
                                // Sends a ping and restarts the countdown once it runs out; data
                                // from the program restarts it too.
                                if (_nCntDwon <= 0)
                                {
                                    _nCntDwon = Pinginterval;
                                    CGlobalLog.Globallog.Log(LogLevel.Debug,
                                        "(RUN 4) Send Ping to Client from TranPipe: " + Name);
                                    CliEndPoint.Send("{\"action\":\"system\",\"sub\":\"ping\"}\n");
                                }
                                try
                                {
                                    // Flushes text that Assembla queued before it saw state 4; a
                                    // failed send is logged and the text is dropped.
                                    lock (_syncBufferServer)
                                    {
                                        if (_szSendToServerBuffer.Length > 0)
                                        {
                                            try
                                            {
                                                _skServer.SendRequest(_szSendToServerBuffer);
                                            }
                                            catch (Exception ex)
                                            {
                                                string sMex = $"(@)Info: SOCKET INTERNO CLOSED: {ex.Message}";
                                                ((DispatcherForm)MLogmsg).LogMessage(sMex);
                                            }
                                            _szSendToServerBuffer = "";
                                        }
                                    }
                                }
                                catch (Exception e)
                                {
                                    mBuffer = "";
                                    var sMex = $"(!) Errore gestione PtP: TranPipe: {e.Message}";
                                    CGlobalLog.Globallog.Log(LogLevel.Error, sMex);
                                    ((DispatcherForm) MLogmsg).LogMessage(sMex);
                                }
                                break;

                            case 5:
                                // Stato is set to 0 first; from here the setter would ignore 5, so
                                // the retry below writes _stato directly.
                                Stato = 0;
                                _bSockIntActivate = false;
                                if (CliEndPoint.IsAvailable)
                                    CliEndPoint.Send("{\"action\":\"bye\"}\n");
                                // Debug sessions clear the machine-level WEBRender and
                                // VBRSessionID environment variables.
                                if (param.ToLower() == "debug")
                                {
                                    Environment.SetEnvironmentVariable("WEBRender", null, EnvironmentVariableTarget.Machine);
                                    Environment.SetEnvironmentVariable("VBRSessionID", null, EnvironmentVariableTarget.Machine);
                                }
                                // Removes the session XML that SaveXml wrote for this session id.
                                if (File.Exists(Environment.GetEnvironmentVariable("VBRPath") + "datisessioni\\" + SessionId + ".xml"))
                                    File.Delete(Environment.GetEnvironmentVariable("VBRPath") + "datisessioni\\" +
                                                SessionId + ".xml");
                                string sMex1 = $"(@)Passo in chiusura della pipe: {Name}";
                                ((DispatcherForm) MLogmsg).LogMessage(sMex1);
                                try
                                {
                                    Thread.Sleep(100);
                                    // If a WaitMessageFor is pending, the close is postponed:
                                    // state 5 runs again after another 100 ms sleep, up to 100
                                    // times, and each retry repeats the bye message and the
                                    // cleanup above.
                                    if (!_closesignal.WaitOne(1, false))
                                        if (errpipe < 100)
                                        {
                                            errpipe++;
                                            _stato = 5;
                                            break;
                                        }
                                }
                                catch { }
                                // Reached once the signal is set or the retries are used up; the
                                // counter is reset for the next session.
                                errpipe = 0;
                                try
                                {
                                    if (CliEndPoint != null)
                                    {
                                        CliEndPoint.Close();
                                    }
                                }
                                catch (Exception e)
                                {
                                    string s = $"(!) Errore rimozione socket ext. fase 5: {e.Message}";
                                    CGlobalLog.Globallog.Log(LogLevel.Error, s);
                                }
                                // A null endpoint puts state 0 into its idle branch, which resets
                                // the session fields until a new endpoint is assigned.
                                CliEndPoint = null;
                                WpfGlobal.GlRdpSessionManager.CloseWa(SessionId, Name);
                                try
                                {
                                    CGlobalLog.Globallog.Log(LogLevel.Debug, "(RUN 5) TranPipe.TcpServer.CloseClients");
                                    // Closes the program's internal sockets; each close lowers
                                    // _numOfClient through Server_OnCloseSocket.
                                    _skServer.CloseClients(false);
                                }
                                catch (Exception e)
                                {
                                    CGlobalLog.Globallog.Log(LogLevel.Warn, "(RUN 5) TranPipe.TcpServer.CloseClients error: " + e.Message);
                                }

                                // Raised after all cleanup, so handlers see the pipe idle in state
                                // 0.
                                OnStopPipe?.Invoke(this);
                                break;
                        }
                    }
                    catch (Exception e)
                    {
                        CGlobalLog.Globallog.Log(LogLevel.Error, e.Message);
                        string s =$"(!) Errore TranPipe (RUN): {e.Message}";
                        ((DispatcherForm)MLogmsg).LogMessage(s);
                        // Any unexpected error in a pass closes the session through state 5; the
                        // setter ignores this while the pipe is in state 0.
                        Stato = 5;
                    }
                }
            }
            catch (Exception e)
            {
                CGlobalLog.Globallog.Log(LogLevel.Error, e.Message);
                string s =$"(!) Errore TranPipe (EXIT-RUN): {e.Message}";
                ((DispatcherForm)MLogmsg).LogMessage(s);
                Stato = 5;
            }
            // Completing the head block ends ParseJson, whose completion ends the next stage, and
            // so on down to Assembla.
            _startBuffer.Complete();
            CGlobalLog.Globallog.Log(LogLevel.Debug, "End thread of TranPipe.Run");
            try
            {
                // Each teardown runs in its own try so a failing TCP teardown does not skip the
                // pipe server teardown.
                DestroyTcpServer();
            }
            catch { }
            try
            {
                DestroyPipeServer();
            }
            catch {}
        }
        #endregion

        public delegate void PipeEventHandler(object sender);

        public event PipeEventHandler OnError;
        /// <summary>
        /// Raised at the end of state 5 with this pipe as sender.
        /// </summary>
        public event PipeEventHandler OnStopPipe;
    }
}
