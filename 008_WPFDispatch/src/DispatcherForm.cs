/*
 * Hosts the dispatcher's main window, which starts and stops the back-end services and shows each
 * remote desktop session in its own tab. On load it checks for another running instance through a
 * named wait event, and otherwise loads configuration; once shown it creates that event and calls
 * StartServer, which launches the web server or load balancer, the session manager, the socket
 * server thread and the database link according to the settings. Worker threads call StartRdp,
 * StartDesktop, StopRdp, RemoveRdp and ReloadRdp, which marshal onto the UI thread and locate each
 * session's tab and control by its GUID. StopServer and StartServer share _inClose and the global
 * ServerSignal, and RestartServer runs them in that order. Messages flow through LogMessage into
 * the file logs and a 100-entry activity list.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using System.Windows.Forms;
using AxMSTSCLib;
using Cassia;
using MSTSCLib;
using Newtonsoft.Json;
using NLog;
using WPF_Dispatch.NancyWebServer;
using WPF_Dispatch.Properties;
using AltaBex;
using AltaBex.Utilities;
using Settings = WPF_Dispatch.Properties.Settings;

namespace WPF_Dispatch
{
    public partial class DispatcherForm : Form
    {
        #region Membri
        private Thread _thServerExt;
        private Thread _thWeb;
        private Thread _thWkServerExt;
        private Thread _thWssServerExt;
        private EventWaitHandle _eh;
        private RegisteredWaitHandle _rh;

        /// <summary>
        /// Set by StopServer and cleared by StartServer; while it is true, the RDP disconnect and
        /// logon-error handlers leave the session check timer off.
        /// </summary>
        private bool _inClose;

        /// <summary>
        /// Captured when the form is constructed, so the first upload cleanup happens after the
        /// first change of day, not at start-up.
        /// </summary>
        private int _oldDay = DateTime.Now.Day;

        /// <summary>
        /// When true, a close that the user did not start asks for confirmation first; StartServer
        /// and StopServer never read it.
        /// </summary>
        private bool _fFaiRichiesta = false;

        #endregion

        public DispatcherForm()
        {
            InitializeComponent();
        }

        private delegate void MyCallback();
        /// <summary>
        /// Restores and raises the window when another instance signals the shared named event.
        /// </summary>
        private void Ingrandisci()
        {
            WindowState = FormWindowState.Normal;
            SetTopLevel(true);
        }

        /// <summary>
        /// Runs on a thread-pool thread for each wait on _eh; timeouts come every ten seconds and
        /// are ignored, and a real signal is marshalled to the UI thread through Invoke.
        /// </summary>
        private void EventCallBack(object state, bool timedout)
        {
            if (timedout) return;
            var f = new MyCallback(Ingrandisci);
            Invoke(f);
        }

        /// <summary>
        /// Must run before any LogMessage call, because ListInsert writes through
        /// CGlobalLog.Globallog; DispatcherForm_Load calls it first.
        /// </summary>
        private void InitFileLog()
        {
             
            CGlobalLog.Globallog = LogManager.GetLogger("Dispatcher"); 
            CGlobalLog.Iolog = LogManager.GetLogger("Dispatcher.IO"); 
            CGlobalLog.Hwlog = LogManager.GetLogger("Dispatcher.Performance"); 
            CGlobalLog.Wslog = LogManager.GetLogger("Dispatcher.WS"); 
            CGlobalLog.Nplog = LogManager.GetLogger("Dispatcher.NAMEDPIPE"); 
            CGlobalLog.Rdplog = LogManager.GetLogger("Dispatcher.RDPMANAGER"); 
            CGlobalLog.Weblog = LogManager.GetLogger("Dispatcher.WEBSERVER");
            CGlobalLog.Gwlog = LogManager.GetLogger("Dispatcher.Gateway");
            CGlobalLog.Lblog = LogManager.GetLogger("Dispatcher.LoadBalancer");
        }

        private delegate void SetTextCallback(string text);
        /// <summary>
        /// Writes every message to the file log and adds only marked messages to the on-screen
        /// list, re-entering itself through Invoke when called from a worker thread.
        /// </summary>
        private void ListInsert(string text)
        {
            if(listBox1.InvokeRequired) {
                var d = new SetTextCallback(ListInsert);
                Invoke(d, new object[] {text});
            } else {
                try {

                    // Only the first three characters are searched, where the "(!)" or "($)"
                    // marker sits; a text shorter than three characters makes this search throw,
                    // the catch logs that error, and the text itself is neither logged nor listed.
                    var message_type = text.IndexOf('!', 0, 3) != -1 ? LogLevel.Error : LogLevel.Info;
                    CGlobalLog.Globallog.Log(message_type, text);

                    // "(!)..." is logged as Error and "($)..." as Info, and both are listed; a
                    // text with neither mark in its first three characters goes only to the file
                    // log.
                    if (text.IndexOfAny(new char[] { '!', '$' }, 0, 3) != -1) {
                        // The newest entry goes on top with a timestamp prefix, and the loop below
                        // trims the list to its first 100 entries.
                        listBox1.Items.Insert(0, $"{DateTime.Now:dd-MM-yyyy HH:mm:ss}: {text}");
                        while (listBox1.Items.Count > 100) listBox1.Items.RemoveAt(100);
                    }
                    
                } catch (Exception ex) {
                    // Swallows display failures so that a logging call never throws back into the
                    // caller.
                    CGlobalLog.Globallog.Log(LogLevel.Error, ex.Message);
                }
            }
        }

        public void LogMessage(string messaggio)
        {
            // Upper-casing does not move the "(!)" and "($)" markers that ListInsert looks for.
            ListInsert(messaggio.ToUpper());
        }

        /// <summary>
        /// Runs before DispatcherForm_Shown, which is where this instance creates the named event
        /// that a later instance finds.
        /// </summary>
        private void DispatcherForm_Load(object sender, EventArgs e)
        {
            InitFileLog();
            LogMessage("($)Avvio server Dispatcher RDP...");
            #region Verifica presenza gia in esecuzione
            try {
                // Succeeds only if another instance has already created the named event; in that
                // case it is signalled so that the other window restores itself, and this one
                // exits.
                _eh = EventWaitHandle.OpenExisting(WpfCostant.EwhName);
                LogMessage("(!)Programma già in esecuzione.");
                _eh.Set();
                Application.Exit();
            } catch {
                // Reaching this branch means no other instance holds the event; a true result from
                // Loaddati is treated as a failure, so the TEST data are tried next, and if they
                // load, the settings are saved.
                if (CSettaggi.Loaddati(false)) {
                    LogMessage("(!)Errore in caricamento dati di configurazione standard... Tentativo con dati di TEST !");
                    if (CSettaggi.Loaddati(true)) {
                        LogMessage("(!)Errore in caricamento dati di configurazione TEST... Impossibile avviare !");
                        Application.Exit();
                    } else CSettaggi.Save(false); //ripristina settaggi buoni
                }

                CSettaggi.KeybDefaultLayout = CSettaggi.LoadKeybDefaultLayout();
                HypermidiaCachingProvider.Instance.AddItem("dispatcher", @".\wpf_dispatcher.jpg", -1);
                Thread.Sleep(1000);
            }
            #endregion 
        }

        /// <summary>
        /// Guid.Empty marks the end of session loading and closes the splash screen; any other
        /// value repaints the form and shows that session on the splash screen.
        /// </summary>
        private void SessionManager_OnLoad(object sender, Guid session) {
            if (session == Guid.Empty) {
                SplashScreen.SplashScreen.CloseForm();
                
            } else {
                Update();
                SplashScreen.SplashScreen.SetStatus($"Caricamento {session} sessione");
            }
        }

        /// <summary>
        /// The timer fires every minute, but the day check lets the cleanup run once per change of
        /// day.
        /// </summary>
        private void tChkData_Tick(object sender, EventArgs e)
        {
            if (DateTime.Now.Day == _oldDay) return;
            _oldDay = DateTime.Now.Day;
            //Elimina dati vecchi
            var nPathDir = Path.Combine(Common.GetNormalizeVBRPath(), @"www\uploads");
            var dtySrc = new DirectoryInfo(nPathDir);
            if (!dtySrc.Exists) return;
            var dateRef = DateTime.Today;
            // Deletes files created before today's midnight: on a tick at 00:01 a file created at
            // 23:59 the day before is removed, while one created at 00:00:30 is kept.
            foreach (var fi in dtySrc.EnumerateFiles().Where(f => f.CreationTime < dateRef).ToArray()) File.Delete(fi.FullName);
        }

        /// <summary>
        /// A user close only minimises the window, so the dispatcher keeps running; closes for any
        /// other reason, such as Application.Exit, go ahead unless the confirmation below is
        /// answered No.
        /// </summary>
        private void DispatcherForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (e.CloseReason == CloseReason.UserClosing) {
                e.Cancel = true;
                WindowState = FormWindowState.Minimized;
            } else {
                if (_fFaiRichiesta) {
                    e.Cancel = MessageBox.Show("ATTENZIONE !! La chiusura comporta\nl'impossibilità a processare le transazioni.\nComfermi chiusura ?", "AVVERTIMENTO", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) == DialogResult.No;
                } else e.Cancel = false;
            }
        }

        /// <summary>
        /// Clearing RestartServer first means nothing can restart the services while they are being
        /// stopped; each teardown step swallows its own errors so the later ones still run.
        /// </summary>
        private void DispatcherForm_FormClosed(object sender, FormClosedEventArgs e)
        {
            LogMessage("($)Chiusura programma...");
            tChkData.Enabled = false;
            WpfGlobal.RestartServer = null;
            try {
                StopServer();
            } catch { }
            try {
                _eh.Close();
                _rh.Unregister(null);
            } catch { }

            try
            {
                // After NLog shuts down the loggers are cleared, so LogMessage must not be called
                // after this point.
                NLog.LogManager.Shutdown();
                CGlobalLog.Globallog = null;
                CGlobalLog.Iolog = null;
                CGlobalLog.Hwlog = null;
                CGlobalLog.Wslog = null;
                CGlobalLog.Nplog = null;
                CGlobalLog.Rdplog = null;
                CGlobalLog.Weblog = null;
                CGlobalLog.Gwlog = null;
                CGlobalLog.Lblog = null;
            }
            catch
            {

            }
        }

        private void exitToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Application.Exit();
        }

        /// <summary>
        /// The list is owner-drawn: even rows get a light yellow fill, odd rows the default
        /// background, and each item is drawn on a single line without wrapping.
        /// </summary>
        private void listBox1_DrawItem(object sender, DrawItemEventArgs e)
        {
            if (e.Index < 0) return;
            Brush myBrush = Brushes.LightYellow;
            if (e.Index % 2 == 0)
                e.Graphics.FillRectangle(myBrush, e.Bounds);
            else e.DrawBackground();

            //parse entry and check for errors
            myBrush = Brushes.Black;
            var fs = e.Font.Style;
            var sz = e.Font.Size;
            // Items start with a timestamp, so a "!" marker from ListInsert is always past
            // position zero; any such entry is drawn red and bold.
            if (listBox1.Items[e.Index].ToString().IndexOf("!", StringComparison.Ordinal) > 0) {
                myBrush = Brushes.Red;
                fs = FontStyle.Bold;
            }
            var afont = new Font(e.Font.FontFamily, sz, fs);
            e.Graphics.DrawString(listBox1.Items[e.Index].ToString(), afont, myBrush, e.Bounds, new StringFormat(StringFormatFlags.NoWrap));

            e.DrawFocusRectangle();
        }

        #region Control RDP e Dispatcher

        /// <summary>
        /// Returns false and logs the exception if any service fails to start; DispatcherForm_Shown
        /// ignores the result, while RestartServer returns it.
        /// </summary>
        private bool StartServer() {
            WpfGlobal.RestartServer = RestartServer;
            _inClose = false;
            WpfGlobal.GPerformance = new CPerformace();
            listBox1.Dock = DockStyle.Fill;
            try {
                //WebServer
                if (CSettaggi.Settaggi.EnableWebServer && !CSettaggi.Settaggi.EnableLoadBalacing) {
                    _thWeb = new Thread(WPF_Dispatch.NancyWebServer.NancyWebServer.Start);
                    _thWeb.Start();
                }

                ////gateway load balancer
                if (CSettaggi.Settaggi.EnableLoadBalacing) {
                    // Listens on every interface at ServerPort and receives the configured web
                    // server address as its base URI.
                    WpfGlobal.LoadBalancer = new QuaveVan.LoadBalanceServer(new QuaveVan.LbConfiguration {
                        ServerIp = "0.0.0.0",
                        ServerPort = (int) CSettaggi.Settaggi.ServerPort,
                        BaseUri = $"http://{CSettaggi.Settaggi.WebServerIp}:{CSettaggi.Settaggi.WebServerPort}/",
                        Logger = CGlobalLog.Lblog
                    });

                    WpfGlobal.LoadBalancer.StartLoadBalancer();
                }

                //legacy
                if (CSettaggi.Settaggi.EnableLegacy) {
                    // The RDP client list is created only once, so a restart keeps the existing
                    // list.
                    if (WpfGlobal.HRdp == null) WpfGlobal.HRdp = new List<AxMsRdpClient6NotSafeForScripting>((int) CSettaggi.Settaggi.NumSessions);
                    // The session manager receives this form and runs Init on its own thread; its
                    // OnLoadRdp events drive the splash screen through SessionManager_OnLoad.
                    WpfGlobal.GlRdpSessionManager = new RdpSessionManager(this, CSettaggi.Settaggi.NumSessions);
                    WpfGlobal.GlRdpSessionManager.OnLoadRdp += SessionManager_OnLoad;
                    var RdpManager = new Thread(WpfGlobal.GlRdpSessionManager.Init);
                    RdpManager.Start();

                    _thServerExt = new Thread(CSocketServer.WThreadExt);
                    // The socket server thread receives this form as its start argument.
                    _thServerExt.Start(this);
                    if (CSettaggi.Settaggi.EnableWebSocket) {
                        // The database connection is opened only when both legacy mode and
                        // WebSocket are enabled.
                        WpfGlobal.GlPostgreSql = CPostgreSql.Instance;
                        WpfGlobal.GlPostgreSql.Connect(CSettaggi.Settaggi.TpdbServerIp, CSettaggi.Settaggi.TpdbServerPort, CSettaggi.Settaggi.TpdbServerUp, CSettaggi.Settaggi.TpdbServerDb);
                    }
                }
            } catch (Exception ex) {
                LogMessage("(!)Errore in avvio servizi Dispatcher, probabile problema apertura connessioni.");
                LogMessage("(!)" + ex.Message);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Returns false when any teardown step throws, but still runs the remaining steps;
        /// ServerSignal is set at the start and reset at the end, so a following StartServer begins
        /// with it clear.
        /// </summary>
        private bool StopServer()
        {
            var rc = true; //true tutto ok
            // Raising _inClose before anything else stops the RDP event handlers from re-arming
            // the session check timer during teardown.
            _inClose = true;
            WpfGlobal.ServerSignal.Set();
            // The web server lets its address go before a restart binds it again.
            _thWeb?.Join(5000);
            //chiusu websocket
            if (WpfGlobal.GlPostgreSql != null)
            {
                WpfGlobal.GlPostgreSql.Dispose();
            }
            //endchiusura websocket
            if (CSettaggi.Settaggi.EnableLegacy) {
                try {
                    // Gives the socket server thread up to five seconds to end on its own before
                    // interrupting it.
                    _thServerExt.Join(5000);
                    try {
                        _thServerExt.Interrupt();
                    }
                    catch {
                        _thServerExt.Interrupt();
                    }
                    _thServerExt = null;
                } catch {
                    rc = false;
                }
            }

            try
            {
                //chiudi il monitor generale
                if (WpfGlobal.GlRdpSessionManager != null)
                {
                    WpfGlobal.GlRdpSessionManager.OnLoadRdp -= SessionManager_OnLoad;
                    //chiudo tutte le sessioni
                    Task.Run(new Func<Task>(WpfGlobal.GlRdpSessionManager.DestroySessions)).Wait(30000);
                    WpfGlobal.GlRdpSessionManager = null;
                }

                WpfGlobal.GPerformance = null;
            }
            catch
            {
                rc = false;
            }

            //gateway load balancer
            if (CSettaggi.Settaggi.EnableLoadBalacing) {
                try {
                    WpfGlobal.LoadBalancer.StopLoadBalancer();
                    WpfGlobal.LoadBalancer.Dispose();
                } catch {
                    rc = false;
                }
            }
            //endgateway load balancer
            WpfGlobal.ServerSignal.Reset();
            return rc;
        }

        public bool RestartServer() {
            // The && means a failed stop skips the start and RestartServer returns false.
            return StopServer() && StartServer();
        }

        private delegate void SetRemoveCallback(Guid id);
        /// <summary>
        /// Tab keys are "RDP" and control names "rdp", each followed by the GUID in N format (32
        /// hex digits, no hyphens); an unknown GUID is ignored, and errors are swallowed.
        /// </summary>
        public void RemoveRdp(Guid idRdp) {
            try {
                /*this is a control in different thread so call Invoke with another thread specifying this instance.*/
                if(tabControl1.InvokeRequired) {
                    var d = new SetRemoveCallback(RemoveRdp);
                    Invoke(d, new object[] {idRdp});
                } else {
                    var idTab = $"RDP{idRdp:N}";
                    var nomeRdp = $"rdp{idRdp:N}";
                    if (!tabControl1.TabPages.ContainsKey(idTab)) return;
                    var tab = tabControl1.TabPages[idTab];
                    var rdp = (AxMsRdpClient5NotSafeForScripting) tab.Controls[nomeRdp];
                    tab.Controls.Remove(rdp);
                    tabControl1.TabPages.Remove(tab);
                }
            } catch (Exception) {}
        }

        private delegate void SetStartCallback(Guid id, string text, string rdpServer);
        private delegate void SetStartCallbackDesk(Guid id, string text, string param);

        /// <summary>
        /// Opens a placeholder tab for the GUID if none exists yet, then starts the program locally
        /// with the given arguments instead of over RDP.
        /// </summary>
        public void StartDesktop(Guid idPipe, string progToStart, string param) {
            if (tabControl1.InvokeRequired) {
                var d = new SetStartCallbackDesk(StartDesktop);
                Invoke(d, new object[] { idPipe, progToStart, param });
            } else {
                try {
                    var idTab = $"RDP{idPipe:N}";
                    if (tabControl1.TabPages.ContainsKey(idTab)) {
                        LogMessage($"($) START DESKTOP: {idPipe:N} {progToStart}");
                            
                    } else {
                        //creazione oggetto tab
                        var tabDesk = new TabPage(idTab) { Name = idTab, Tag = "0" };
                        LogMessage("($) Creata nuova sessione DESKTOP");
                        tabControl1.TabPages.Insert(tabControl1.TabPages.Count, tabDesk);
                    }

                    try
                    {
                        CGlobalLog.Globallog.Log(LogLevel.Debug, "Start Desktop Controller: " + progToStart + " " + param);
                        System.Diagnostics.Process.Start(progToStart, param);
                    }
                    catch (Exception exx)
                    {
                        CGlobalLog.Globallog.Log(LogLevel.Error, exx.Message);
                    }
                }
                catch (Exception ex)
                {
                    CGlobalLog.Globallog.Log(LogLevel.Error, ex.Message);
                }
            }
        }

        /// <summary>
        /// Reuses the GUID's tab and RDP control if present, disconnecting it first if it is still
        /// connected; otherwise it builds a new tab with a docked control, then configures and
        /// connects it.
        /// </summary>
        public void StartRdp(Guid idPipe, string progToStart, string rdpServer) {
            if (tabControl1.InvokeRequired) {
                var d = new SetStartCallback(StartRdp);
                Invoke(d, new object[] {idPipe, progToStart, rdpServer});
            } else {
                try {
                    var idTab = $"RDP{idPipe:N}";
                    var nomeRdp = $"rdp{idPipe:N}";
                    AxMsRdpClient5NotSafeForScripting rdp;
                    if (tabControl1.TabPages.ContainsKey(idTab)) {
                        CGlobalLog.Globallog.Debug("FORM: TAB RDP GIA' CREATO");
                        //sessione riciclata gia presente
                        var tabRdp = tabControl1.TabPages[idTab];
                        rdp = (AxMsRdpClient5NotSafeForScripting) tabRdp.Controls[nomeRdp];
                        LogMessage($"($) START RDP: {idPipe:N} {progToStart} SU SERVER {rdpServer}");
                        tabRdp.Select();
                        // A nonzero Connected value is treated as an active or pending connection
                        // and is dropped before reconnecting.
                        if (rdp.Connected != 0) {
                            LogMessage("($) SESSIONE RISULTA GIA' CONNESSA... TENTO CHIUSURA");
                            rdp.Disconnect();
                        }
                    } else {
                        CGlobalLog.Globallog.Debug("FORM: CREAZIONE NUOVO TAB RDP");
                        //creazione oggetto tab
                        var tabRdp = new TabPage(idTab) { Name = idTab, Tag = "0" };
                        CGlobalLog.Globallog.Debug("FORM: CREAZIONE NUOVO OGGETO MSRDP");
                        rdp = new AxMsRdpClient5NotSafeForScripting();
                        tabRdp.Controls.Add(rdp);
                        rdp.Location = new Point(3, 3);
                        rdp.Size = new Size(100, 100);
                        rdp.Name = nomeRdp;
                        rdp.TabIndex = 1;
                        rdp.Dock = DockStyle.Fill;
                        rdp.Enabled = true;
                        LogMessage("($) Creata nuova sessione RDP");
                        tabControl1.TabPages.Insert(tabControl1.TabPages.Count, tabRdp);
#pragma warning disable CS0618 // 'TabPage.Select()' is obsolete: 'This method is no longer supported because it does not work reliably.'
                        tabRdp.Select();
#pragma warning restore CS0618 // 'TabPage.Select()' is obsolete: 'This method is no longer supported because it does not work reliably.'
                    }

                    try {
                        CGlobalLog.Globallog.Debug("FORM: RIMOZIONE DELLE SESSIONI DISCONNESSE");
                        // Logs off the configured user's inactive local sessions before
                        // connecting, and turns the check timer off so that it cannot fire while
                        // the new connection starts; the handlers below re-arm it.
                        RemoveNoActiveSession();
                        tChkRDP.Enabled = false;
                        rdp.OnDisconnected += RDP_OnDisconnected;
                        rdp.OnLogonError += RDP_OnLogOnError;
                        CGlobalLog.Globallog.Debug("FORM: Imposto server RDP a cui connettersi {0}", rdpServer);
                        if (rdpServer.Contains("@")) {
                            var a = rdpServer.IndexOf("@", StringComparison.Ordinal);
                            rdp.Server = rdpServer.Substring(0, a);
                            rdp.AdvancedSettings6.RDPPort = int.Parse(rdpServer.Substring(a + 1));
                        } else rdp.Server = rdpServer;

                        // An empty RdpPWD setting selects the built-in default account; otherwise
                        // the part before "@" becomes the user name.
                        if (CSettaggi.Settaggi.RdpPWD == "") {
                            rdp.UserName = "rdpuser";
                            rdp.AdvancedSettings6.ClearTextPassword = "<RDP_PASSWORD>";
                            CGlobalLog.Globallog.Debug("FORM: Imposto utente RDP di default 'rdpuser'");
                        } else {
                            rdp.UserName = CSettaggi.Settaggi.RdpPWD.Split('@')[0];
                            rdp.AdvancedSettings6.ClearTextPassword = CSettaggi.Settaggi.RdpPwd;
                            CGlobalLog.Globallog.Debug("FORM: Imposto utente RDP su {0}", rdp.UserName);
                        }
                        CGlobalLog.Globallog.Debug("FORM: Imposto dominio RDP su {0}", CSettaggi.Settaggi.Domain);
                        rdp.Domain = CSettaggi.Settaggi.Domain;
                        
                        rdp.FullScreen = false;
                        rdp.DesktopWidth = 1920;
                        rdp.DesktopHeight = 1080;
                        rdp.ColorDepth = 16;
                        
                        rdp.AdvancedSettings6.SmartSizing = true;
                        rdp.AdvancedSettings6.RedirectDrives = false;
                        rdp.AdvancedSettings6.RedirectPrinters = false;
                        rdp.AdvancedSettings6.RedirectPorts = false;
                        rdp.AdvancedSettings6.RedirectSmartCards = false;
                        rdp.AdvancedSettings6.RedirectClipboard = false;
                        CGlobalLog.Globallog.Debug("FORM: Recupero interfaccia OCX di connessione");
                        // CredSSP is enabled and security layer negotiation turned off through the
                        // OCX interface, which AxHost properties do not expose.
                        var cc = (IMsRdpClientNonScriptable3) rdp.GetOcx();
                        cc.EnableCredSspSupport = true;
                        cc.NegotiateSecurityLayer = false;
                        CGlobalLog.Globallog.Debug("FORM: Imposto programma da avviare alla conessione {0}", progToStart);
                        // The start program has to be set before Connect so that the remote
                        // session launches it at logon.
                        rdp.SecuredSettings.StartProgram = progToStart;
                        CGlobalLog.Globallog.Debug("FORM: Start connection...");
                        rdp.Connect();
                    } catch (Exception ex) {
                        CGlobalLog.Globallog.Log(LogLevel.Error, ex.Message);
                    }
                } catch (Exception ex) {
                    CGlobalLog.Globallog.Log(LogLevel.Error, ex.Message);
                }
            }
        }

        /// <summary>
        /// Arms a one-shot session check after TimeOutStartRdp milliseconds, unless the server is
        /// stopping.
        /// </summary>
        private void RDP_OnLogOnError(object sender, IMsTscAxEvents_OnLogonErrorEvent e) {
            CGlobalLog.Globallog.Debug("SEGNALE SESSIONE ERRORE IN LOGON VADO IN CONTROLLO: {0}", e.lError);
            tChkRDP.Interval = (int)CSettaggi.Settaggi.TimeOutStartRdp;
            tChkRDP.Enabled = !_inClose;
        }

        /// <summary>
        /// Same one-shot re-arm as for logon errors, so a dropped session leads to a later cleanup
        /// of inactive sessions.
        /// </summary>
        private void RDP_OnDisconnected(object sender, IMsTscAxEvents_OnDisconnectedEvent e) {
            CGlobalLog.Globallog.Debug("SEGNALE SESSIONE DISCONNESSA VADO IN CONTROLLO: {0}", e.discReason);
            tChkRDP.Interval = (int)CSettaggi.Settaggi.TimeOutStartRdp;
            tChkRDP.Enabled = !_inClose;
        }

        private delegate void SetStopCallback(Guid idPipe, int pipeSessionId);
        /// <summary>
        /// A nonzero pipeSessionId logs off that local terminal session; otherwise a non-empty GUID
        /// disconnects and disposes its RDP control and removes its tab; when both are zero or
        /// empty, nothing happens.
        /// </summary>
        public void StopRdp(Guid idPipe, int pipeSessionId) {
            try {
                if(tabControl1.InvokeRequired) {
                    try {
                        var d = new SetStopCallback(StopRdp);
                        Invoke(d, new object[] {idPipe, pipeSessionId});
                    } catch {/*tab pagina in distruzione.. per sola chiamata Rdp Close*/}
                } else {
                    try {
                        if (pipeSessionId != 0) {
                            var tsManager = new TerminalServicesManager();
                            using (var server = tsManager.GetLocalServer()) {
                                var session = server.GetSession(pipeSessionId);
                                if (session != null) {
                                    LogMessage($"(!) ESEGUO LOGOFF SESSIONE RDP: {pipeSessionId}");
                                    session.Logoff();
                                }
                            }
                        } else if (idPipe != Guid.Empty) {
                            var idTab = $"RDP{idPipe:N}";
                            var nomeRdp = $"rdp{idPipe:N}";
                            if (!tabControl1.TabPages.ContainsKey(idTab)) return;
                            var tab = tabControl1.TabPages[idTab];
                            var rdp = (AxMsRdpClient5NotSafeForScripting) tab.Controls[nomeRdp];
                            if (rdp.Connected != 0) {
                                LogMessage($"(!) ESEGUO DISCONNECT SESSIONE RDP - IDPIDPipe: {idPipe}");
                                try {
                                    rdp.Disconnect();
                                } catch { }
                            }
                            //chiudi definitivamente finestra rdp
                            tab.Controls.Remove(rdp);
                            //hide tab
                            tabControl1.TabPages.RemoveByKey(idTab);
                            //Come da problema documentato su acticvex rdp
                            //http://social.msdn.microsoft.com/Forums/en-US/winforms/thread/cca8231f-9fa3-4915-b4de-575811eec15c/
                            //L'errore specificato risiede nel fatto che c'e un error netto, dopo aver eseguito fix si ottiene,
                            //Problema Memory Leak in AxMSTSCLib.AxMsRdpClient5NotSafeForScripting
                            try {
                                // The disconnect handler is detached before Dispose, and the
                                // finally block makes sure Dispose runs even if the detach throws.
                                rdp.OnDisconnected -= RDP_OnDisconnected;
                            } finally {
                                rdp.Dispose();
                            }
                        }
                    } catch (Exception ex) {
                        CGlobalLog.Globallog.Error("Errore in richiesta di arresto sessione RDP su gestione in Main-Form: {0}", ex);
                    }
                }
            } catch (Exception ex) {
                CGlobalLog.Globallog.Error("Errore in richiesta di arresto sessione RDP su gestione in Main-Form: {0}", ex);
            }
        }

        /// <summary>
        /// Logs off every session on the local machine that belongs to the configured RDP user and
        /// is not Active; any failure is logged and switches the check timer off.
        /// </summary>
        private void RemoveNoActiveSession() {
            try {
                var tsManager = new TerminalServicesManager();
                using (var server = tsManager.GetRemoteServer("127.0.0.1")) {
                    server.Open();
                    foreach (var session in server.GetSessions()) {
                        if (session.UserName != CSettaggi.Settaggi.RdpUser || session.ConnectionState == ConnectionState.Active) continue;
                        LogMessage($"(!) ESEGUO LOGOFF SESSIONE DISCONNESSA: {session.SessionId} SU SERVER {"127.0.0.1"}");
                        session.Logoff();
                    }
                }
            } catch (Exception ex) {
                CGlobalLog.Globallog.Error("Errore nella rimozione delle sessioni non attive {0}", ex.Message);
                tChkRDP.Enabled = false;
            }
        }
        #endregion

        private void toolStripStatusLabel1_Click(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// The named auto-reset event created here is what later instances open in
        /// DispatcherForm_Load; the registered wait repeats every ten seconds until unregistered,
        /// and the services start once the wait is registered.
        /// </summary>
        private void DispatcherForm_Shown(object sender, EventArgs e) {
            SplashScreen.SplashScreen.ShowSplashScreen();
            toolStripStatusLabel1.Text = $@"APD {Application.ProductName} ver. {Settings.Default.release} (build {Application.ProductVersion})";
            try {
                using (_eh = new EventWaitHandle(false, EventResetMode.AutoReset, WpfCostant.EwhName)) {
                    _rh = ThreadPool.RegisterWaitForSingleObject(_eh, EventCallBack, this, 10000, false);
                    StartServer();
                }
            }catch(Exception ex) {
                LogMessage("Errore in avvio Socket Server: " + ex.Message);
            }
        }

        private void menuStrip1_ItemClicked(object sender, ToolStripItemClickedEventArgs e)
        {

        }

        /// <summary>
        /// Disables itself first, so each arming by an RDP event produces exactly one cleanup.
        /// </summary>
        private void tChkRDP_Tick(object sender, EventArgs e) {
            tChkRDP.Enabled = false;
            RemoveNoActiveSession();
        }

        /// <summary>
        /// Takes the GUID as a string and removes hyphens to match the N-format keys; it then
        /// points the existing control at tscon with the given session id and reconnects it, and
        /// errors are swallowed.
        /// </summary>
        public void ReloadRdp(string wtsid, string rdpgui) {
            try {
                var idTab = $"RDP{rdpgui.Replace("-", "")}";
                var nomeRdp = $"rdp{rdpgui.Replace("-", "")}";
                if (!tabControl1.TabPages.ContainsKey(idTab)) return;
                var tab = tabControl1.TabPages[idTab];
                var rdp = (AxMsRdpClient5NotSafeForScripting) tab.Controls[nomeRdp];
                rdp.SecuredSettings.StartProgram = $"tscon.exe {wtsid} /V";
                rdp.Connect();
            } catch (Exception) { }
        }
    }
}
