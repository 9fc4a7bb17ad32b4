/*
 * Main window of the admin console. It connects to the master server named in the combo box,
 * fetches that server's list of remote servers over HTTP and shows them in a tree. From a session
 * node it opens an RdpForm that controls the session, while the tUpd timer re-reads the session
 * and rebuilds its workarea nodes. Closing the RDP window stops the timer and reloads the tree.
 * The on-screen keyboard searches session nodes by user name, and the server menu opens
 * configuration and log windows.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using AdminConsole.UI;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace AdminConsole.Forms
{
    public partial class frmMain : Form
    {   
        /// <summary>
        /// Filled only by LoadRdpList, which clears it first, so it mirrors the server nodes of the
        /// last load; 10 is only an initial capacity.
        /// </summary>
        private readonly List<RemoteServerBase> _remtoeServers = new List<RemoteServerBase>(10);
        private RdpForm _rdpfrm;
        /// <summary>
        /// True from opening an RDP view until its FormClosed; while it is true, picking a Desktop
        /// node switches the view's workarea.
        /// </summary>
        private bool _activeRdp;
        private bool _conneted;
        private JSToRdp _currentRdp;
        /// <summary>
        /// Remote server owning _currentRdp, taken from the session node's parent; tUpd_Tick builds
        /// its poll URL from this server's BaseUri.
        /// </summary>
        private RemoteServerBase _selectedRemoteServer;
        /// <summary>
        /// Null while no configuration form is open; OnClosingConfig resets it so the next menu
        /// click creates a new form.
        /// </summary>
        private ConfigForm _frmCfg;
        private MainForm _frmLog;
        private HostHistory _hosthistory;

        public frmMain()
        {
            InitializeComponent();
            // Publishes the keyboard, tree font and session menu through Constants, so other code
            // can reach them without a reference to this form.
            Constants.KeyBoard = keyboard1;
            Constants.StdFont = treeView1.Font;
            Constants.ContextMenuStrip = contextMenuStrip1;
            // Sort() orders the nodes by length of their text, then by the text.
            treeView1.TreeViewNodeSorter = new NodeSorter();
        }

        /// <summary>
        /// Rebuilds the tree from the master's server list and returns true on failure, false on
        /// success; any exception, from the request to the JSON parse, surfaces only as that return
        /// value.
        /// </summary>
        private bool LoadRdpList()
        {
            var b = true;
            try
            {
                keyboard1.ResetTastiera();
                var buffer = new byte[8192];
                var sb = new StringBuilder();
                treeView1.Nodes.Clear();
                _remtoeServers.Clear();
                var url = string.Format("http://{0}/master/admin?getremoteserverlist", CServerConfig.Server);
                var req = (HttpWebRequest) WebRequest.Create(url);
                req.Timeout = Constants.Httptimeout;
                var resp = (HttpWebResponse) req.GetResponse();
                var stream = resp.GetResponseStream();
                int count;
                // Reads the whole body in 8 KB chunks until Read returns 0. ASCII decoding maps
                // one byte to one char, so a chunk boundary never splits a character, but bytes
                // above 127 become '?'.
                do
                {
                    if (stream != null) count = stream.Read(buffer, 0, buffer.Length);
                    else
                        break;
                    if (count == 0) break;
                    var tempString = Encoding.ASCII.GetString(buffer, 0, count);
                    sb.Append(tempString);
                } while (count > 0);
                // An empty body adds no root node and leaves the tree empty, yet still counts as
                // success.
                if (sb.Length > 0)
                {
                    // The master answers {"Servers":[...]}; a bare array is taken as it is.
                    var reply = JToken.Parse(sb.ToString());
                    // If the reply is an object without "Servers", array is null and the foreach
                    // throws, so the load reports failure.
                    var array = reply as JArray ?? (JArray)reply["Servers"];
                    foreach (var r in array)
                    {
                        _remtoeServers.Add(new RemoteServerBase(r.ToString(Formatting.None)));
                    }
                    // This root is Nodes[0]; cmdConnect_Click renames it, and keyboard1_FindLetter
                    // searches its children.
                    var mroot = treeView1.Nodes.Add("Remote Servers");
                    foreach (var rs in _remtoeServers)
                    {
                        // Keyed by endpoint, with text such as "Main - (Online)" for Description
                        // "Main" and Status "Online"; Tag keeps the RemoteServerBase that
                        // toolStripMenuItem1_Click reads from a session node's parent.
                        var trs = mroot.Nodes.Add(rs.ServerEndPoint, string.Format("{0} - ({1})", rs.Description, rs.Status));
                        trs.Tag = rs;
                        rs.UpdateTree(trs);
                    }
                }
                b = false;
            }
            catch
            {
                b = true;
            }
            // Only a successful load is expanded; the sort runs in both cases.
            if (!b) treeView1.ExpandAll();
            treeView1.Sort();
            return b;
        }

        private void cmdConnect_Click(object sender, EventArgs e)
        {
            try
            {
                cmdConnect.Enabled = false;
                Cursor = Cursors.WaitCursor;
                // A bare host gets the default port: "srv" becomes "srv:9090", while "srv:8080" is
                // kept as typed.
                CServerConfig.Server = cmbServer.Text.Contains(':') ? cmbServer.Text : cmbServer.Text + ":9090";
                // getcfg returning false is read as connected.
                _conneted = !CServerConfig.getcfg();
                if (_conneted)
                {
                    _hosthistory.AddToHistory(cmbServer.Text);
                    LoadRdpList();
                    // Nodes[0] exists only if LoadRdpList added the root; otherwise this throws,
                    // and the catch below shows the error and clears the tree.
                    treeView1.Nodes[0].Text = string.Format("Server: {0}", cmbServer.Text);
                    treeView1.Nodes[0].ContextMenuStrip = mnuServer;
                }
                else
                {
                    MessageBox.Show(string.Format("No connection to {0}", CServerConfig.Server));
                    treeView1.Nodes.Clear();
                }
            }
            catch (Exception er)
            {
                MessageBox.Show(string.Format("Error connection to {0}: {1}", cmbServer.Text, er.Message));
                treeView1.Nodes.Clear();
            }
            Cursor = Cursors.Default;
            cmdConnect.Enabled = true;
        }

        /// <summary>
        /// The selected node's Tag must be a JSToRdp and its parent's Tag a RemoteServerBase; any
        /// other node makes a cast throw, and the catch shows a selection message.
        /// </summary>
        private void toolStripMenuItem1_Click(object sender, EventArgs e)
        {
            var node = treeView1.SelectedNode;
            try
            {
                var nrdp = (JSToRdp)node.Tag;
                var wa = node.Nodes.Find("WA", false);
                // A session without a "WA" child is ignored silently, before any state changes.
                if (wa.Length == 0) return;
                for (var ndk = 0; ndk < nrdp.Numwa; ndk++ )
                {
                    // Each desktop gets a child tagged "sessionid@name", for example "42@Desk1";
                    // treeView1_AfterSelect passes this tag to ActiveWa.
                    var mnode = wa[0].Nodes.Add("Desktop: " + nrdp.Desktop[ndk].Name);
                    mnode.Tag = nrdp.Tpsessionid + "@" +
                                nrdp.Desktop[ndk].Name;
                }
                _activeRdp = true;
                _currentRdp = (JSToRdp)node.Tag;
                _selectedRemoteServer = (RemoteServerBase)node.Parent.Tag;
                // The session menu stays disabled until OnRdpClosed, so only one RDP view is open
                // at a time.
                contextMenuStrip1.Enabled = false;
                _rdpfrm = new RdpForm();
                _rdpfrm.StartRdp(_selectedRemoteServer, _currentRdp);
                // The view opens on the first workarea listed, when the session has one.
                if (wa[0].Nodes.Count > 0) _rdpfrm.ActiveWa((string)wa[0].Nodes[0].Tag);
                _rdpfrm.Left = Left + Width;
                _rdpfrm.Top = Top;
                _rdpfrm.Show();
                _rdpfrm.FormClosed += OnRdpClosed;
                // Starts polling through tUpd_Tick every 5000 ms, the timer's interval.
                tUpd.Enabled = true;
            }
            catch (Exception)
            {
                MessageBox.Show("Per avviare il controllo della sessione RDP,\nselezionare la voce con il nome utente.", "Selezione", MessageBoxButtons.OK) ;
            }
        }

        /// <summary>
        /// Undoes what toolStripMenuItem1_Click set up: it stops polling, re-enables the menu,
        /// unhooks this handler and clears the flag, then reloads the tree after a one-second
        /// pause.
        /// </summary>
        private void OnRdpClosed(object sender, FormClosedEventArgs e)
        {
            tUpd.Enabled = false;
            contextMenuStrip1.Enabled = true;
            _rdpfrm.FormClosed -= OnRdpClosed;
            _activeRdp = false;
            Thread.Sleep(1000);
            LoadRdpList();
        }

        private void treeView1_AfterSelect(object sender, TreeViewEventArgs e)
        {
            try
            {
                if (_activeRdp)
                {
                    var node = treeView1.SelectedNode;
                    if (node.Text.IndexOf("Desktop", StringComparison.Ordinal) != -1)
                    {
                        // When the view accepts the workarea, the node is removed, so each desktop
                        // can be picked only once until the list is rebuilt.
                        if (_rdpfrm.ActiveWa((string)node.Tag))
                        {
                            var pnode = node.Parent;
                            pnode.Nodes.Remove(node);
                        }
                    }
                }
            }
            catch { }
        }

        /// <summary>
        /// An empty reply or an empty "rdp" array closes the RDP view, which through OnRdpClosed
        /// stops this timer. Errors such as timeouts are swallowed, and the next tick tries again.
        /// </summary>
        private void tUpd_Tick(object sender, EventArgs e)
        {
            try
            {
                var buffer = new byte[4096];
                var sb = new StringBuilder();
                var url = string.Format("{0}admin/?getrdp={1}", _selectedRemoteServer.BaseUri, _currentRdp.Tpsessionid);
                var req = (HttpWebRequest)WebRequest.Create(url);
                req.Timeout = Constants.Httptimeout;
                var resp = (HttpWebResponse)req.GetResponse();
                var stream = resp.GetResponseStream();
                int count;
                do
                {
                    if (stream != null) count = stream.Read(buffer, 0, buffer.Length);
                    else break;
                    if (count == 0) break;
                    var tempString = Encoding.ASCII.GetString(buffer, 0, count);
                    sb.Append(tempString);
                } while (count > 0);

                if (sb.Length > 0)
                {
                    var jso = JObject.Parse(sb.ToString());
                    if (jso["rdp"].Children().Count() > 0)
                    {
                        var nrdp = new JSToRdp(jso["rdp"][0]);
                        // Only a change in workarea count rebuilds the nodes; renamed desktops
                        // with the same count leave the tree unchanged.
                        if (nrdp.Numwa != _currentRdp.Numwa)
                        {
                            // The session node is looked up by its Rdpgui key across the whole
                            // tree. If it is gone, _currentRdp keeps the old count, so the next
                            // tick retries.
                            var nde = treeView1.Nodes.Find(_currentRdp.Rdpgui, true);
                            if (nde.Length != 0)
                            {
                                _currentRdp = new JSToRdp(jso["rdp"][0]);
                                var pde = nde[0];
                                pde.Tag = _currentRdp;
                                var wa = pde.Nodes.Find("WA", false);
                                wa[0].Text = string.Format("Workarea: {0}", _currentRdp.Numwa);
                                // All old desktop nodes are dropped and rebuilt from the new reply
                                // with the same "sessionid@name" tags.
                                wa[0].Nodes.Clear();
                                for (var ndk = 0; ndk < _currentRdp.Numwa; ndk++)
                                {
                                    var mnode = wa[0].Nodes.Add("Desktop: " + _currentRdp.Desktop[ndk].Name);
                                    mnode.Tag = _currentRdp.Tpsessionid + "@" +
                                                _currentRdp.Desktop[ndk].Name;
                                }
                                wa[0].Expand();
                            }
                        }
                    }
                    else
                    {
                        _rdpfrm.Close();
                    }
                }
                else
                {
                    _rdpfrm.Close();
                }
            }
            catch { }
        }

        private void mnuServerConfig_Click(object sender, EventArgs e)
        {
            if (_frmCfg == null)
            {
                var url = CServerConfig.Server;
                if (url.Contains("localhost") || url.Contains("127.0.0.1") || url.Contains(Dns.GetHostName()))
                {
                    try
                    {
                        System.Diagnostics.Process.Start(Environment.GetEnvironmentVariable("VBRPath") +
                                                         @"Dispatcher\Configurator.exe");
                    }
                    catch (Exception exc)
                    {
                        MessageBox.Show("Error start Briareo Configurator\n" + exc.Message, "Start Configurator",
                            MessageBoxButtons.OK, MessageBoxIcon.Error);
                    }
                }
                else
                {
                    _frmCfg = new ConfigForm();
                    _frmCfg.FormClosing += OnClosingConfig;
                    _frmCfg.Show();
                }
            }
            else
                _frmCfg.Activate();
        }

        private void OnClosingConfig(object sender, FormClosingEventArgs e)
        {
            _frmCfg.FormClosing -= OnClosingConfig;
            _frmCfg = null;
        }

        /// <summary>
        /// The finally clears _frmLog even if unhooking throws, so the log viewer can still be
        /// reopened.
        /// </summary>
        private void OnClosingLog(object sender, FormClosingEventArgs e)
        {
            try
            {
                _frmLog.FormClosing -= OnClosingLog;
            }
            finally
            {
                _frmLog = null;
            }
        }

        private void frmMain_Load(object sender, EventArgs e)
        {
            _hosthistory = new HostHistory();
            // Saved hosts come from HostHistory; cmdConnect_Click adds each address that connects.
            cmbServer.Items.AddRange(_hosthistory.GetHistory());
        }

        private void frmMain_FormClosing(object sender, FormClosingEventArgs e)
        {

        }

        private void logViewerToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if (_frmLog == null)
            {
                _frmLog = new MainForm();
                _frmLog.FormClosing += OnClosingLog;
                _frmLog.Show();
            }
            else
                _frmLog.Activate();
        }

        /// <summary>
        /// An empty search collapses the tree. Otherwise, session nodes whose user name starts with
        /// the text, ignoring case, are expanded and selected, and the rest are collapsed.
        /// </summary>
        private void keyboard1_FindLetter(object sender, string e)
        {
            if (string.IsNullOrEmpty(e))
                treeView1.CollapseAll();
            else
            {
                // Only the children of each server node are searched. Without a root node (not
                // connected, or a failed load) there is nothing to search.
                if (treeView1.Nodes.Count == 0) return;
                foreach (var pnode in treeView1.Nodes[0].Nodes)
                {
                    if (((TreeNode) pnode).GetNodeCount(false) <= 0) continue;
                    foreach (TreeNode cnode in ((TreeNode) pnode).Nodes)
                    {
                        // Skips "User:" plus one space, so "... User: abc" yields "abc"; with
                        // several matches, the last one stays selected.
                        var n = cnode.Text.Substring(cnode.Text.IndexOf("User:", StringComparison.Ordinal) + 6);
                        if (n.StartsWith(e, StringComparison.InvariantCultureIgnoreCase))
                        {
                            cnode.Expand();
                            treeView1.SelectedNode = cnode;
                            cnode.EnsureVisible();
                        }
                        else
                        {
                            cnode.Collapse();
                        }
                    }
                }
            }
        }
    }
}
