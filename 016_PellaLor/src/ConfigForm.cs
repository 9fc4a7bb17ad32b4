namespace PellaLor
{
    using System;
    using System.ComponentModel;
    using System.Linq;
    using System.Windows.Forms;

    /// <summary>
    /// The configurator window: the RDP servers of the dispatcher (Dispatcher\rdpservers.ini under
    /// VBRPath) and the dispatcher settings that a new server entry is made from.
    /// </summary>
    public partial class ConfigForm : Form
    {
        private readonly CRdpServerFactory _factory;
        private readonly BindingList<RdpServerCfg> _servers;
        private readonly Settings _settings;

        public ConfigForm()
        {
            InitializeComponent();
            _factory = new CRdpServerFactory();
            // An empty rdpservers.ini reads as no list: start from an empty one.
            if (_factory.GetServersCfg == null) _factory.GetServersCfg = new System.Collections.Generic.List<RdpServerCfg>();
            _servers = new BindingList<RdpServerCfg>(_factory.GetServersCfg.ToList()) { AllowNew = false, AllowRemove = true };
            bsServers.DataSource = _servers;
            _settings = new Settings();
            pgSettings.SelectedObject = _settings;
            lblStatus.Text = String.Format("{0} server in {1}", _servers.Count, FilePath);
        }

        private static String FilePath
        {
            get { return utilities.Common.GetNormalizeVbrPath() + "Dispatcher\\rdpservers.ini"; }
        }

        /// <summary>
        /// Adds this dispatcher as the settings describe it: machine name, ServerIp:LocalPort,
        /// NumSessions and the web server address.
        /// </summary>
        private void btnAddLocal_Click(object sender, EventArgs e)
        {
            _servers.Add(new RdpServerCfg(Environment.MachineName,
                String.Format("{0}:{1}", _settings.ServerIp, _settings.LocalPort),
                _settings.NumSessions,
                String.Format("http://{0}:{1}/", _settings.WebServerIp, _settings.WebServerPort)));
        }

        private void btnRemoveAll_Click(object sender, EventArgs e)
        {
            _servers.Clear();
        }

        private void btnSave_Click(object sender, EventArgs e)
        {
            dgServers.EndEdit();
            bsServers.EndEdit();
            _factory.RemoveAllServer();
            foreach (RdpServerCfg server in _servers)
                _factory.AddServer(server);
            lblStatus.Text = _factory.Save()
                ? String.Format("Errore nel salvataggio di {0}", FilePath)
                : String.Format("{0} server salvati in {1}", _servers.Count, FilePath);
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
