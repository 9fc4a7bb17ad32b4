using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.Threading;
using System.Xml.Linq;
using Wfo.Tests;
using Xunit;

namespace Web.Tests
{
    /// <summary>
    /// SolnoVio with LongOperations_UserName set: the host opens the engine's session on the Alyante
    /// database (the TDS fake) and starts the long-operation engine behind the licence and version checks.
    /// </summary>
    public class LongOperationsHostTests : IDisposable
    {
        private readonly FakeSqlServer _db = new FakeSqlServer();
        private readonly SolnoVioHost _host = new SolnoVioHost();

        public LongOperationsHostTests()
        {
            var file = Path.Combine(_host.Folder, "SolnoVio.exe.config");
            var config = XDocument.Load(file);
            config.Descendants("add").Single(a => (string)a.Attribute("key") == "LongOperations_UserName").SetAttributeValue("value", "mario");
            foreach (var connection in config.Descendants("add").Where(a => a.Attribute("connectionType") != null))
            {
                connection.SetAttributeValue("server", "127.0.0.1," + _db.Port);
                connection.SetAttributeValue("user", "sa");
                connection.SetAttributeValue("password", "pwd");
            }
            config.Save(file);
            _db.Answer("FW07_APPUSER", new object[] { "UserId:Int32", "IsAdmin:Int32", "Id:Int32", "Code", "Description", "LangCode" },
                new object[] { 12, 1, 3, "ADM", "Amministratori", "it" });
        }

        public void Dispose()
        {
            _host.Dispose();
            _db.Dispose();
        }

        private string WaitForLog(string text)
        {
            var log = Path.Combine(_host.Folder, "logs", "SolnoVio.log");
            var deadline = DateTime.UtcNow.AddSeconds(40);
            var content = string.Empty;
            while (DateTime.UtcNow < deadline)
            {
                if (File.Exists(log))
                {
                    using (var reader = new StreamReader(new FileStream(log, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)))
                        content = reader.ReadToEnd();
                    if (content.Contains(text)) return content;
                }
                Thread.Sleep(200);
            }
            throw new TimeoutException("not logged: " + text + "\n" + content);
        }

        /// <summary>A licence row whose activation key does not verify.</summary>
        private void AnswerInvalidLicence()
        {
            _db.Answer("FW63_LICENZE", new object[] { "R0:Int32", "R1", "R2", "R3:DateTime" },
                new object[] { 0, "0000000001", "NON-VALIDA", new DateTime(2020, 1, 1) },
                new object[] { 1, "01234567890", null, null },
                new object[] { 2, "RSSMRA80A01H501U", null, null });
        }

        [Fact]
        public void Refused_licence_leaves_the_host_serving_and_the_engine_stopped()
        {
            AnswerInvalidLicence();
            _host.Start();

            var log = WaitForLog("Long operations engine not started: license '5070' not valid");
            // Past the engine timer's first round (5 s): the host still serves, and no round ran.
            Thread.Sleep(7000);
            Assert.Equal(HttpStatusCode.OK, _host.Send(HttpMethod.Get, "/api/nancy/").StatusCode);
            Assert.Single(_db.Executed("FW63_LICENZE"));
            Assert.DoesNotContain("engine started", log);
        }

        [Fact]
        public void Engine_starts_when_not_refused_and_a_later_refusal_skips_its_rounds_with_the_host_serving()
        {
            _host.Start();

            WaitForLog("Long operations engine started as 'mario'");
            // The licence row turns invalid: the engine's next round refuses it on its timer thread,
            // and the host's own check at its next round logs it.
            AnswerInvalidLicence();
            Assert.Contains(_db.Executed("FW95_SETTINGS"), s => s.Sql.Contains("FNFW_INUPGRADE"));
            WaitForLog("ERROR|SolraDex.Alyante|LicenseChecker.CheckLicense: license '5070' not valid");
            WaitForLog("Long operations engine round skipped: license '5070' not valid");
            Assert.Equal(HttpStatusCode.OK, _host.Send(HttpMethod.Get, "/api/nancy/").StatusCode);
        }
    }
}
