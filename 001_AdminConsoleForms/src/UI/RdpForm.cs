using System;
using System.Windows.Forms;
using AxMSTSCLib;

namespace AdminConsole.UI
{
    /// <summary>View of a user's RDP session on a dispatcher; the workarea shown is chosen with ActiveWa.</summary>
    public class RdpForm : Form
    {
        private readonly AxMsRdpClient5NotSafeForScripting _rdp;
        private readonly Label _status = new Label { Dock = DockStyle.Bottom, Height = 20 };
        private RemoteServerBase _server;
        private JSToRdp _session;

        public RdpForm()
        {
            Text = "Sessione RDP";
            Width = 820;
            Height = 660;
            _rdp = new AxMsRdpClient5NotSafeForScripting { Dock = DockStyle.Fill, Name = "rdp" };
            ((System.ComponentModel.ISupportInitialize)_rdp).BeginInit();
            Controls.Add(_rdp);
            ((System.ComponentModel.ISupportInitialize)_rdp).EndInit();
            Controls.Add(_status);
            FormClosed += (s, e) =>
            {
                if (_rdp.Connected != 0) _rdp.Disconnect();
            };
        }

        /// <summary>Opens the RDP connection to the dispatcher's machine as the session's user.</summary>
        public void StartRdp(RemoteServerBase server, JSToRdp session)
        {
            _server = server;
            _session = session;
            Text = string.Format("{0} - User: {1}", server.Description, session.User);
            _rdp.Server = new Uri(server.BaseUri).Host;
            _rdp.UserName = session.User;
            _rdp.DesktopWidth = 800;
            _rdp.DesktopHeight = 600;
            _rdp.Connect();
        }

        /// <summary>
        /// Brings the workarea "sessionid@desktop" to the front on the dispatcher (admin/?activewa); true
        /// when the dispatcher did so.
        /// </summary>
        public bool ActiveWa(string workarea)
        {
            try
            {
                var answer = Http.Get(string.Format("{0}admin/?activewa={1}", _server.BaseUri, Uri.EscapeDataString(workarea)));
                _status.Text = string.Format("{0}: {1}", workarea, answer);
                return answer.StartsWith("OK", StringComparison.Ordinal);
            }
            catch (Exception ex)
            {
                _status.Text = string.Format("{0}: {1}", workarea, ex.Message);
                return false;
            }
        }
    }
}
