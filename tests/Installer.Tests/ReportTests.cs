using AltaBex;
using AltaBex.rpt;
using Xunit;

namespace Installer.Tests
{
    /// <summary>The installer's pages: the configuration summary and the connection test page.</summary>
    [Collection("Settaggi")]
    public class ReportTests
    {
        private static Settings Slave()
        {
            return new Settings
            {
                EnableLoadBalacing = false,
                UriHttpMasterTp = "http://127.0.0.1:9090/",
                TpdbServerIp = "127.0.0.1",
                TpdbServerUser = "postgres",
                TpdbServerPwd = "secret",
                RdpServerIp = "localhost",
                rdpPWD = "rdpuser@rdppwd",
                ServerIp = "127.0.0.1",
                WebServer = "127.0.0.1@8080"
            };
        }

        [Fact]
        public void SummaryShowsTheRoleMasterAndCredentials()
        {
            var settings = Slave();

            string html = new Report(settings).TransformText();

            Assert.Contains("SLAVE</td>", html);
            Assert.DoesNotContain("MASTER</td>", html);
            Assert.Contains("http://127.0.0.1:9090/", html);
            Assert.Contains("rdpuser@rdppwd", html);
        }

        [Fact]
        public void SummaryOfAMasterSaysSo()
        {
            var settings = Slave();
            settings.EnableLoadBalacing = true;

            Assert.Contains("MASTER</td>", new Report(settings).TransformText());
        }

        [Fact]
        public void TestPageLinksTheMasterOfTheCurrentSettings()
        {
            string html = new testhtml().TransformText();

            Assert.Contains("TEST CONNESSIONE ALYANTE", html);
            // The installer's settings start as a fresh Settings until a configuration is loaded.
            Assert.Contains("href=\"" + new Settings().UriHttpMasterTp + "\"", html);
        }
    }
}
