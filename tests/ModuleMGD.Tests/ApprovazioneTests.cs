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
    /// state to the next approval or non-approval state of its flow (SPCO_SETFLUSSOSTATO) and refuses
    /// the others with a warning (the approval through its manager: ManagerTests).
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
    }
}
