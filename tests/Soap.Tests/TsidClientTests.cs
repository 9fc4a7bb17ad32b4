using System;
using System.IO;
using System.Text;
using System.Xml.Serialization;
using SolraDex.Alyante.TSIDclient;
using Wfo.Tests;
using Xunit;

namespace Soap.Tests
{
    public class TsidClientTests
    {
        /// <summary>The database of the connection string with the rows that the bus messages carry.</summary>
        private static FakeSqlServer LicenceDatabase()
        {
            var db = new FakeSqlServer();
            // The fake answers no output parameter: the identifier's procedure fails, which the code takes as no identifier.
            db.Fail("SPFW_GETSERVERDATABASEUUID", "no output parameters here");
            db.Answer("FW63_LICENZE", new object[] { "FW63_NUMLICENZA", "FW63_KEYATTIVAZIONE" }, new object[] { "0000000001", "ATTIVAZIONE" });
            db.Answer("FW62_CLIENTI", new object[] { "FW62_PIVACODFISC" }, new object[] { "01234567890" });
            db.Answer("FW61_RIVENDITORI", new object[] { "FW61_PIVA" }, new object[] { "09876543210" });
            db.Answer("FW5X_GDPRSETTINGS", new object[] { "FW5X_TSIDCODICEAZIENDA", "FW5X_TSIDCODINSTALLAZIONE", "FW5X_TSIDCODICEIMPIANTO" },
                new object[] { "AZ1", "INST1", "IMP1" });
            return db;
        }

        /// <summary>The connection string that the COM caller hands on. Mono's WCF ServiceHost.Open leaves an ambient
        /// transaction on its thread, which the stand-in hosts of other tests here open: the connection does not enlist.</summary>
        private static string Connection(FakeSqlServer db)
        {
            return db.ConnectionString + ";Enlist=false";
        }

        /// <summary>Runs the call, which ends at the bus sender's encryption step, and reads back from the library's own log
        /// (at Debug level, in its log folder) the message body that the sender was handed, as it logs it before encrypting.</summary>
        private static T SentBody<T>(Action call)
        {
            var env = Singleton<Env>.Instance;
            env.Configuration.Log4NetDebugLevel = LicenceLogLevel.Debug;
            Directory.CreateDirectory(env.LogFolder);
            int start = File.Exists(env.ServiceLogFullName) ? (int)new FileInfo(env.ServiceLogFullName).Length : 0;
            Assert.Throws<GenericTsBusSenderExc>(call);
            byte[] log = File.ReadAllBytes(env.ServiceLogFullName);
            string sent = Encoding.UTF8.GetString(log, start, log.Length - start);
            const string marker = "Sending BODY: ";
            Assert.Contains(marker, sent);
            return (T)new XmlSerializer(typeof(T)).Deserialize(new StringReader(sent.Substring(sent.LastIndexOf(marker) + marker.Length)));
        }

        /// <summary>VerifyStatus builds its bus message from the database of the connection string: the server's identifier,
        /// the licence number and activation key, the customer's and the reseller's VAT numbers and the TS registry codes.
        /// The message then goes to the bus sender, which encrypts it with the product's AES key; the sources hold that key
        /// only as a placeholder, so the sender's error ends the call here, before any bus is called.</summary>
        [Fact]
        public void VerifyStatus_BuildsItsMessageFromTheDatabase_ThenHandsItToTheBusSender()
        {
            using (var db = LicenceDatabase())
            {
                var body = SentBody<VerifyStatusBody>(() => new TSIDclient().VerifyStatus("user@example.it", "U1", "tok", Connection(db)));
                Assert.Equal(new[] { "0000000001", "ATTIVAZIONE", "01234567890", "09876543210", "AZ1", "INST1", "IMP1", "U1", "tok" },
                    new[] { body.Application.License.Code, body.Application.License.ActivationKey, body.Company.VatCode, body.Company.ResellerVatCode,
                        body.TsRegistry.CompanyCode, body.TsRegistry.InstallationCode, body.TsRegistry.EnvironmentCode, body.CUser.Code, body.CUser.SessionToken });
            }
        }

        /// <summary>SendMessage carries the company (VAT numbers, TS registry codes) and the caller's text, but no licence.</summary>
        [Fact]
        public void SendMessage_BuildsItsMessageFromTheDatabase_ThenHandsItToTheBusSender()
        {
            using (var db = LicenceDatabase())
            {
                var body = SentBody<SendMessageBody>(() => new TSIDclient().SendMessage("user@example.it", "U1", Connection(db),
                    TSIDclient.enm_MsgType.Help_desk, TSIDclient.enm_MsgPriority.High, "Richiesta", "Oggetto", "Testo", "help@example.it"));
                Assert.Equal(new[] { "01234567890", "09876543210", "AZ1", "INST1", "IMP1", "U1", "Oggetto", "Testo", "help@example.it" },
                    new[] { body.Company.VatCode, body.Company.ResellerVatCode, body.TsRegistry.CompanyCode, body.TsRegistry.InstallationCode,
                        body.TsRegistry.EnvironmentCode, body.UserCode, body.Subject, body.Message, body.RecipientList });
            }
        }

        /// <summary>Each call gives its connection back: two callers one after the other log in to the database once.</summary>
        [Fact]
        public void EachCall_ReleasesItsConnection()
        {
            using (var db = LicenceDatabase())
            {
                var pooled = Connection(db) + ";Pooling=true";
                SentBody<VerifyStatusBody>(() => new TSIDclient().VerifyStatus("user@example.it", "U1", "tok", pooled));
                SentBody<VerifyStatusBody>(() => new TSIDclient().VerifyStatus("user@example.it", "U1", "tok", pooled));
                Assert.Single(db.Logins);
            }
        }
    }
}
