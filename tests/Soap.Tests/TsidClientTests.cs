using System;
using System.Linq;
using SolraDex.Alyante.TSIDclient;
using Wfo.Tests;
using Xunit;

namespace Soap.Tests
{
    public class TsidClientTests
    {
        /// <summary>The bus addresses come from the library's own SolraDexAlyanteTSIDclient.dll.config (copied beside it by
        /// the build), not from the remote hosts that are the defaults.</summary>
        [Fact]
        public void BusAddresses_AreReadFromTheLibrarysDllConfig()
        {
            var configuration = new WcfSLibConfiguration();
            Assert.Equal("http://127.0.0.1:8084/TsInterface.svc", configuration.ProductionBusAddress);
            Assert.Equal("http://127.0.0.1:8084/TsInterface.svc", configuration.StageBusAddress);
        }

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

        /// <summary>The tables (or procedure) each statement run on the database named, in order.</summary>
        private static string[] Read(FakeSqlServer db)
        {
            var names = new[] { "SPFW_GETSERVERDATABASEUUID", "FW63_LICENZE", "FW62_CLIENTI", "FW61_RIVENDITORI", "FW5X_GDPRSETTINGS" };
            return db.Executed("").Select(s => names.FirstOrDefault(s.Sql.Contains) ?? s.Sql).ToArray();
        }

        /// <summary>VerifyStatus builds its bus message from the database of the connection string: the server's identifier,
        /// the licence number and activation key, the customer's and the reseller's VAT numbers and the TS registry codes.
        /// The message then goes to the bus sender, which encrypts it with the product's AES key; the sources hold that key
        /// only as a placeholder, so the sender's error ends the call here, before any bus is called.</summary>
        [Fact]
        public void VerifyStatus_ReadsItsMessageFromTheDatabase_ThenHandsItToTheBusSender()
        {
            using (var db = LicenceDatabase())
            {
                Assert.Throws<GenericTsBusSenderExc>(() => new TSIDclient().VerifyStatus("user@example.it", "U1", "tok", Connection(db)));
                Assert.Equal(new[] { "SPFW_GETSERVERDATABASEUUID", "FW63_LICENZE", "FW62_CLIENTI", "FW61_RIVENDITORI", "FW5X_GDPRSETTINGS" }, Read(db));
            }
        }

        /// <summary>SendMessage carries the company (VAT numbers, TS registry codes) but no licence.</summary>
        [Fact]
        public void SendMessage_ReadsTheCompanyFromTheDatabase_ThenHandsTheMessageToTheBusSender()
        {
            using (var db = LicenceDatabase())
            {
                Assert.Throws<GenericTsBusSenderExc>(() => new TSIDclient().SendMessage("user@example.it", "U1", Connection(db),
                    TSIDclient.enm_MsgType.Help_desk, TSIDclient.enm_MsgPriority.High, "Richiesta", "Oggetto", "Testo", "help@example.it"));
                Assert.Equal(new[] { "FW62_CLIENTI", "FW61_RIVENDITORI", "FW5X_GDPRSETTINGS" }, Read(db));
            }
        }
    }
}
