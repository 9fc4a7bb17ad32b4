using System;
using System.Linq;
using ModuleCO.Tests;
using SolraDex.Alyante.MG_Documenti;
using SolraDex.Alyante.MG_Documenti.Messages;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.Services;
using Xunit;

namespace ModuleMGD.Tests
{
    /// <summary>
    /// The approval of purchase requests (RDA): DocumentoTestataMGBiz moves a document in a decision
    /// state to the next approval or non-approval state of its flow (SPCO_SETFLUSSOSTATO), refuses
    /// the others with a warning, and with that warning bypassed writes the first state of the kind
    /// that the document type's flows have.
    /// </summary>
    [Collection("Session")]
    public class ApprovazioneTests : IDisposable
    {
        private readonly CoSession _session = MgdSession.Documenti();

        public void Dispose()
        {
            _session.Dispose();
        }

        private static DocumentoTestataMG Documento(IDocumentoTestataMGBiz biz)
        {
            var doc = biz.CreateEntity();
            doc.Ditta = 1;
            doc.NumReg = "1001";
            doc.Tipodoc = 40;
            doc.AnagraficaDocumentoDittaMG = new AnagraficaDocumentoDittaMG { DittaCg18 = 1, CodDocumMg36 = "RDA" };
            doc.SetGraphUnchanged();
            return doc;
        }

        [Fact]
        public void Decline_DocumentWithoutWorkflowState_IsRefusedWithAWarning()
        {
            var biz = new BizFactory().CreateBiz<IDocumentoTestataMGBiz>();

            Assert.False(biz.Decline(Documento(biz)));

            var warning = FrameworkServices.Session.MessageBag.TakeMessages().OfType<Warning>().Single();
            Assert.Equal((long)MG_Documenti_MessageCodes.ElaborazioneNonConsentita, warning.Code);
            Assert.Empty(FakeSql.CommandsOn("SPCO_SETFLUSSOSTATO"));
        }

        [Fact]
        public void Approve_WithTheWarningBypassed_WritesTheApprovalStateOfTheDocumentType()
        {
            // The states of the flows of document type 40: a decision, a refusal and an approval.
            FakeSql.Answer("CO4N_FLUSSIATTIVI", new object[] { "CO4C_IDSTATO:Int16", "CO4C_DESCRIZIONE", "CO4C_INDTIPOSTATO:Byte" },
                new object[] { (short)10, "Da approvare", (byte)1 }, new object[] { (short)20, "Rifiutata", (byte)3 }, new object[] { (short)30, "Approvata", (byte)2 });
            FakeSql.Procedure("SPCO_GETINFOSTATIFROMCODDOC", cmd => { });
            FakeSql.Procedure("SPCO_GETSTATOATTUALEODEFAULT", cmd =>
            {
                cmd.Param("CODFLUSSO").Value = (short)4;
                cmd.Param("CODSTATO").Value = (short)10;
                cmd.Param("ISDEFAULT").Value = (short)0;
            });
            FakeSql.Procedure("SPCO_SETFLUSSOSTATO", cmd => { });
            var biz = new BizFactory().CreateBiz<IDocumentoTestataMGBiz>();
            var doc = Documento(biz);
            FrameworkServices.Session.MessageBag.AddWarningToByPass(MG_Documenti_MessageCodes.ElaborazioneNonConsentita);

            Assert.True(biz.Approve(doc));

            Assert.Equal((short)30, doc.StatoRDA);
            Assert.Equal(40m, FakeSql.CommandsOn("FROM CO4N_FLUSSIATTIVI").Single().Parameter("tipodoc"));
            var set = FakeSql.CommandsOn("SPCO_SETFLUSSOSTATO").Single();
            Assert.Equal((short)30, set.Parameter("CODSTATO"));
            Assert.Equal((short)4, set.Parameter("CODFLUSSO"));
            Assert.Equal(doc.Do11Guid, set.Parameter("GUID"));
            Assert.Equal(1, set.Parameter("INDTIPOSET"));
        }
    }
}
