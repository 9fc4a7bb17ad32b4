using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.Interceptor.BaseLibrary;
using TeamPortalWSClient;
using Xunit;

namespace Soap.Tests
{
    public class ListLog : IJalvotroLog
    {
        public readonly List<string> Lines = new List<string>();
        public readonly List<string> Errors = new List<string>();
        public void writeLog(string strMessage) { Lines.Add(strMessage); }
        public void writeErrorLog(string strMessage) { Errors.Add(strMessage); }
    }

    public class TeamPortalWSClientTests
    {
        private const string Cs = "Provider=SQLOLEDB;server=127.0.0.1,1;uid=sa;pwd=secret;database=DB1";

        private static SoapListener Portal(Func<string, SoapListener.Reply> answer) => new SoapListener((a, body) => answer(body));

        [Fact]
        public void NotifyToPortal_SendsOneCallPerRecipient()
        {
            using (var portal = Portal(b => SoapListener.Envelope("<ns:notificaResponse xmlns:ns=\"http://www.solradex.com/\"><return>OK-" +
                                                                    System.Text.RegularExpressions.Regex.Match(b, "<destinatario[^>]*>([^<]*)<").Groups[1].Value + "</return></ns:notificaResponse>")))
            {
                var log = new ListLog();
                var ops = new WsTpOperations(portal.Address, Cs) { log = log };
                var m = new MessageDTO { ID = 5, Oggetto = "Ordine", Corpo = "Arrivato" };
                m.Destinatari.AddRange(new[] { "anna", "bruno" });
                var reply = ops.NotifyToPortal(m);
                Assert.True(reply.IsOk);
                Assert.Equal("OK-bruno", reply.Reply);
                Assert.Equal(2, portal.Requests.Count);
                Assert.Matches("<destinatario[^>]*>anna</destinatario><oggetto[^>]*>Ordine</oggetto><corpo[^>]*>Arrivato</corpo>", portal.Requests[0]);
                Assert.Contains(log.Lines, l => l.Contains("REPLY=OK-anna"));
            }
        }

        [Fact]
        public void NotifyToPortal_FaultStopsAndGivesTheErrorDescriptor()
        {
            using (var portal = Portal(b => SoapListener.Fault("utente sconosciuto")))
            {
                var log = new ListLog();
                var ops = new WsTpOperations(portal.Address, Cs) { log = log };
                var m = new MessageDTO { ID = 6, Oggetto = "o", Corpo = "c" };
                m.Destinatari.AddRange(new[] { "x", "y" });
                var reply = ops.NotifyToPortal(m);
                Assert.False(reply.IsOk);
                Assert.Equal("0x0001", reply.Errors.Single().Code);
                Assert.Contains("utente sconosciuto", reply.Errors.Single().Exception.Message);
                Assert.Single(portal.Requests);
                Assert.Single(log.Errors);
            }
        }

        [Fact]
        public void ExecuteFlow_WithoutTheDatabase_LogsTheErrorAndSendsNothing()
        {
            using (var portal = Portal(b => SoapListener.Fault("unexpected")))
            {
                var log = new ListLog();
                new TsServiceTask { log = log }.executeflow(portal.Address, Cs);
                Assert.Contains(log.Errors, e => e.StartsWith("executeflow error."));
                Assert.Empty(portal.Requests);
            }
        }

        [Fact]
        public void BuildFromOleDb_MapsKeysAndDecryptsLongPasswords()
        {
            Assert.Equal("Data Source=srv;Initial Catalog=db;Password=short;User ID=u;",
                         ConnStringHelper.buildFromOleDb("Provider=SQLOLEDB;server=srv;uid=u;pwd=short;database=db;OLE DB Services=-1"));
            var encrypted = new ShaCrypt("CRYPT_PASSPHRASE_PLACEHOLDER").EncryptData("LaPassword");
            Assert.True(encrypted.Length > 16);
            Assert.Equal("Data Source=srv;Password=LaPassword;", ConnStringHelper.buildFromOleDb("server=srv;pwd=" + encrypted));
        }
    }
}
