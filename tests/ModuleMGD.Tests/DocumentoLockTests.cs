using System;
using System.Linq;
using ModuleCO.Tests;
using SolraDex.Alyante.MG_Documenti;
using SolraDex.AlyCE.Biz;
using Xunit;

namespace ModuleMGD.Tests
{
    /// <summary>
    /// A saved document changed and published again with the lock on an existing number: the
    /// document itself is not another document with its number.
    /// </summary>
    [Collection("Session")]
    public class DocumentoLockTests : IDisposable
    {
        private readonly CoSession _session = MgdSession.Documenti();

        public void Dispose()
        {
            _session.Dispose();
        }

        [Fact]
        public void Publish_ChangedDocumentWithTheLockOnExistingNumbers_IsWritten()
        {
            FakeSql.Answer("DO11_DOCTESTATA", new object[] { "DO11_DITTA_CG18:Decimal", "DO11_NUMREG_CO99", "DO11_SEZDOC", "DO11_NUMDOC:Decimal", "DO11_ANNODOC:Decimal", "DO11_DOCUM_MG36" },
                new object[] { 1m, "1001", "A", 15m, (decimal)DateTime.Today.Year, "CLI-DDT" });
            FakeSql.Answer("DO13_DOCTOTALI", new object[] { "DO13_DITTA_CG18:Decimal", "DO13_NUMREG_CO99", "DO13_TOTDOCUMENTO:Decimal" },
                new object[] { 1m, "1001", 27m });
            var biz = new BizFactory().CreateBiz<IDocumentoTestataMGBiz>();
            var doc = biz.CreateEntity();
            doc.Ditta = 1;
            doc.NumReg = "1001";
            doc.DocumMg36 = "CLI-DDT";
            doc.Sezdoc = "A";
            doc.Numdoc = 15;
            doc.AnagraficaDocumentoDittaMG = new AnagraficaDocumentoDittaMG { DittaCg18 = 1, CodDocumMg36 = "CLI-DDT" };
            doc.SetGraphUnchanged();
            doc.FlgLockOnDocExist = true;
            doc.Notedocum = "Consegna al piano";

            Assert.True(biz.Publish(doc));

            Assert.NotEmpty(FakeSql.CommandsOn("COUNT"));
            Assert.Equal("Consegna al piano", FakeSql.CommandsOn("UPDATE DO11_DOCTESTATA").Single().Parameter("p0"));
        }
    }
}
