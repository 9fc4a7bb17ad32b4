using System;
using System.Linq;
using ModuleCO.Tests;
using SolraDex.Alyante.MG_Documenti;
using SolraDex.AlyCE.Biz;
using Xunit;

namespace ModuleMGD.Tests
{
    /// <summary>
    /// A warehouse document published by DocumentoTestataMGBiz: the biz drives the document engine
    /// (DocumentoService, found by BizFactory) field by field, and the engine writes the document
    /// with its registration, its number, its lines with their amounts and its totals.
    /// </summary>
    [Collection("Session")]
    public class DocumentoBizTests : IDisposable
    {
        private readonly CoSession _session = MgdSession.Documenti(statoAttuale: true);

        public void Dispose()
        {
            _session.Dispose();
        }

        private static DocumentoTestataMG NewDocumento(IDocumentoTestataMGBiz biz)
        {
            var doc = biz.CreateEntity();
            doc.Ditta = 1;
            doc.AnagraficaDocumentoDittaMG = new AnagraficaDocumentoDittaMG { DittaCg18 = 1, CodDocumMg36 = "CLI-DDT" };
            doc.CliforCg44 = 57;
            doc.Sezdoc = "A";
            var riga = new DocumentoCorpoMG { Indtiporiga = 0, Qta1 = 3, Prezzo1 = 10, Scper1 = 10 };
            doc.RigheDocumento.Add(riga);
            return doc;
        }

        [Fact]
        public void Publish_NewDocument_IsNumberedAndWrittenWithItsLinesAndTotals()
        {
            // The document type of the company: a delivery note to customers, section B by default.
            FakeSql.Answer("MG36_DOCUMENTI", new object[] { "MG36_CODDOCUM", "MG36_TIPODOC:Decimal", "MG36_STIPODOC:Decimal", "MG36_INDCLIFOR:Decimal", "MG3G_SEZDEFAULT" },
                new object[] { "CLI-DDT", 21m, 0m, 0m, "B" });
            FakeSql.Answer("CO99_MASTERDOC", new object[] { "CO99_NUMREG:Decimal" }, new object[] { 1001m });
            FakeSql.Procedure("SPCO_GETNUMDOC", cmd =>
            {
                cmd.Param("NUMERO_DOCUMENTO").Value = 15m;
                cmd.Param("RETURN_VALUE").Value = 0;
            });
            var biz = new BizFactory().CreateBiz<IDocumentoTestataMGBiz>();

            Assert.True(biz.Publish(NewDocumento(biz)));

            var numbering = FakeSql.CommandsOn("SPCO_GETNUMDOC").Single();
            Assert.Equal("A", numbering.Parameter("SEZIONALE"));
            Assert.Equal(21m, numbering.Parameter("TIPO_DOCUMENTO"));
            var header = FakeSql.CommandsOn("INSERT INTO DO11_DOCTESTATA").Single();
            Assert.Equal("1001", Value(header, "DO11_NUMREG_CO99"));
            Assert.Equal(15m, Value(header, "DO11_NUMDOC"));
            Assert.Equal(57m, Value(header, "DO11_CLIFOR_CG44"));
            Assert.Equal(0m, Value(header, "DO11_TIPOCF_CG44"));
            Assert.Equal("CLI-DDT", Value(header, "DO11_DOCUM_MG36"));
            var line = FakeSql.CommandsOn("INSERT INTO DO30_DOCCORPO").Single();
            Assert.Equal("1001", Value(line, "DO30_NUMREG_CO99"));
            Assert.Equal(1m, Value(line, "DO30_PROGRIGA"));
            Assert.Equal(27m, Value(line, "DO30_IMPORTO"));
            var totals = FakeSql.CommandsOn("INSERT INTO DO13_DOCTOTALI").Single();
            Assert.Equal(27m, Value(totals, "DO13_TOTDOCUMENTO"));
            // The registration is written before the document, the header before its lines.
            Assert.True(FakeSql.Executed.IndexOf(FakeSql.CommandsOn("CO99_MASTERDOC").First()) < FakeSql.Executed.IndexOf(header));
            Assert.True(FakeSql.Executed.IndexOf(header) < FakeSql.Executed.IndexOf(line));
        }

        [Fact]
        public void Publish_NewDocumentWithTheNumberOfAnother_IsRefusedWhenTheDocumentAsksForIt()
        {
            // Document 15 of section A of this year already exists.
            FakeSql.Answer("DO11_DOCTESTATA", new object[] { "Ditta:Decimal", "NumReg", "Sezdoc", "Numdoc:Decimal", "Annodoc:Decimal" },
                new object[] { 1m, "900", "A", 15m, (decimal)DateTime.Today.Year });
            var biz = new BizFactory().CreateBiz<IDocumentoTestataMGBiz>();
            var doc = NewDocumento(biz);
            doc.Numdoc = 15;
            doc.FlgLockOnDocExist = true;

            var error = Assert.ThrowsAny<Exception>(() => biz.Publish(doc));

            Assert.Contains("Pubblicazione documento fallita", Messages(error));
            Assert.Empty(FakeSql.CommandsOn("INSERT"));
            Assert.Empty(FakeSql.CommandsOn("CO99_MASTERDOC"));
        }

        [Fact]
        public void Publish_ChangedDocument_OpensItInTheEngineAndWritesTheChangedFields()
        {
            FakeSql.Answer("DO11_DOCTESTATA", new object[] { "DO11_DITTA_CG18:Decimal", "DO11_NUMREG_CO99", "DO11_SEZDOC", "DO11_NUMDOC:Decimal" },
                new object[] { 1m, "1001", "A", 15m });
            FakeSql.Answer("DO13_DOCTOTALI", new object[] { "DO13_DITTA_CG18:Decimal", "DO13_NUMREG_CO99", "DO13_TOTDOCUMENTO:Decimal" },
                new object[] { 1m, "1001", 27m });
            var biz = new BizFactory().CreateBiz<IDocumentoTestataMGBiz>();
            var doc = biz.CreateEntity();
            doc.Ditta = 1;
            doc.NumReg = "1001";
            doc.Sezdoc = "A";
            doc.Numdoc = 15;
            doc.AnagraficaDocumentoDittaMG = new AnagraficaDocumentoDittaMG { DittaCg18 = 1, CodDocumMg36 = "CLI-DDT" };
            doc.SetGraphUnchanged();
            doc.Notedocum = "Consegna al piano";

            Assert.True(biz.Publish(doc));

            Assert.Contains("DO11_NUMREG_CO99 = '1001'", FakeSql.CommandsOn("FROM DO11_DOCTESTATA").First().CommandText);
            var update = FakeSql.CommandsOn("UPDATE DO11_DOCTESTATA").Single();
            Assert.Equal("UPDATE DO11_DOCTESTATA SET DO11_NOTEDOCUM = @p0 WHERE DO11_DITTA_CG18 = @k1 AND DO11_NUMREG_CO99 = @k2", FakeSql.Sql(update));
            Assert.Equal("Consegna al piano", update.Parameter("p0"));
            Assert.Empty(FakeSql.CommandsOn("INSERT"));
        }

        [Fact]
        public void Publish_ChangedWorkflowState_AsksTheStateOfThisDocument()
        {
            FakeSql.Answer("DO11_DOCTESTATA", new object[] { "DO11_DITTA_CG18:Decimal", "DO11_NUMREG_CO99", "DO11_SEZDOC", "DO11_NUMDOC:Decimal" },
                new object[] { 1m, "1001", "A", 15m });
            FakeSql.Procedure("SPCO_GETINFOSTATIFROMCODDOC", cmd => { });
            FakeSql.Procedure("SPCO_GETSTATOATTUALEODEFAULT", cmd =>
            {
                cmd.Param("CODFLUSSO").Value = (short)4;
                cmd.Param("CODSTATO").Value = (short)10;
                cmd.Param("ISDEFAULT").Value = (short)0;
            });
            FakeSql.Procedure("SPCO_SETFLUSSOSTATO", cmd => { });
            FakeSql.Procedure("SPCO_CONFERMAMODIFICHESTATI", cmd => { });
            var biz = new BizFactory().CreateBiz<IDocumentoTestataMGBiz>();
            var doc = biz.CreateEntity();
            doc.Ditta = 1;
            doc.NumReg = "1001";
            doc.Do11Guid = Guid.NewGuid();
            doc.AnagraficaDocumentoDittaMG = new AnagraficaDocumentoDittaMG { DittaCg18 = 1, CodDocumMg36 = "RDA" };
            doc.SetGraphUnchanged();
            doc.StatoRDA = 30;

            Assert.True(biz.Publish(doc));

            Assert.Equal(doc.Do11Guid, FakeSql.CommandsOn("SPCO_GETSTATOATTUALEODEFAULT").Single().Parameter("GUID"));
            Assert.Equal((short)30, FakeSql.CommandsOn("SPCO_SETFLUSSOSTATO").Single().Parameter("CODSTATO"));
        }

        private static string Messages(Exception error)
        {
            var text = string.Empty;
            for (var e = error; e != null; e = e.InnerException) text += e.Message + "\n";
            return text;
        }

        /// <summary>The value of a column in an INSERT statement, through its parameter.</summary>
        internal static object Value(FakeCommand insert, string column)
        {
            var text = FakeSql.Sql(insert);
            var open = text.IndexOf('(');
            var columns = text.Substring(open + 1, text.IndexOf(')') - open - 1).Split(',').Select(c => c.Trim()).ToList();
            var index = columns.IndexOf(column);
            Assert.True(index >= 0, column + " not in " + text);
            return insert.Parameter("p" + index);
        }
    }
}
