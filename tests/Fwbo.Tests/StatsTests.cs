using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Threading;
using Solradex.Alyante.Stats.InfoSender;
using Solradex.Alyante.Stats.Sender.Response;
using Solradex.Alyante.Stats.Utils;
using Xunit;

namespace Fwbo.Tests
{
    public class StatsTests
    {
        // SQL Server cannot run here: the sender is pointed at a port of this machine where nothing listens.
        private const string NoServer = "Data Source=127.0.0.1,1;Initial Catalog=MODELLO;User ID=sa;Password=x;Connect Timeout=3";

        private static string TodayLog(string root) =>
            Path.Combine(root, "Userfile", "Log", "stat_" + DateTime.Now.ToString("yyyyMMdd") + ".log");

        [Fact]
        public void UtilsLaunchesTheSenderWithTheSetupBuild()
        {
            // The build comes from FRAMEWORK\EXE\VERSIONESETUP under the installation root of this library.
            string root = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", ".."));
            Directory.CreateDirectory(Path.Combine(root, "FRAMEWORK", "EXE"));
            File.WriteAllText(Path.Combine(root, "FRAMEWORK", "EXE", "VERSIONESETUP"), "[Setup]\nBuildSetup=2024120901\n");

            // An installation with the sender in FRAMEWORK\NET.
            string install = Path.Combine(Path.GetTempPath(), "alyante_" + Guid.NewGuid().ToString("N"));
            string net = Path.Combine(install, "FRAMEWORK", "NET");
            Directory.CreateDirectory(net);
            foreach (string f in Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory).Where(f => f.EndsWith(".dll") || f.EndsWith("Sender.exe")))
                File.Copy(f, Path.Combine(net, Path.GetFileName(f)));

            Assert.True(new CLSFW_STATUTILS().SendStats(NoServer, "Enterprise", "2024", "ignorata", install));

            string log = TodayLog(install);
            for (int i = 0; i < 300 && !(File.Exists(log) && File.ReadAllText(log).Contains("FINE")); i++)
                Thread.Sleep(100);
            string text = File.ReadAllText(log);
            Assert.Contains("INIZIO", text);
            Assert.Contains("\"Enterprise\" \"2024\" \"2024120901\"", text);
            Assert.Contains("ERRORE - Argomenti da riga di comando mancanti o dati di connessione non corretti", text);
            Directory.Delete(install, true);
        }

        [Fact]
        public void UtilsReportsASenderThatCannotBeStarted()
        {
            Assert.False(new CLSFW_STATUTILS().SendStats(NoServer, "Enterprise", "2024", "1", Path.Combine(Path.GetTempPath(), "nessuna_installazione")));
        }

        [Fact]
        public void SenderRunStopsAndLogsWhenTheDatabaseIsUnreachable()
        {
            MethodInfo main = typeof(StatSender).Assembly.GetType("Solradex.Alyante.Stats.Sender.Program").GetMethod("Main", BindingFlags.NonPublic | BindingFlags.Static);
            main.Invoke(null, new object[] { new[] { NoServer, "Start", "2023", "0000000007" } });
            main.Invoke(null, new object[] { new[] { "solo un argomento" } });

            string text = File.ReadAllText(TodayLog(Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", ".."))));
            Assert.Contains("\"Start\" \"2023\" \"0000000007\"", text);
            Assert.Contains("Stringa inviata: \"solo un argomento\"", text);
        }

        [Fact]
        public void SenderRunLogsTheArgumentsButNotTheConnectionString()
        {
            MethodInfo main = typeof(StatSender).Assembly.GetType("Solradex.Alyante.Stats.Sender.Program").GetMethod("Main", BindingFlags.NonPublic | BindingFlags.Static);
            string log = TodayLog(Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..")));
            int start = File.Exists(log) ? (int)new FileInfo(log).Length : 0;

            main.Invoke(null, new object[] { new[] { NoServer, "Start", "2023", "0000000007" } });

            byte[] bytes = File.ReadAllBytes(log);
            string text = Encoding.UTF8.GetString(bytes, start, bytes.Length - start);
            Assert.DoesNotContain("Password=x", text);
            Assert.Contains("Stringa inviata: \"Start\" \"2023\" \"0000000007\"", text);
        }

        [Fact]
        public void SendingNeedsTheNativeLibrary()
        {
            BaseResponse response;
            var ex = Assert.Throws<ApplicationException>(() => new StatSender().Send("uuid", new Solradex.Alyante.Stats.StatisticMessage(), out response));
            Assert.Contains("TSLIBAL32.DLL", ex.Message);
        }

        [Fact]
        public void AnswersOfTheServiceAreTold()
        {
            BaseResponse ok = ResponseSerializer.DeserializeResponse("junk<?xml version=\"1.0\"?><xml><type>statistics</type><data><AL ProjectId=\"P\" Release=\"1\"><Transport Crypt=\"N\"><Communication Direction=\"Out\"><Messages><Message Id=\"1\"><Body><Results><Result Code=\"3\" Description=\"no\"/><Result Code=\"0\" Description=\"ok\"/></Results></Body></Message></Messages></Communication></Transport></AL></data></xml>");
            Assert.IsType<CorrectMessageResponse>(ok);
            Assert.True(ok.IsSuccess());

            BaseResponse refused = ResponseSerializer.DeserializeResponse("<?xml version=\"1.0\"?><xml><type>error</type><error>E12</error><message>licenza</message><ticket>T-9</ticket></xml>");
            var error = Assert.IsType<UncorrectMessageResponse>(refused);
            Assert.False(error.IsSuccess());
            Assert.Equal("T-9", error.Ticket);

            BaseResponse unknown = ResponseSerializer.DeserializeResponse("<html>bad gateway</html>");
            Assert.IsType<UnknownResponse>(unknown);
            Assert.False(unknown.IsSuccess());
        }

        [Fact]
        public void IniValuesAreReadBySectionAndKey()
        {
            string file = Path.GetTempFileName();
            File.WriteAllText(file, "; setup\n[Altro]\nBuildSetup=1\n[setup]\n buildsetup = 42 \n");
            var ini = new IniFile(file);
            Assert.Equal("42", ini.Read("BuildSetup", "Setup"));
            Assert.Equal("", ini.Read("Manca", "Setup"));
            File.Delete(file);
        }
    }
}
