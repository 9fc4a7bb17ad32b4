using System;
using System.IO;
using System.Linq;
using System.Threading;
using AltaBex;
using AltaBex.InstallModule;
using Xunit;

namespace Installer.Tests
{
    /// <summary>010's own settings (AltaBex.CSettaggi): config.ini under %VBRPath%Dispatcher\.</summary>
    [Collection("Settaggi")]
    public class SettingsTests : IDisposable
    {
        private static readonly Type CSettaggi = typeof(Settings).Assembly.GetType("AltaBex.CSettaggi");
        private readonly string _vbr = Path.Combine(Path.GetTempPath(), "installer-tests-" + Guid.NewGuid().ToString("N"));
        private readonly string _oldVbrPath = Environment.GetEnvironmentVariable("VBRPath");

        public SettingsTests()
        {
            Directory.CreateDirectory(Path.Combine(_vbr, "Dispatcher"));
            Environment.SetEnvironmentVariable("VBRPath", _vbr + "/");
        }

        private static Settings Settaggi
        {
            get { return (Settings)CSettaggi.GetField("Settaggi").GetValue(null); }
            set { CSettaggi.GetField("Settaggi").SetValue(null, value); }
        }

        /// <summary>CSettaggi.Loaddati(test): false when loaded.</summary>
        private static bool Loaddati(bool test)
        {
            return (bool)CSettaggi.GetMethod("Loaddati", new[] { typeof(bool) }).Invoke(null, new object[] { test });
        }

        private string Dispatcher(string file)
        {
            return Path.Combine(_vbr, "Dispatcher", file);
        }

        [Fact]
        public void SavePhase_WritesConfigIniEncryptedUnderTheDispatcherFolder()
        {
            Settaggi = new Settings { Versione = "3.5.0", ServerPort = 9555, EnableLoadBalacing = false };
            var install = new UnitInstall();
            var ended = new ManualResetEventSlim();
            Exception error = null;
            install.OnFaseEnd = (fase, e) =>
            {
                error = e;
                ended.Set();
            };
            install.InitFase();
            var save = install.FaseList.Single(f => f.Descrizione == "Salvataggio file di configurazione");
            save.ContinueWith = null;
            save.StartFase();

            Assert.True(ended.Wait(TimeSpan.FromSeconds(20)), "the phase ended");
            Assert.Null(error);
            Assert.NotEqual('{', File.ReadAllText(Dispatcher("config.ini"))[0]);
            Settaggi = new Settings();
            Assert.False(Loaddati(false));
            Assert.Equal(9555, Settaggi.ServerPort);
            Assert.False(Settaggi.EnableLoadBalacing);
        }

        [Fact]
        public void Loaddati_MigratesAPlainSettingsFileOfBefore350()
        {
            File.WriteAllText(Dispatcher("config.ini"), "{\"EnableLoadBalacing\":false,\"EnableWebSocket\":true,\"WsServer\":\"host@8080\",\"RdpServer\":\"rdphost\",\"serverPORT\":9990}");
            File.WriteAllText(Dispatcher("rdpservers.ini"), "[{\"ipServer\":\"10.0.0.1:9991\"}]");

            Assert.False(Loaddati(false));
            var settings = Settaggi;
            Assert.Equal("3.5.0", settings.Versione);
            Assert.True(settings.EnableLoadBalacing);
            Assert.Equal(8080, settings.ServerPort);
            Assert.True(settings.DisableGateway);
            Assert.Equal("@", settings.WsServer);
            Assert.Equal("rdphost@3389", settings.RdpServer);
            // The old files are kept aside and the server list starts again.
            Assert.StartsWith("{", File.ReadAllText(Dispatcher("config.bak")));
            Assert.Contains("10.0.0.1:9991", File.ReadAllText(Dispatcher("rdpservers.bak")));
            Assert.False(File.Exists(Dispatcher("rdpservers.ini")));
        }

        [Fact]
        public void Loaddati_MigratesAnOldSettingsFileWithNoServerList()
        {
            File.WriteAllText(Dispatcher("config.ini"), "{\"EnableLoadBalacing\":false,\"RdpServer\":\"rdphost\"}");

            Assert.False(Loaddati(false));
            Assert.Equal("3.5.0", Settaggi.Versione);
            Assert.True(Settaggi.EnableLoadBalacing);
            Assert.True(File.Exists(Dispatcher("config.bak")));
        }

        public void Dispose()
        {
            Settaggi = new Settings();
            Environment.SetEnvironmentVariable("VBRPath", _oldVbrPath);
            try { Directory.Delete(_vbr, true); } catch (Exception) { }
        }
    }
}
