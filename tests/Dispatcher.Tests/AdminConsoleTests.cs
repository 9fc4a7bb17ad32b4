using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using AdminConsole.Forms;
using AdminConsole.UI;
using Newtonsoft.Json.Linq;
using Xunit;

namespace Dispatcher.Tests
{
    /// <summary>001: the admin console against a master (009) and a dispatcher's admin commands.</summary>
    [Collection("Master")]
    public class AdminConsoleTests
    {
        internal const string RdpList =
            "{\"rdplist\":[{\"Rdpgui\":\"g1\",\"Tpsessionid\":\"s1\",\"Tplogin\":\"mario\",\"Numwa\":2,\"Desktop\":[{\"Name\":\"D1\"},{\"Name\":\"D2\"}]}," +
            "{\"Rdpgui\":\"g2\",\"Tpsessionid\":\"s2\",\"Tplogin\":\"anna\",\"Numwa\":1,\"Desktop\":[{\"Name\":\"D3\"}]}]}";

        private readonly VbrPathFixture _vbr;

        public AdminConsoleTests(VbrPathFixture vbr)
        {
            _vbr = vbr;
        }

        private static T Field<T>(object owner, string name)
        {
            return (T)owner.GetType().GetField(name, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(owner);
        }

        private static void Click(Control control)
        {
            ((Button)control).PerformClick();
            Application.DoEvents();
        }

        [Fact]
        public void Console_ConnectsToTheMaster_ListsServersAndSessions_AndFindsAUserByLetter()
        {
            // The master lists the dispatcher of its VBRPath (the fixture's, which answers getrdplist).
            // The console keeps it beside itself (the test host's base directory may lack its final separator).
            var history = AppDomain.CurrentDomain.BaseDirectory + "app.local.cfg";
            File.Delete(history);

            var master = _vbr.Master;
            var host = master.HttpBase.Substring("http://".Length).TrimEnd('/');
            CServerConfig.Server = host;
            Assert.False(CServerConfig.getcfg(), "the master answers");

            UiThread.Run(() =>
            {
                using (var form = new frmMain())
                {
                    form.Show();
                    Application.DoEvents();
                    Field<ComboBox>(form, "cmbServer").Text = host;
                    Click(Field<Button>(form, "cmdConnect"));

                    var tree = Field<TreeView>(form, "treeView1");
                    Assert.Equal("Server: " + host, tree.Nodes[0].Text);
                    var server = tree.Nodes[0].Nodes.Cast<TreeNode>().Single();
                    Assert.Equal("Autorun server - (online, 2 sessioni)", server.Text);
                    // Sorted by the length of the text first.
                    Assert.Equal(new[] { "User: anna", "User: mario" }, server.Nodes.Cast<TreeNode>().Select(n => n.Text).ToArray());
                    Assert.Equal("Workarea: 2", server.Nodes[1].Nodes[0].Text);
                    Assert.Contains(host, File.ReadAllText(history));

                    var keyboard = Field<keyboard>(form, "keyboard1");
                    Click(keyboard.Controls.Find("keyM", true)[0]);
                    Assert.Equal("User: mario", tree.SelectedNode.Text);
                    Assert.True(tree.SelectedNode.IsExpanded);
                    Assert.False(server.Nodes[0].IsExpanded);
                }
            });
        }

        [Fact]
        public void Console_StartedAsTheProgram_ReloadsTheListOfTheSameMasterAnyNumberOfTimes()
        {
            var answers = new Dictionary<string, string> { { "getrdplist", RdpList } };
            using (var master = new FakeDispatcher(answers))
            {
                answers["getremoteserverlist"] = "{\"Servers\":[{\"Guidkey\":\"k1\",\"InstanceID\":\"i1\",\"Description\":\"Srv\",\"BaseUri\":\"" + master.BaseUri + "\",\"MaximumInstances\":2}]}";
                CServerConfig.Server = "127.0.0.1:" + master.Port;
                var failed = new List<int>();
                UiThread.Run(() =>
                {
                    var driver = new Thread(() =>
                    {
                        var deadline = DateTime.Now.AddSeconds(20);
                        frmMain form;
                        while ((form = Application.OpenForms.OfType<frmMain>().FirstOrDefault()) == null && DateTime.Now < deadline)
                            Thread.Sleep(50);
                        var load = typeof(frmMain).GetMethod("LoadRdpList", BindingFlags.Instance | BindingFlags.NonPublic);
                        form.Invoke((Action)(() =>
                        {
                            // LoadRdpList answers true when the master could not be asked.
                            for (var i = 1; i <= 4; i++)
                                if ((bool)load.Invoke(form, null)) failed.Add(i);
                            form.Close();
                        }));
                    }) { IsBackground = true };
                    driver.Start();
                    typeof(frmMain).Assembly.EntryPoint.Invoke(null, null);
                }, 90);
                Assert.Empty(failed);
                Assert.Equal(4, master.Queries.Count(q => q == "getremoteserverlist"));
            }
        }

        [Fact]
        public void ConfigForm_AndLogViewer_UseTheDispatchersAdminCommands()
        {
            UiThread.Run(() =>
            {
                using (var dispatcher = new FakeDispatcher(new Dictionary<string, string>
                {
                    { "getconfig", "{\"serverPORT\":9990,\"licenza\":\"demo\"}" },
                    { "setconfig", "OK - New configuration loaded" },
                    { "addremoteviewer", "OK - Add Remote Viewer execute" },
                    { "delremoteviewer", "OK - Remove Remote Viewer execute" }
                }))
                {
                    CServerConfig.Server = "127.0.0.1:" + dispatcher.Port;
                    using (var config = new ConfigForm())
                    {
                        config.Show();
                        Application.DoEvents();
                        var text = (TextBox)config.Controls.Find("txtConfig", true)[0];
                        Assert.Equal(9990, (int)JObject.Parse(text.Text)["serverPORT"]);
                        text.Text = "{\"serverPORT\": 9991}";
                        Click(config.Controls.Find("btnApply", true)[0]);
                        Assert.Equal("OK - New configuration loaded", config.Controls.Find("lblStatus", true)[0].Text);
                        Assert.Contains("setconfig={\"serverPORT\":9991}", dispatcher.Queries);

                        // A wrong edit is not sent; its error is shown whole inside the window.
                        text.Text = "{\"serverPORT\": ";
                        Click(config.Controls.Find("btnApply", true)[0]);
                        var status = config.Controls.Find("lblStatus", true)[0];
                        Assert.StartsWith("JSON non valido: ", status.Text);
                        var shown = config.RectangleToClient(status.RectangleToScreen(status.ClientRectangle));
                        Assert.True(config.ClientRectangle.Contains(shown), "the message lies in the window");
                        Assert.True(TextRenderer.MeasureText(status.Text, status.Font, new System.Drawing.Size(status.Width, int.MaxValue), TextFormatFlags.WordBreak).Height <= status.Height, "the whole message is seen");
                    }

                    Constants.LogViewerPort = Net.FreePort();
                    using (var viewer = new MainForm())
                    {
                        viewer.Show();
                        Application.DoEvents();
                        Assert.Contains(dispatcher.Queries, q => q.StartsWith("addremoteviewer=", StringComparison.Ordinal) && q.EndsWith(":" + Constants.LogViewerPort, StringComparison.Ordinal));
                        using (var udp = new UdpClient())
                        {
                            var ev = Encoding.UTF8.GetBytes("<log4j:event logger=\"Dispatcher\" level=\"INFO\" timestamp=\"0\" thread=\"1\"><log4j:message>pipe ready</log4j:message></log4j:event>");
                            udp.Send(ev, ev.Length, new IPEndPoint(IPAddress.Loopback, Constants.LogViewerPort));
                        }
                        var events = (ListView)viewer.Controls.Find("lvEvents", true)[0];
                        var deadline = DateTime.Now.AddSeconds(10);
                        while (events.Items.Count == 0 && DateTime.Now < deadline)
                        {
                            Application.DoEvents();
                            Thread.Sleep(20);
                        }
                        Assert.Equal(new[] { "INFO", "Dispatcher", "pipe ready" }, events.Items[0].SubItems.Cast<ListViewItem.ListViewSubItem>().Skip(1).Select(s => s.Text).ToArray());
                        viewer.Close();
                    }
                    Assert.Contains(dispatcher.Queries, q => q.StartsWith("delremoteviewer=", StringComparison.Ordinal));
                }
            });
        }
    }
}
