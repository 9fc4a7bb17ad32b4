using System;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Windows.Forms;
using System.Xml.Linq;

namespace AdminConsole.UI
{
    /// <summary>
    /// Log viewer: receives the dispatcher's NLog events (log4j XML over UDP, the NLogViewer target that
    /// admin/?addremoteviewer adds on the dispatcher) on Constants.LogViewerPort and lists them.
    /// </summary>
    public class MainForm : Form
    {
        private static readonly XNamespace Log4j = "http://jakarta.apache.org/log4j/";
        private readonly ListView _events = new ListView { Dock = DockStyle.Fill, View = View.Details, FullRowSelect = true, Name = "lvEvents" };
        private UdpClient _udp;
        private string _viewer;

        public MainForm()
        {
            Text = "Log viewer";
            Width = 800;
            Height = 450;
            _events.Columns.Add("Ora", 140);
            _events.Columns.Add("Livello", 60);
            _events.Columns.Add("Logger", 160);
            _events.Columns.Add("Messaggio", 420);
            Controls.Add(_events);
            Load += (s, e) => StartListening();
            FormClosing += (s, e) => StopListening();
        }

        private void StartListening()
        {
            try
            {
                _udp = new UdpClient(new IPEndPoint(IPAddress.Any, Constants.LogViewerPort));
                Receive();
            }
            catch (Exception ex)
            {
                Text = "Log viewer - " + ex.Message;
                return;
            }
            // Asks the dispatcher of the connected master to send its log here.
            try
            {
                if (string.IsNullOrEmpty(CServerConfig.Server)) return;
                _viewer = string.Format("{0}:{1}", LocalAddressTowards(CServerConfig.Server.Split(':')[0]), Constants.LogViewerPort);
                Http.Get(string.Format("http://{0}/admin/?addremoteviewer={1}", CServerConfig.Server, Uri.EscapeDataString(_viewer)));
            }
            catch (Exception)
            {
                _viewer = null;
            }
        }

        private void StopListening()
        {
            try
            {
                if (_viewer != null)
                    Http.Get(string.Format("http://{0}/admin/?delremoteviewer={1}", CServerConfig.Server, Uri.EscapeDataString(_viewer)));
            }
            catch (Exception)
            {
            }
            _udp?.Close();
            _udp = null;
        }

        private async void Receive()
        {
            while (_udp != null)
            {
                UdpReceiveResult packet;
                try
                {
                    packet = await _udp.ReceiveAsync();
                }
                catch (Exception)
                {
                    return;
                }
                AddEvent(Encoding.UTF8.GetString(packet.Buffer));
            }
        }

        /// <summary>Adds one log4j event; text that is no such event is shown as its message.</summary>
        public void AddEvent(string text)
        {
            string time = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"), level = "", logger = "", message = text;
            try
            {
                var ev = XElement.Parse(text.Replace("log4j:", "log4j_"));
                level = (string)ev.Attribute("level") ?? "";
                logger = (string)ev.Attribute("logger") ?? "";
                message = (string)ev.Element("log4j_message") ?? "";
                long stamp;
                if (long.TryParse((string)ev.Attribute("timestamp"), out stamp))
                    time = new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddMilliseconds(stamp).ToLocalTime().ToString("yyyy-MM-dd HH:mm:ss");
            }
            catch (Exception)
            {
                // not a log4j event
            }
            _events.Items.Add(new ListViewItem(new[] { time, level, logger, message }));
            _events.EnsureVisible(_events.Items.Count - 1);
        }

        private static IPAddress LocalAddressTowards(string host)
        {
            var target = Dns.GetHostAddresses(host).First(a => a.AddressFamily == AddressFamily.InterNetwork);
            using (var socket = new Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp))
            {
                socket.Connect(new IPEndPoint(target, 9));
                return ((IPEndPoint)socket.LocalEndPoint).Address;
            }
        }
    }
}
