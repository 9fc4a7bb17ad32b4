using System;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using FWBO_LibSrv;
using QUARINIA;
using SolraDex.Interceptor.BaseLibrary;
using Wfo.Tests;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Monitor.Tests
{
    /// <summary>The Service Bus service (052) and the service bus it drives (049).</summary>
    public class ServiceBusTests
    {
        private static readonly Guid Token = new Guid("0f8fad5b-d9cb-469f-a165-70867728950e");

        private static void QueueOneRequest(FakeSqlServer db, byte realTime)
        {
            db.Answer("SELECT DISTINCT SB04_DITTA_CG18", new object[] { "SB04_DITTA_CG18:Int32", "SB01_ID:Int32" }, new object[] { 1, 7 });
            db.Answer("SELECT SB04_TOKEN", new object[] { "SB04_TOKEN:Guid" }, new object[] { Token });
            db.Answer("SELECT SB04_RESPONSE", new object[] { "SB04_RESPONSE", "SB04_STATE:Int16", "SB04_IDAZIONE_SB01:Int32", "SB04_ID_SB05:Int32", "SB04_COMMAND" },
                new object[] { null, (short)5, 7, null, "{\"DOC\":\"42\"}" });
            db.Answer("SELECT SB01_INDTIPO", new object[] { "SB01_INDTIPO:Byte", "SB01_CLASSEBO", "SB01_FLGAUTODELETEDATA:Byte", "SB06_REALTIME:Byte", "SB01_DS", "SB01_DS_RISPOSTA", "SB01_CODAZIONE", "SB02_CONN" },
                new object[] { (byte)SBServiceRequestType.SBActionTypeInstanceBONet, typeof(SampleBusinessObject).FullName, (byte)0, realTime, null, null, "STAMPA", null });
        }

        /// <summary>The service's settings file (as the console writes it): one database on db, logs in the folder given.</summary>
        private static void WriteServiceConfig(FakeSqlServer db, string logs)
        {
            var crypt = new ShaCrypt("CRYPT_KEY_PLACEHOLDER");
            File.WriteAllText(ServiceDomain.Folder + "JalvotroSBService.exe.config",
                "<?xml version=\"1.0\" encoding=\"utf-8\"?><configuration><appSettings>" +
                "<add key=\"sbMode\" value=\"1\" /><add key=\"sbTimer\" value=\"0\" /><add key=\"sbLastExec\" value=\"01/01/2001\" />" +
                "<add key=\"fileLogName\" value=\"" + logs + "\" /></appSettings><connectionStrings>" +
                "<add name=\"ConnectionString0\" connectionString=\"Data Source=127.0.0.1," + db.Port + ";Initial Catalog=DITTA1;Uid=sa;Pwd=" +
                crypt.EncryptData("sapwd") + ";UserJalvotro=admin;PwdJalvotro=" + crypt.EncryptData("adminpwd") + "\" /></connectionStrings></configuration>");
        }

        [Fact]
        public void ServiceDispatchesAPendingRequestToItsBusinessObject()
        {
            var logs = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "sbtest" + Guid.NewGuid().ToString("N"))).FullName;
            try
            {
                using (var db = new FakeSqlServer())
                {
                    QueueOneRequest(db, 0);
                    WriteServiceConfig(db, logs);

                    using (var service = new ServiceDomain("JalvotroSBService.exe", "JalvotroSBService.SBService", "JalvotroSBService.exe.config"))
                    {
                        service.Start();
                        service.Call("OnTimer", null, null);
                        service.Stop();
                        Assert.Equal(new[] { "{\r\n  \"DOC\": \"42\"\r\n}".Replace("\r\n", Environment.NewLine) }, service.BusinessObjectLines);
                    }

                    var loaded = Assert.Single(db.Executed("SELECT SB04_RESPONSE"));
                    Assert.Equal(Token.ToString(), loaded["Token"]);
                    var done = Assert.Single(db.Executed("UPDATE SB04_CODAREQUEST"));
                    Assert.Contains("SB04_STATE = " + (int)SBServiceRequestExit.SBActionExecuted, done.Sql);
                    Assert.Equal(Token.ToString(), done["Token"]);
                    var log = File.ReadAllText(Path.Combine(logs, "LogSB_" + DateTime.Now.ToString("yyyyMMdd") + ".txt"));
                    Assert.Contains("Richieste processate: 1", log);
                    Assert.DoesNotContain("ERRORE", log);
                }
            }
            finally
            {
                Directory.Delete(logs, true);
            }
        }

        private static CLSFW_ServiceBus Bus(FakeSqlServer db)
        {
            CLSFW_Global global = new CLSFW_GlobalClass
            {
                Gcls_LibConnect = new CLSFW_LibConnectClass("127.0.0.1," + db.Port, "DITTA1", "sa", "pwd"),
                Gcls_DittaCorrente = new CALNELIN_ANAGDITTA.CLSCO_DITTABASEClass { CodDitta = 3 },
            };
            CLSFW_ServiceBus bus = new ClsServiceBus();
            bus.Initialize(ref global);
            return bus;
        }

        [Fact]
        public void ADeferredActionIsQueuedWithItsParametersAndNotRun()
        {
            using (var db = new FakeSqlServer())
            {
                QueueOneRequest(db, 0);
                var session = Bus(db).GetNewSession();
                var result = session.ServiceRequest(7, "{\"DOC\":\"42\"}", null, 0);

                Assert.Equal(SBServiceRequestExit.SBActionDeferred, result);
                var insert = Assert.Single(db.Executed("INSERT INTO SB04_CODAREQUEST"));
                Assert.Equal("{\"DOC\":\"42\"}", insert["Params"]);
                Assert.Equal(session.ProcessToken, insert["Token"]);
                Assert.Contains(",0, " + (int)SBServiceRequestExit.SBActionDeferred + ",3)", insert.Sql);
                Assert.Empty(SampleBusinessObject.Lines);
            }
        }

        [Fact]
        public void AnUnknownActionIsNotFoundAndNothingIsQueued()
        {
            using (var db = new FakeSqlServer())
            {
                db.Answer("SELECT SB01_INDTIPO", new object[] { "SB01_INDTIPO:Byte", "SB01_CLASSEBO", "SB01_FLGAUTODELETEDATA:Byte", "SB06_REALTIME:Byte", "SB01_DS", "SB01_DS_RISPOSTA", "SB01_CODAZIONE", "SB02_CONN" });
                var session = Bus(db).GetNewSession();

                Assert.Equal(SBServiceRequestExit.SBServiceNotFound, session.ServiceRequest(99, "{}", null, 0));
                Assert.Equal(3, session.ErrorCode);
                Assert.Empty(db.Executed("INSERT INTO SB04_CODAREQUEST"));
            }
        }

        [Fact]
        public void PendingRequestsAreWalkedOnceInOrder()
        {
            using (var db = new FakeSqlServer())
            {
                var second = Guid.NewGuid();
                db.Answer("SELECT SB04_TOKEN", new object[] { "SB04_TOKEN:Guid" }, new object[] { Token }, new object[] { second });
                db.Answer("SELECT SB04_RESPONSE", new object[] { "SB04_RESPONSE", "SB04_STATE:Int16", "SB04_IDAZIONE_SB01:Int32", "SB04_ID_SB05:Int32", "SB04_COMMAND" },
                    new object[] { null, (short)5, 0, null, null });
                var bus = Bus(db);

                Assert.True(bus.EOFPendingSession());
                Assert.Equal(2, bus.LoadPendingRequests(7, 0));
                Assert.Equal(Token.ToString(), bus.GetNextPendingSession().ProcessToken);
                Assert.False(bus.EOFPendingSession());
                Assert.Equal(second.ToString(), bus.GetNextPendingSession().ProcessToken);
                Assert.True(bus.EOFPendingSession());
                Assert.Equal(7, db.Executed("SELECT SB04_TOKEN")[0]["ActionID"]);
            }
        }

        [Fact]
        public void ServiceReportsThatTheErpIsBeingUpdated()
        {
            var logs = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "sbtest" + Guid.NewGuid().ToString("N"))).FullName;
            // Written before the settings are read: beside the program.
            var early = ServiceDomain.Folder + "LogSB_" + DateTime.Now.ToString("yyyyMMdd") + ".txt";
            try
            {
                using (var db = new FakeSqlServer())
                {
                    db.Answer("FNFW_INUPGRADE", new object[] { "UPDATING:Boolean" }, new object[] { true });
                    WriteServiceConfig(db, logs);
                    using (var service = new ServiceDomain("JalvotroSBService.exe", "JalvotroSBService.SBService", "JalvotroSBService.exe.config"))
                    {
                        service.Start();
                        service.Stop();
                    }
                    Assert.Single(db.Executed("FNFW_INUPGRADE"));
                }
                Assert.Contains("ERRORE | Attenzione: servizio Service Bus non avviato, aggiornamento in corso", File.ReadAllText(early));
            }
            finally
            {
                File.Delete(early);
                Directory.Delete(logs, true);
            }
        }

        [Fact]
        public void ARealTimeActionRunsTheBusinessObjectOfItsProgId()
        {
            using (var db = new FakeSqlServer())
            {
                db.Answer("SELECT SB01_INDTIPO", new object[] { "SB01_INDTIPO:Byte", "SB01_CLASSEBO", "SB01_FLGAUTODELETEDATA:Byte", "SB06_REALTIME:Byte", "SB01_DS", "SB01_DS_RISPOSTA", "SB01_CODAZIONE", "SB02_CONN" },
                    new object[] { (byte)SBServiceRequestType.SBActionTypeInstanceBO, "SBSAMPLE.ComBusinessObject", (byte)0, (byte)1, null, null, "STAMPA", null });
                var session = Bus(db).GetNewSession();
                try
                {
                    Assert.Equal(SBServiceRequestExit.SBActionExecuted, session.ServiceRequest(7, "{\"DOC\":\"42\"}", null, 0));
                    Assert.Equal(new[] { "{\r\n  \"DOC\": \"42\"\r\n}".Replace("\r\n", Environment.NewLine) }, SampleBusinessObject.Lines);
                }
                finally
                {
                    lock (SampleBusinessObject.Lines) SampleBusinessObject.Lines.Clear();
                }
            }
        }
    }

    /// <summary>A business object of the service bus that the action names by its ProgId (SBActionTypeInstanceBO).</summary>
    [ProgId("SBSAMPLE.ComBusinessObject")]
    public class SampleComBusinessObject : SampleBusinessObject, IServiceBusBo
    {
    }
}
