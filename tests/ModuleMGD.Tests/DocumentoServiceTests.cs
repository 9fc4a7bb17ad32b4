using System;
using System.Linq;
using ModuleCO.Tests;
using SolraDex.Alyante.MG_Documenti;
using SolraDex.AlyCE.Biz;
using Xunit;

namespace ModuleMGD.Tests
{
    /// <summary>
    /// The document engine (IDocumentoService, found by BizFactory in the MG_Documenti biz): its
    /// recordsets, the amounts of the lines, the totals, and the statements it sends to write, change
    /// and delete a document.
    /// </summary>
    [Collection("Session")]
    public class DocumentoServiceTests : IDisposable
    {
        private static readonly object[] TestataColumns = { "DO11_DITTA_CG18:Decimal", "DO11_NUMREG_CO99", "DO11_NUMDOC:Decimal", "DO11_SEZDOC" };
        private static readonly object[] CorpoColumns = { "DO30_DITTA_CG18:Decimal", "DO30_NUMREG_CO99", "DO30_PROGRIGA:Decimal", "DO30_PROGVISUASTA:Decimal", "DO30_QTA1:Decimal" };
        private static readonly object[] LottiColumns = { "DO52_DITTA_CG18:Decimal", "DO52_NUMREG_CO99", "DO52_PROGRIGA:Decimal", "DO52_PROG:Decimal", "DO52_PROG_MG4F:Decimal" };

        private readonly CoSession _session = MgdSession.Documenti();
        private readonly IDocumentoService _service;

        public DocumentoServiceTests()
        {
            _service = new BizFactory().CreateService<IDocumentoService>();
            _service.Initialize(new DocumentoServiceConfigurations(1, "CLI-DDT"));
        }

        public void Dispose()
        {
            _service.Dispose();
            _session.Dispose();
        }

        private void AddRiga(decimal qta, decimal prezzo, decimal sconto = 0)
        {
            _service.AddNewDocCorpo();
            _service.CambiaDocCorpoQta1(qta, false);
            _service.CambiaDocCorpoPrezzo1(prezzo);
            _service.CambiaDocCorpoScPer1(sconto);
            _service.UpdateDocCorpo();
        }

        [Fact]
        public void UpdateDocCorpo_ComputesTheLineAmountAndTheTotalsOfTheDocument()
        {
            _service.AddNewDocTestata();
            AddRiga(3, 10, 10);
            AddRiga(2, 5.55m);

            Assert.Equal(2, _service.GetRecordCount(RecordsetType.DocumentoCorpo));
            Assert.Equal(2m, _service.GetFieldValue(RecordsetType.DocumentoCorpo, "DO30_PROGRIGA"));
            Assert.Equal(11.10m, _service.GetFieldValue(RecordsetType.DocumentoCorpo, "DO30_IMPORTO"));
            Assert.Equal(38.10m, _service.GetFieldValue(RecordsetType.Totali, "DO13_TOTLORDOMERCE"));

            // A footer discount of 10% and a deposit: the goods, the document and what is left to pay.
            _service.CambiaDocTotaliScPerMerce1(10);
            _service.CambiaDocTotaliAcconto(4.29m);
            Assert.Equal(34.29m, _service.GetFieldValue(RecordsetType.Totali, "DO13_TOTNETTOMERCE"));
            Assert.Equal(34.29m, _service.GetFieldValue(RecordsetType.Totali, "DO13_TOTDOCUMENTO"));
            Assert.Equal(30m, _service.GetFieldValue(RecordsetType.Totali, "DO13_TOTAPAGARE"));
        }

        [Fact]
        public void Recordsets_AreFilteredAndSearchedByTheirCriteria()
        {
            _service.AddNewDocTestata();
            AddRiga(1, 10);
            _service.CambiaDocCorpoCodart("ART1", null, false);
            AddRiga(1, 20);
            _service.CambiaDocCorpoIndTipoRiga(2);
            AddRiga(1, 30);
            _service.CambiaDocCorpoCodart("ART'3", null, false);

            _service.RecordsetFilter(RecordsetType.CorpoDocumento, "DO30_INDTIPORIGA = 0 AND DO30_CODART_MG66 <> ");
            Assert.Equal(2, _service.GetRecordCount(RecordsetType.CorpoDocumento));
            Assert.True(_service.RecordsetRecordExists(RecordsetType.CorpoDocumento, "DO30_CODART_MG66 = 'ART''3'"));
            Assert.False(_service.RecordsetRecordExists(RecordsetType.CorpoDocumento, "DO30_PROGRIGA = 2"));
            _service.RecordsetResetFilter(RecordsetType.CorpoDocumento);

            _service.RecordsetFind(RecordsetType.CorpoDocumento, "DO30_PROGRIGA >= 2 AND DO30_PROGRIGA < 3");
            Assert.Equal(2m, _service.GetFieldValue(RecordsetType.CorpoDocumento, "DO30_INDTIPORIGA"));
            Assert.Throws<ArgumentException>(() => _service.RecordsetFind(RecordsetType.CorpoDocumento, "DO30_PROGRIGA LIKE 2"));
        }

        [Fact]
        public void ChangedDocument_IsWrittenWithItsChangedFieldsOnly_AndItsRemovedLinesDeletedFirst()
        {
            FakeSql.Answer("DO11_DOCTESTATA", TestataColumns, new object[] { 1m, "1001", 15m, "A" });
            FakeSql.Answer("DO30_DOCCORPO", CorpoColumns, new object[] { 1m, "1001", 1m, 1m, 3m }, new object[] { 1m, "1001", 2m, 2m, 4m });
            FakeSql.Answer("DO52_DOCCORPOLOT", LottiColumns, new object[] { 1m, "1001", 2m, 1m, 7m });

            _service.OpenDocTestata("DO11_NUMREG_CO99 = '1001'");
            _service.ModifyDocTestata("1001");
            _service.CambiaDocTestataNumDoc(16);
            _service.ModifyDocCorpo(2);
            Assert.Equal(1, _service.GetRecordCount(RecordsetType.DocumentoCorpoLot));
            _service.DeleteDocCorpo();
            _service.UpdateDocTestata();

            Assert.Equal(1m, FakeSql.CommandsOn("FROM DO11_DOCTESTATA").First().Parameter("ditta"));
            var update = FakeSql.CommandsOn("UPDATE DO11_DOCTESTATA").Single();
            Assert.Equal("UPDATE DO11_DOCTESTATA SET DO11_NUMDOC = @p0 WHERE DO11_DITTA_CG18 = @k1 AND DO11_NUMREG_CO99 = @k2", FakeSql.Sql(update));
            Assert.Equal(16m, update.Parameter("p0"));
            Assert.Equal("1001", update.Parameter("k2"));
            var lot = FakeSql.CommandsOn("DELETE FROM DO52_DOCCORPOLOT").Single();
            var line = FakeSql.CommandsOn("DELETE FROM DO30_DOCCORPO").Single();
            Assert.Equal(2m, line.Parameter("k2"));
            Assert.True(FakeSql.Executed.IndexOf(lot) < FakeSql.Executed.IndexOf(line));
            // The other line is renumbered for display: it was already first.
            Assert.Empty(FakeSql.CommandsOn("UPDATE DO30_DOCCORPO"));
            Assert.Empty(FakeSql.CommandsOn("INSERT"));
        }

        [Fact]
        public void DeleteDocTestata_RemovesTheRecordsOfTheDocumentBeforeItsHeaderAndRegistration()
        {
            _service.DeleteDocTestata("1001");

            var deletes = FakeSql.CommandsOn("DELETE FROM").ToList();
            Assert.Equal("DELETE FROM DO53_DOCCORPOCOIN WHERE DO53_DITTA_CG18 = @ditta AND DO53_NUMREG_CO99 = @numreg", FakeSql.Sql(deletes.First()));
            Assert.Contains("DO11_DOCTESTATA", deletes[deletes.Count - 2].CommandText);
            Assert.Contains("CO99_MASTERDOC", deletes.Last().CommandText);
            Assert.All(deletes, d => Assert.Equal("1001", d.Parameter("numreg")));
        }

        [Fact]
        public void Service_RefusesRecordsWithoutADocument()
        {
            Assert.Throws<InvalidOperationException>(() => _service.AddNewDocCorpo());
            var uninitialized = new BizFactory().CreateService<IDocumentoService>();
            Assert.Throws<InvalidOperationException>(() => uninitialized.GetRecordCount(RecordsetType.Testata));
        }
    }
}
