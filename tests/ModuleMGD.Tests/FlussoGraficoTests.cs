using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using ModuleCO.Tests;
using SolraDex.Alyante.Biz.MG_Elaborazioni;
using SolraDex.Alyante.MG_Elaborazioni;
using SolraDex.AlyCE.Biz;
using Wfo.Tests;
using Xunit;

namespace ModuleMGD.Tests
{
    /// <summary>
    /// The document-flow graph (IFlussoGraficoService of MG_Elaborazioni): SPMG_FLUSDOCBR fills two
    /// temporary tables named by the service, whose headers and lines the service then reads, and
    /// which it drops at the end.
    /// </summary>
    [Collection("Session")]
    public class FlussoGraficoTests : IDisposable
    {
        private readonly CoSession _session;
        private readonly IFlussoGraficoService _service = new BizFactory().CreateService<IFlussoGraficoService>();
        private readonly Dictionary<string, object> _parametri = new Dictionary<string, object> { { "DITTA", 1 }, { "NUMREG", "1001" } };

        public FlussoGraficoTests()
        {
            _session = new CoSession()
                .Biz("FlussoGraficoTestateMGBiz", "FlussoGraficoTestateMG", "MG_Elaborazioni")
                .Entity("FlussoGraficoTestateMG", "FlussoGraficoTestateMGBiz", "TMP_FLUSSO_TESTATE",
                    "*ID_RIGA:System.Int64:ID_RIGA", "ID:System.Int64:ID", "ALIVA:System.String:ALIVA", "TOT_DOC:System.Decimal:TOT_DOC")
                .Open();
        }

        public void Dispose()
        {
            _session.Dispose();
        }

        /// <summary>The procedure fills the header table it is given with the documents of the flow.</summary>
        private static void Flusso(params object[][] testate)
        {
            FakeSql.Procedure("SPMG_FLUSDOCBR", cmd =>
            {
                FakeSql.Answer((string)cmd.Parameter("NOME_TABELLA_OUT"), new object[] { "ID:Int64", "ID_RIGA:Int64", "ALIVA", "TOT_DOC:Decimal", "STIPODOC_DESCR" }, testate);
                cmd.Param("OUT_SQLSTRING").Value = "SELECT 1";
                cmd.Param("OUT_SQLSTRINGDOCUMENTI").Value = "SELECT 2";
            });
        }

        [Fact]
        public void ExecuteAndGetTableName_RunsTheProcedureIntoTwoNewTempTables_AndTheirLinesAreReadByDocument()
        {
            Flusso();

            var flusso = _service.ExecuteAndGetTableName(_parametri);

            var call = FakeSql.CommandsOn("SPMG_FLUSDOCBR").Single();
            Assert.Equal(CommandType.StoredProcedure, call.CommandType);
            Assert.Equal(1, call.Parameter("DITTA"));
            Assert.Equal("1001", call.Parameter("NUMREG"));
            Assert.Equal(flusso.TestateTableName, call.Parameter("NOME_TABELLA_OUT"));
            Assert.Equal(flusso.RigheTableName, call.Parameter("NOME_TABELLADOCUMENTI_OUT"));
            Assert.StartsWith("tempdb.dbo.TMP_FLUSSO_TESTATE_", flusso.TestateTableName);
            Assert.Equal(flusso.TestateTableName.Replace("TESTATE", "RIGHE"), flusso.RigheTableName);
            Assert.Equal(ParameterDirection.Output, call.Param("OUT_SQLSTRING").Direction);

            FakeSql.Answer(flusso.RigheTableName, new object[] { "ID:Int32", "CODART" }, new object[] { 5, "ART1" });
            var righe = _service.GetRighe(flusso, 5).ToList();
            Assert.Equal("ART1", Assert.Single(righe)["CODART"]);
            Assert.Equal("SELECT * FROM " + flusso.RigheTableName + " WHERE ID = 5", FakeSql.Sql(FakeSql.CommandsOn("WHERE ID =").Single()));

            // Only the lines table of a run can be read.
            Assert.Throws<Exception>(() => _service.GetRighe(new FlussoReturn(null, "DO30_DOCCORPO; DROP TABLE DO11_DOCTESTATA"), 5).ToList());
        }

        [Fact]
        public void GetTestataEntity_ReadsTheHeadersOfTheFlowIntoEntities()
        {
            Flusso(new object[] { 5L, 1L, "22", 122m, "Fattura" }, new object[] { 6L, 2L, "10", 55m, "DDT" });

            var testate = _service.GetTestataEntity(_parametri);

            Assert.Equal(new[] { 5L, 6L }, testate.Select(t => t.ID));
            Assert.Equal(122m, testate.First().TOT_DOC);
            Assert.Equal("22", testate.First().ALIVA);
            // A column without a property of the entity is kept under its name.
            Assert.Equal("DDT", testate.Last().GetColumnValue("STIPODOC_DESCR"));
        }

        /// <summary>
        /// The headers are read, then their columns, on one connection of SQL Server's own client,
        /// which runs no command while a reader of the connection is open.
        /// </summary>
        [Fact]
        public void HeadersThenTheirColumns_AreReadOnOneConnection()
        {
            using (var db = new FakeSqlServer())
            using (var conn = new SqlConnection(db.ConnectionString))
            {
                db.Answer("TMP_FLUSSO_TESTATE_1", new object[] { "ID:Int64", "ALIVA" }, new object[] { 5L, "22" });
                conn.Open();
                var query = new Query();

                Assert.Equal("22", Assert.Single(query.ExecuteResult(conn, "SELECT * FROM TMP_FLUSSO_TESTATE_1"))["ALIVA"]);
                Assert.Equal(new[] { "ID", "ALIVA" }, query.GetColumnsByTableName(conn, "TMP_FLUSSO_TESTATE_1"));
                Assert.Equal(new[] { "ID", "ALIVA" }, query.GetColumnsByQuery(conn, "SELECT * FROM TMP_FLUSSO_TESTATE_1"));
            }
        }

        [Fact]
        public void HeadersReadStraightIntoEntities_LeaveTheConnectionFree()
        {
            using (var db = new FakeSqlServer())
            using (var conn = new SqlConnection(db.ConnectionString))
            {
                db.Answer("TMP_FLUSSO_TESTATE_1", new object[] { "ID:Int64", "ALIVA" }, new object[] { 5L, "22" });
                conn.Open();
                var query = new Query();

                Assert.Equal("22", Assert.Single(query.ExecuteResultFlussoDiretto(conn, "SELECT * FROM TMP_FLUSSO_TESTATE_1")).ALIVA);
                Assert.Equal(new[] { "ID", "ALIVA" }, query.GetColumnsByTableName(conn, "TMP_FLUSSO_TESTATE_1"));
            }
        }

        [Fact]
        public void HeadersReadFirstThenAssigned_LeaveTheConnectionFree()
        {
            using (var db = new FakeSqlServer())
            using (var conn = new SqlConnection(db.ConnectionString))
            {
                db.Answer("TMP_FLUSSO_TESTATE_1", new object[] { "ID:Int64", "ALIVA" }, new object[] { 5L, "22" });
                conn.Open();
                var query = new Query();

                Assert.Equal("22", Assert.Single(query.ExecuteResultFlussoPrimaDbPoiAssegnazione(conn, "SELECT * FROM TMP_FLUSSO_TESTATE_1")).ALIVA);
                Assert.Equal(new[] { "ID", "ALIVA" }, query.GetColumnsByTableName(conn, "TMP_FLUSSO_TESTATE_1"));
            }
        }

        [Fact]
        public void ProcedureThatReportsRows_IsAFailedRun()
        {
            FakeSql.Procedure("SPMG_FLUSDOCBR", cmd => cmd.RowsAffected = 3);

            var error = Assert.Throws<Exception>(() => _service.ExecuteAndGetTableName(_parametri));

            Assert.Contains("Esecuzione Stored non riuscita", error.Message);
        }

        [Fact]
        public void CleanTempTable_DropsTheLinesThenTheHeadersOfTheLastRun()
        {
            Flusso();
            var flusso = _service.ExecuteAndGetTableName(_parametri);

            Assert.True(_service.CleanTempTable());

            var drops = FakeSql.CommandsOn("DROP TABLE").Select(FakeSql.Sql).ToList();
            Assert.Equal(new[]
            {
                string.Format("IF NOT OBJECT_ID('{0}') IS NULL DROP TABLE {0}", flusso.RigheTableName),
                string.Format("IF NOT OBJECT_ID('{0}') IS NULL DROP TABLE {0}", flusso.TestateTableName)
            }, drops);
        }
    }
}
