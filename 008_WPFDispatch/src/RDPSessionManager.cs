/*
 * Keeps a pool of RdpSession objects and hands them out by client session id. Init creates the
 * configured number of sessions, each started on its own thread with a configured pause between
 * starts, and queues them as free. StartProgram reuses the session already bound to a client id;
 * otherwise it pops a free one or creates one on demand, then sends the program request through
 * it. Sessions report back through events: a freed session is queued again, and a closed one is
 * removed from both collections and disposed. Most access to the list and the free queue happens
 * under _padlock.
 */
using System;
using System.Threading;
using System.Threading.Tasks;
using Newtonsoft.Json.Linq;
using NLog;
using System.Collections.Generic;
using System.Linq;
using System.Text;


namespace WPF_Dispatch
{
    class RdpSessionManager
    {
        /// <summary>
        /// FIFO queue of sessions available for a client that has no session yet.
        /// </summary>
        private readonly RdpSessionPool _stackRdpFree;
        /// <summary>
        /// Every session this manager has created and not yet closed. Lookups by client id search
        /// this list.
        /// </summary>
        private readonly List<RdpSession> _rdpPool;
        private bool _destroing = false;
        /// <summary>
        /// Passed to each RdpSession.Init; ReloadSession casts it to DispatcherForm.
        /// </summary>
        private readonly object _mParent;
        private readonly int _mNumRdpSession;
        private readonly object _padlock = new object();

        public delegate void RdpManagerLoadHandler(object sender, Guid session);
        /// <summary>
        /// Raised with each new session's NumLocId during Init, then once with Guid.Empty.
        /// </summary>
        public event RdpManagerLoadHandler OnLoadRdp;

        public RdpSessionManager(object parent, int numRdpSession)
        {
            _mParent = parent;
            _mNumRdpSession = numRdpSession;
            _stackRdpFree = new RdpSessionPool(numRdpSession);
            _rdpPool = new List<RdpSession>(numRdpSession);
        }

        public void Init()
        {
            for (int n = 0; n < _mNumRdpSession; n++)
            {
                var r = new RdpSession();
                r.OnError += RdpSession_OnError;
                r.OnConnectionEvent += RdpSession_OnEvent;
                r.OnFreeSession += RdpSession_OnFreeSession;
                r.OnCloseSession += RdpSession_OnCloseSession;
                // Each session is queued and listed before its thread starts, so the events it
                // raises can find it in both collections.
                lock (_padlock)
                {
                    _stackRdpFree.Push(r);
                    _rdpPool.Add(r);
                }
                OnLoadRdp?.Invoke(this, r.NumLocId);
                try
                {
                    // Each session initialises on its own thread with _mParent as argument. The
                    // sleep of TimeOutStartRdp milliseconds spaces out the starts.
                    var thr = new Thread(r.Init);
                    thr.Start(_mParent);
                    Thread.Sleep((int)CSettaggi.Settaggi.TimeOutStartRdp);
                    // nel caso di licenza demo viene fatta partire solo una sessione
                    if (CSettaggi.Settaggi.Licenza == "demo") break;
                }
                catch (Exception)
                {
                    // ignored
                }
            }
            // Guid.Empty marks the end of loading; it is also raised after the demo break or when
            // numRdpSession is 0.
            OnLoadRdp?.Invoke(this, Guid.Empty);
        }

        /// <summary>
        /// Adds one free session in the background, the path StartProgram takes when it uses up the
        /// last free one, so a spare is ready for the next client.
        /// </summary>
        private void AddNewSession()
        {
            RdpSession r = new RdpSession();
            r.OnError += RdpSession_OnError;
            r.OnConnectionEvent += RdpSession_OnEvent;
            r.OnFreeSession += RdpSession_OnFreeSession;
            r.OnCloseSession += RdpSession_OnCloseSession;
            lock (_padlock)
            {
                _stackRdpFree.Push(r);
                _rdpPool.Add(r);
            }
            try
            {
                var thr = new Thread(r.Init);
                thr.Start(_mParent);
                Thread.Sleep((int)CSettaggi.Settaggi.TimeOutStartRdp);
            }
            catch (Exception)
            {
                // ignored
            }
        }

        public void StartProgram(TranPipe pipe, string sessionId, string progToStart)
        {
            lock (_padlock)
            {
                // A session already bound to this client is reused, so all of one client's
                // programs go through the same session.
                RdpSession r = _rdpPool.FirstOrDefault(rdp => rdp.ClientSessionId.Equals(sessionId));
                if (r == null)
                {
                    if(_stackRdpFree.Count > 0)
                    {
                        // Taking the last free session starts a background AddNewSession (except
                        // under the demo license), so this call does not wait for the refill.
                        // Example: with 1 free session, Pop leaves Count at 0 and one spare is
                        // created.
                        r = _stackRdpFree.Pop();
                        r.ClientSessionId= sessionId;
                        if (_stackRdpFree.Count < 1 && CSettaggi.Settaggi.Licenza != "demo")
                        {
                            var thrAdd = new Thread(AddNewSession) { Priority = ThreadPriority.BelowNormal };
                            thrAdd.Start();
                        }
                    }
                    else
                    {
                        // With no free session and a non-demo license, a session is created and
                        // initialised right here while _padlock is held. Other calls on the
                        // manager wait for this, including the TimeOutStartRdp sleep.
                        if (CSettaggi.Settaggi.Licenza != "demo")
                        {
                            try
                            {
                                r = new RdpSession();
                                r.OnError += RdpSession_OnError;
                                r.OnConnectionEvent += RdpSession_OnEvent;
                                r.OnFreeSession += RdpSession_OnFreeSession;
                                r.OnCloseSession += RdpSession_OnCloseSession;
                                _rdpPool.Add(r);
                                try
                                {
                                    r.Init(_mParent);
                                    r.ClientSessionId = sessionId;
                                    Thread.Sleep((int)CSettaggi.Settaggi.TimeOutStartRdp);
                                }
                                catch
                                {
                                    // If initialisation fails, the session is unlisted, unhooked
                                    // and disposed, and r becomes null so the warning below is
                                    // logged.
                                    _rdpPool.Remove(r);
                                    r.OnError -= RdpSession_OnError;
                                    r.OnConnectionEvent -= RdpSession_OnEvent;
                                    r.OnFreeSession -= RdpSession_OnFreeSession;
                                    r.OnCloseSession -= RdpSession_OnCloseSession;
                                    var failed = r;
                                    r = null;
                                    failed.Dispose();
                                }
                            }
                            catch
                            {

                            }
                        }
                    }
                }
                // r is still null here in demo mode with no free session, or after a failed
                // creation.
                if (r != null)
                {
                    r.Mpipe = pipe;
                    r.SendRequest(progToStart);
                }
                else
                {
                    CGlobalLog.Rdplog.Log(LogLevel.Warn, "RDPSessionManager.StartProgram rdpsession == null");
                }
            }
        }


        /// <summary>
        /// Returns false when no session is bound to sessionId; otherwise returns the session's own
        /// result.
        /// </summary>
        public bool ActivateWa(string sessionId, string workareaId)
        {
            lock (_padlock)
            {
                var attivato = false;
                var r = _rdpPool.FirstOrDefault(rdp => rdp.ClientSessionId == sessionId);
                if (r != null)
                {
                    attivato = r.ActivateWa(workareaId);
                }
                return attivato;
            }
        }

        /// <summary>
        /// Does nothing when no session is bound, and swallows exceptions from the lookup or the
        /// close.
        /// </summary>
        public void CloseWa(string sessionId, string workareaId)
        {
            lock (_padlock)
            {
                try
                {
                    var r = _rdpPool.FirstOrDefault(rdp => rdp.ClientSessionId.Equals(sessionId));
                    r?.CloseWa(workareaId);
                }
                catch
                {
                    // ignored
                }
            }
        }

        public async Task DestroySessions()
        {
            // Task.Yield lets the caller get the task back before any session is stopped.
            await Task.Yield();
            try
            {
                _destroing = true;
                foreach (var rdp in _rdpPool)
                {
                    rdp.StopSession();
                }
                // Sessions leave the list through RdpSession_OnCloseSession. The wait ends when
                // the list is empty or after 30000 ms, and the Clear calls then drop whatever
                // remains either way.
                SpinWait.SpinUntil(()=>(_rdpPool.Count == 0),30000);
                _rdpPool.Clear();
                _stackRdpFree.Clear();
            }
            catch (Exception)
            {
                // ignored
            }
        }

        private void RdpSession_OnError(object sender, RdpSessionErrCode code, string message)
        {
        }

        private void RdpSession_OnEvent(object sender, JObject message)
        {

        }
        /// <summary>
        /// A session that reports itself free goes back to the end of the free queue and stays in
        /// _rdpPool.
        /// </summary>
        private void RdpSession_OnFreeSession(object sender)
        {
            lock (_padlock)
            {
                _stackRdpFree.Push((RdpSession)sender);
            }
        }

        /// <summary>
        /// Removes a closing session from both collections, unhooks the four handlers and disposes
        /// it. Senders that are not RdpSession are ignored, and errors are logged instead of
        /// thrown.
        /// </summary>
        private void RdpSession_OnCloseSession(object sender)
        {
            lock (_padlock)
            {
                try
                {
                    if (!(sender is RdpSession r)) return;
                    CGlobalLog.Rdplog.Debug($"RdpSessionManager close session: {r.NumLocId} for Pipe: {r.Mpipe?.Name}");
                    _rdpPool.Remove(r);
                    _stackRdpFree.Remove(r);
                    r.OnError -= RdpSession_OnError;
                    r.OnConnectionEvent -= RdpSession_OnEvent;
                    r.OnFreeSession -= RdpSession_OnFreeSession;
                    r.OnCloseSession -= RdpSession_OnCloseSession;
                    r.Dispose();
                }
                catch (Exception x)
                {
                    CGlobalLog.Rdplog?.Error("Errore gestione evento chiusura sessione in RdpSessionManager: {0}", x);
                }
            }
        }

        /// <summary>
        /// Builds the JSON by hand, with each session's Getserialized text inside the rdplist
        /// array. The virgola flag puts a comma before every item but the first. Example: two
        /// sessions give {"rdplist":[A,B]}, and none give {"rdplist":[]}.
        /// </summary>
        public string GetRdpList()
        {
            lock (_padlock)
            {
                var sb = new StringBuilder(1024);
                var virgola = false;
                sb.Append("{\"rdplist\":[");
                foreach (var rdp in _rdpPool)
                {
                    if (virgola) sb.Append(","); else virgola = true;
                    sb.Append(rdp.Getserialized());
                }
                sb.Append("]}");
                return sb.ToString();
            }
        }

        /// <summary>
        /// Uses the same format under the key rdp, listing only sessions bound to sessionId; with
        /// no match the array is empty.
        /// </summary>
        public string GetRdp(string sessionId)
        {
            lock (_padlock)
            {
                var sb = new StringBuilder(1024);
                var virgola = false;
                sb.Append("{\"rdp\":[");
                foreach (var rdp in _rdpPool.Where(rdp => rdp.ClientSessionId == sessionId))
                {
                    if (virgola) sb.Append(","); else virgola = true;
                    sb.Append(rdp.Getserialized());
                }
                sb.Append("]}");
                return sb.ToString();
            }
        }

        public void ReloadSession(string wtsid, string rdpgui)
        {
            ((DispatcherForm)_mParent).ReloadRdp(wtsid,rdpgui);
        }
    }
}
