using System;
using System.Linq;
using Newtonsoft.Json.Linq;
using SolraDex.FenriVia.WFO.MonEngine;
using Xunit;

namespace Wfo.Tests
{
    public class BackWorkerTests
    {
        /// <summary>The FW90 rows of an active WFO subscription pointing at the fake service.</summary>
        internal static void Services(FakeSqlServer db, FakeWfo wfo, byte active = 1)
        {
            db.Answer("FW90_TPSERVICES",
                new object[] { "FW90_IDSERVIZIO:Int32", "FW90_URL", "FW90_USERAUTH", "FW90_PWDAUTH", "FW90_IDPROCEDURATP:Int32", "FW90_URLSERVIZIOWFO", "FW90_IDWFO:Int32", "FW90_FLGATTIVO:Byte" },
                new object[] { 4, wfo.BaseUrl, "admin", "secret", null, null, null, (byte)1 },
                new object[] { 5, wfo.BaseUrl + "ts", null, "svc-token", 7, wfo.BaseUrl, 42, active });
        }

        internal static object[] Event(int id, string parameters, int? polyedro) => new object[]
        {
            id, 10, parameters, new DateTime(2024, 3, 5, 10, 30, 0), 10, 1m, (short)5, "mario", 3, "ADM", "Nuovo cliente", "crea", "Cliente", polyedro,
        };

        internal static void Events(FakeSqlServer db, params object[][] events)
        {
            db.Answer("select @@servername", new object[] { "NomeServer" }, new object[] { "SQLSRV" });
            db.Answer("MAX(FW8I_ID)", new object[] { "MAX_FW8I_ID:Int32" }, new object[] { events.Max(e => (int)e[0]) });
            db.Answer("FW8I_MONLOGATT.*", new object[][] { new object[] {
                "FW8I_ID:Int32", "FW8I_ATTREG_FW8H:Int32", "FW8I_PARAMS", "FW8I_DATAINS:DateTime", "FW8H_ID:Int32", "FW8H_DITTA_CG18:Decimal",
                "FW8H_IDATTMON_FW8E:Int16", "FW07_USERNAME", "FW07_IDPOLYEDRO:Int32", "FW06_CODICE", "FW8E_DESCR", "FW8W_NOMEWFO", "FW8W_ENTITA", "CG18_IDPOLYEDRO:Int32" } }
                .Concat(events).ToArray());
            db.Answer("FW8Z_KEYARGSWFO",
                new object[] { "FW8J_ARG_FW8M", "FW8J_COMANDOSQL", "FW8J_ORDER:Int16", "FW8Z_PROPERTYNAME", "FW8Z_DEFAULT" },
                new object[] { "CLI_COD", null, (short)0, "Codice", null });
        }

        /// <summary>Login, entity and notify routes of the WFO side; the entity of key C404 is missing.</summary>
        internal static Tuple<int, string> Wfo(FakeWfo.Request r)
        {
            switch (r.Path)
            {
                case "/auth/login": return Tuple.Create(200, "{\"token\":\"T1\"}");
                case "/wfo/application_getEntity":
                    return r["chiaveEntita"].Contains("C404") ? Tuple.Create(404, "") : Tuple.Create(200, "<Cliente><Codice>C001</Codice></Cliente>");
                default: return Tuple.Create(200, "[\"0\",\"ok\"]");
            }
        }

        [Fact]
        public void ElaboraEventi_NotifiesEachPendingEventAndMarksItDoneOrFailed()
        {
            using (var db = new FakeSqlServer())
            using (var wfo = new FakeWfo { Handler = Wfo })
            {
                Services(db, wfo);
                Events(db, Event(1, "<CLI_COD=C001/>", 9), Event(2, "<CLI_COD=C404/>", 9));
                var worker = new BackWorker(db.ConnectionString);

                Assert.Equal(0, worker.Initialize());
                // Only the notified event counts; the one whose entity is missing is marked failed.
                Assert.Equal(1, worker.ElaboraEventi());

                var entity = wfo.Requests.First(r => r.Path == "/wfo/application_getEntity");
                Assert.Equal("svc-token", entity.Headers["wfo-token"]);
                Assert.Equal("{\"Codice\":\"C001\"}", entity["chiaveEntita"]);
                Assert.Equal("9", entity["aziendaId"]);
                var login = wfo.Requests.First(r => r.Path == "/auth/login");
                Assert.Equal("admin", login["username"]);
                var notify = wfo.Requests.Single(r => r.Path == "/ts/wfo_notify");
                Assert.Equal("T1", notify.Headers["X-TS-TOKEN"]);
                var body = JObject.Parse(notify.Body);
                Assert.Equal(42, (int)body["idSottoscrizione"]);
                Assert.Equal("<![CDATA[<Cliente><Codice>C001</Codice></Cliente>]]>", (string)body["xmlEntita"]);
                Assert.Equal("crea", (string)body["evento"]);
                Assert.Equal("mario", (string)body["utente"]);
                Assert.Equal("teamportal", (string)body["azienda"]);

                var marks = db.Executed("UPDATE FW8I_MONLOGATT");
                Assert.Equal(2, marks.Length);
                Assert.Equal(new object[] { 1, 0, 0 }, new[] { marks[0]["id"], marks[0]["flgElab"], marks[0]["indValida"] });
                Assert.Equal(new object[] { 2, 1, 0 }, new[] { marks[1]["id"], marks[1]["flgElab"], marks[1]["indValida"] });
            }
        }

        [Fact]
        public void ElaboraEventi_EventOfCompanyWithoutPolyedroOrFailingConditionIsMarkedInvalidWithoutNotify()
        {
            using (var db = new FakeSqlServer())
            using (var wfo = new FakeWfo { Handler = Wfo })
            {
                Services(db, wfo);
                Events(db, Event(1, "<CLI_COD=C001/><IMPORTO=150/>", null), Event(2, "<CLI_COD=C001/><IMPORTO=150/>", 9));
                // CLI_COD = 'c001' or IMPORTO > 100 and IMPORTO < 120: evaluated left to right, (true or true) and false.
                db.Answer("FW8T_MONREGCOND",
                    new object[] { "FW8T_ARGOMENTO", "FW8J_DATATYPE:Byte", "FW8T_INDOPERATORE:Byte", "FW8T_INDTIPOCONFR:Byte", "FW8T_VALCONFR", "FW8T_ARGCONFR", "FW8T_INDANDOR:Byte" },
                    new object[] { "cli_cod", (byte)0, (byte)0, (byte)0, "c001", null, (byte)2 },
                    new object[] { "IMPORTO", (byte)1, (byte)1, (byte)0, "100", null, (byte)1 },
                    new object[] { "IMPORTO", (byte)1, (byte)3, (byte)0, "120", null, (byte)0 });
                db.Answer("FW8Z_KEYARGSWFO",
                    new object[] { "FW8J_ARG_FW8M", "FW8J_COMANDOSQL", "FW8J_ORDER:Int16", "FW8Z_PROPERTYNAME", "FW8Z_DEFAULT" },
                    new object[] { "CLI_COD", null, (short)0, "Codice", null },
                    new object[] { "IMPORTO", null, (short)0, null, null });
                var worker = new BackWorker(db.ConnectionString);

                Assert.Equal(0, worker.Initialize());
                Assert.Equal(0, worker.ElaboraEventi());

                Assert.Empty(wfo.Requests);
                var marks = db.Executed("UPDATE FW8I_MONLOGATT");
                Assert.Equal(new object[] { 1, 0, 1 }, new[] { marks[0]["id"], marks[0]["flgElab"], marks[0]["indValida"] });
                Assert.Equal(new object[] { 2, 0, 1 }, new[] { marks[1]["id"], marks[1]["flgElab"], marks[1]["indValida"] });
            }
        }

        [Fact]
        public void ElaboraEventi_ConditionOnAnotherArgumentAndOnTheAfternoonTime_IsMet()
        {
            using (var db = new FakeSqlServer())
            using (var wfo = new FakeWfo { Handler = Wfo })
            {
                Services(db, wfo);
                var same = Event(1, "<CLI_COD=C001/><FOR_COD=C001/>", 9);
                var other = Event(2, "<CLI_COD=C001/><FOR_COD=F002/>", 9);
                same[3] = other[3] = new DateTime(2024, 3, 5, 15, 30, 0);
                Events(db, same, other);
                // CLI_COD = FOR_COD (the compared argument's code stored lower-case and padded) and TIME_INS > 12:00:00.
                db.Answer("FW8T_MONREGCOND",
                    new object[] { "FW8T_ARGOMENTO", "FW8J_DATATYPE:Byte", "FW8T_INDOPERATORE:Byte", "FW8T_INDTIPOCONFR:Byte", "FW8T_VALCONFR", "FW8T_ARGCONFR", "FW8T_INDANDOR:Byte" },
                    new object[] { "CLI_COD", (byte)0, (byte)0, (byte)1, null, "for_cod ", (byte)1 },
                    new object[] { "TIME_INS", (byte)2, (byte)1, (byte)0, "12:00:00", null, (byte)0 });
                db.Answer("FW8Z_KEYARGSWFO",
                    new object[] { "FW8J_ARG_FW8M", "FW8J_COMANDOSQL", "FW8J_ORDER:Int16", "FW8Z_PROPERTYNAME", "FW8Z_DEFAULT" },
                    new object[] { "CLI_COD", null, (short)0, "Codice", null },
                    new object[] { "FOR_COD", null, (short)0, null, null },
                    new object[] { "TIME_INS", null, (short)0, null, null });
                var worker = new BackWorker(db.ConnectionString);

                Assert.Equal(0, worker.Initialize());
                Assert.Equal(1, worker.ElaboraEventi());

                var marks = db.Executed("UPDATE FW8I_MONLOGATT");
                Assert.Equal(new object[] { 1, 0, 0 }, new[] { marks[0]["id"], marks[0]["flgElab"], marks[0]["indValida"] });
                Assert.Equal(new object[] { 2, 0, 1 }, new[] { marks[1]["id"], marks[1]["flgElab"], marks[1]["indValida"] });
            }
        }

        [Fact]
        public void ElaboraEventi_EventWithoutTheAmountItsOnlyConditionCompares_IsMarkedInvalidWithoutNotify()
        {
            using (var db = new FakeSqlServer())
            using (var wfo = new FakeWfo { Handler = Wfo })
            {
                Services(db, wfo);
                Events(db, Event(1, "<CLI_COD=C001/>", 9));
                // IMPORTO > 100, while the event carries no IMPORTO.
                db.Answer("FW8T_MONREGCOND",
                    new object[] { "FW8T_ARGOMENTO", "FW8J_DATATYPE:Byte", "FW8T_INDOPERATORE:Byte", "FW8T_INDTIPOCONFR:Byte", "FW8T_VALCONFR", "FW8T_ARGCONFR", "FW8T_INDANDOR:Byte" },
                    new object[] { "IMPORTO", (byte)1, (byte)1, (byte)0, "100", null, (byte)0 });
                db.Answer("FW8Z_KEYARGSWFO",
                    new object[] { "FW8J_ARG_FW8M", "FW8J_COMANDOSQL", "FW8J_ORDER:Int16", "FW8Z_PROPERTYNAME", "FW8Z_DEFAULT" },
                    new object[] { "CLI_COD", null, (short)0, "Codice", null },
                    new object[] { "IMPORTO", null, (short)0, null, null });
                var worker = new BackWorker(db.ConnectionString);

                Assert.Equal(0, worker.Initialize());
                Assert.Equal(0, worker.ElaboraEventi());

                Assert.Empty(wfo.Requests);
                var mark = Assert.Single(db.Executed("UPDATE FW8I_MONLOGATT"));
                Assert.Equal(new object[] { 1, 0, 1 }, new[] { mark["id"], mark["flgElab"], mark["indValida"] });
            }
        }

        [Fact]
        public void Initialize_InactiveServiceOrUnreachableDatabase_ReportsItsCode()
        {
            using (var db = new FakeSqlServer())
            using (var wfo = new FakeWfo())
            {
                Services(db, wfo, active: 0);
                Assert.Equal(-3, new BackWorker(db.ConnectionString).Initialize());
            }
            Assert.Equal(-1, new BackWorker("Data Source=127.0.0.1,1;Initial Catalog=X;User ID=u;Password=p;Connect Timeout=2").Initialize());
        }
    }
}
