using System;
using System.Windows.Forms;
using System.Timers;
using AxMSTSCLib;
using MSTSCLib;
using Cassia;

namespace RdpClient {
    public partial class RdpClientForm : Form {
        public System.Timers.Timer ConnectionTimeout = new System.Timers.Timer();
        string[] ConnectionInfo = new string[4];
        /// <summary>
        /// Starts true and is cleared only once login completes, so any earlier close exits with
        /// code 2.
        /// </summary>
        bool _connectionFail = true;

        public RdpClientForm() {
            InitializeComponent();
        }

        private void RdpClientForm_Load(object sender, EventArgs e) {
            rdpClient = new AxMsRdpClient5NotSafeForScripting();
            ((System.ComponentModel.ISupportInitialize)(rdpClient)).BeginInit();
            rdpClient.Enabled = true;
            rdpClient.Location = new System.Drawing.Point(0, 0);
            rdpClient.Name = "MsRdpClient";
            rdpClient.Size = new System.Drawing.Size(800, 600);
            rdpClient.TabIndex = 1;
            rdpClient.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left;
            Controls.Add(rdpClient);
            ((System.ComponentModel.ISupportInitialize)(rdpClient)).EndInit();
            rdpClient.OnFatalError += rdpClient_OnFatalError;
            rdpClient.OnConnected += rdpClientOnConnected;
            rdpClient.OnWarning += rdpClient_OnWarning;
            rdpClient.OnLoginComplete += rdpClient_OnLoginComplete;
            rdpClient.OnDisconnected += RdpClientOnOnDisconnected;
            // args[0] is the executable path, so user, password and domain are at 1 to 3, and the
            // port at 4 is optional.
            string[] args = Environment.GetCommandLineArgs();
            if (args.Length >= 4)
            {
                ConnectionInfo[0] = args[1];
                ConnectionInfo[1] = args[2];
                ConnectionInfo[2] = args[3];
                ConnectionInfo[3] = args.Length > 4 ? args[4] : "3389";
            }
            else
            {
                ConnectionInfo[0] = "";
                ConnectionInfo[1] = "";
                ConnectionInfo[2] = ".";
                ConnectionInfo[3] = "3389";
            }
            // Login has 15 seconds; after login the interval is cut to 5 seconds.
            ConnectionTimeout.Interval = 15000;
            ConnectionTimeout.SynchronizingObject = this;
            ConnectionTimeout.Elapsed += connectionTimeout_Elapsed;
            ConnectionTimeout.Enabled = true;
            CreateRdpSession(ConnectionInfo[0], ConnectionInfo[1], ConnectionInfo[2], ConnectionInfo[3]);
        }

        private void RdpClientOnOnDisconnected(object sender, IMsTscAxEvents_OnDisconnectedEvent msTscAxEventsOnDisconnectedEvent)
        {
            LogoffDisconnectedSessions();
            Close();
        }

        private void CreateRdpSession(string username, string password, string domain, string port = "3389") {
            rdpClient.Server = "127.0.0.1";
            rdpClient.UserName = username;
            rdpClient.AdvancedSettings6.ClearTextPassword = password;
            rdpClient.Domain = domain;
            // Int32.Parse throws on a port that is not a whole number.
            rdpClient.AdvancedSettings5.RDPPort = Int32.Parse(port);
            rdpClient.FullScreen = false;
            rdpClient.DesktopWidth = 800;
            rdpClient.DesktopHeight = 600;
            rdpClient.ColorDepth = 16;
            rdpClient.AdvancedSettings6.SmartSizing = true;
            rdpClient.AdvancedSettings6.RedirectDrives = false;
            rdpClient.AdvancedSettings6.RedirectPrinters = false;
            rdpClient.AdvancedSettings6.RedirectPorts = false;
            rdpClient.AdvancedSettings6.RedirectSmartCards = false;
            rdpClient.AdvancedSettings6.RedirectClipboard = false;
            // The CredSSP settings exist only on the non-scriptable interface of the underlying
            // control and must be set before Connect.
            IMsRdpClientNonScriptable3 nonScriptableInterface = (IMsRdpClientNonScriptable3)((System.Windows.Forms.AxHost)rdpClient).GetOcx();
            nonScriptableInterface.EnableCredSspSupport = true;
            nonScriptableInterface.NegotiateSecurityLayer = false;
            rdpClient.Connect();
        }
        
        /// <summary>
        /// Once connected, this disconnects the session, which raises OnDisconnected and closes the
        /// form.
        /// </summary>
        private void connectionTimeout_Elapsed(object sender, ElapsedEventArgs e) {
            if (rdpClient.Connected == 1) {
                ConnectionTimeout.Enabled = false;
                rdpClient.Disconnect();
            } else {
                ConnectionTimeout.Enabled = false;
                Close();
            }
        }

        private void rdpClient_OnLoginComplete(object sender, EventArgs e) {
            // Disabling and re-enabling restarts the countdown, so the session is disconnected 5
            // seconds after login.
            ConnectionTimeout.Enabled = false;
            ConnectionTimeout.Interval = 5000;
            ConnectionTimeout.Enabled = true;
            _connectionFail = false;
        }
        
        private void rdpClient_OnWarning(object sender, IMsTscAxEvents_OnWarningEvent e) {
            throw new Exception(String.Format("Connessione RDP WARNING {0} !", e.warningCode));
        }
        
        private void rdpClientOnConnected(object sender, EventArgs e) {

        }
        
        private void rdpClient_OnFatalError(object sender, IMsTscAxEvents_OnFatalErrorEvent e) {
            throw new Exception(String.Format("Connessione RDP ERROR {0} !", e.errorCode));
        }
        
        private void LogoffDisconnectedSessions() 
        {
            ITerminalServicesManager manager = new TerminalServicesManager();
            using (ITerminalServer server = manager.GetRemoteServer("127.0.0.1")) 
            {
                try 
                {
                    server.Open();
                    foreach (ITerminalServicesSession session in server.GetSessions()) 
                    {
                        // Sessions are matched by user name only, not domain; the active session
                        // is left alone.
                        if (session.UserName == ConnectionInfo[0] && session.ConnectionState != ConnectionState.Active) 
                        {
                            session.Logoff();
                        }
                    }
                } 
                catch (Exception) 
                {

                }
            }
        }

        private void RdpClientForm_FormClosed(object sender, FormClosedEventArgs e)
        {
            ConnectionTimeout.Enabled = false;
            // Code 2 is returned only when login never completed; otherwise the process exits
            // normally.
            if (_connectionFail) Program.ExitApplication(2);
        }
    }
}
