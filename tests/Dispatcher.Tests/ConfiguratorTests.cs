using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Newtonsoft.Json.Linq;
using Xunit;

namespace Dispatcher.Tests
{
    /// <summary>016: the configurator window and Dispatcher\rdpservers.ini.</summary>
    [Collection("Master")]
    public class ConfiguratorTests
    {
        private readonly VbrPathFixture _vbr;

        public ConfiguratorTests(VbrPathFixture vbr)
        {
            _vbr = vbr;
        }

        private static T Field<T>(Form form, string name)
        {
            return (T)form.GetType().GetField(name, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(form);
        }

        [Fact]
        public void ConfigForm_ListsTheServersOfRdpserversIni_AndSavesThemWithThisServer()
        {
            UiThread.Run(() =>
            {
                var file = Path.Combine(_vbr.Root, "Dispatcher", "rdpservers.ini");
                Directory.CreateDirectory(Path.GetDirectoryName(file));
                File.WriteAllText(file, "[{\"description\":\"Srv1\",\"ipServer\":\"10.0.0.1:9991\",\"maxSession\":2,\"baseUri\":\"http://10.0.0.1:9090/\"}]");

                var assembly = Assembly.Load("Configurator");
                using (var form = (Form)Activator.CreateInstance(assembly.GetType("PellaLor.ConfigForm")))
                {
                    form.Show();
                    Application.DoEvents();
                    var servers = Field<BindingSource>(form, "bsServers");
                    Assert.Equal(1, servers.Count);
                    Field<Button>(form, "btnAddLocal").PerformClick();
                    // Servers are added with the button: the grid has no new row to type one into.
                    Assert.DoesNotContain(Field<DataGridView>(form, "dgServers").Rows.Cast<DataGridViewRow>(), r => r.IsNewRow);
                    Field<Button>(form, "btnSave").PerformClick();
                    Assert.StartsWith("2 ", Field<Label>(form, "lblStatus").Text);
                }

                var saved = JArray.Parse(File.ReadAllText(file));
                Assert.Equal(new[] { "Srv1", Environment.MachineName }, saved.Select(s => (string)s["description"]).ToArray());
                // The new entry comes from the dispatcher settings: the local address (TraceRouteHost
                // 127.0.0.1), the proxy port 9991 and the web server on 9090.
                Assert.Equal("127.0.0.1:9991", (string)saved[1]["ipServer"]);
                Assert.Equal("http://127.0.0.1:9090/", (string)saved[1]["baseUri"]);
            });
        }

        [Fact]
        public void ConfigForm_WithAnEmptyRdpserversIni_AddsAndSavesThisServer()
        {
            UiThread.Run(() =>
            {
                var file = Path.Combine(_vbr.Root, "Dispatcher", "rdpservers.ini");
                Directory.CreateDirectory(Path.GetDirectoryName(file));
                File.WriteAllText(file, "");

                var assembly = Assembly.Load("Configurator");
                using (var form = (Form)Activator.CreateInstance(assembly.GetType("PellaLor.ConfigForm")))
                {
                    form.Show();
                    Application.DoEvents();
                    Field<Button>(form, "btnAddLocal").PerformClick();
                    Application.DoEvents();
                    Field<Button>(form, "btnSave").PerformClick();
                    Assert.StartsWith("1 ", Field<Label>(form, "lblStatus").Text);
                }

                Assert.Equal(Environment.MachineName, (string)JArray.Parse(File.ReadAllText(file)).Single()["description"]);
            });
        }
    }
}
