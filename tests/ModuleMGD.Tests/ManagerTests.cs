using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using ModuleCO.Tests;
using SolraDex.AlyCE.IoC;
using SolraDex.AlyCE.IoC.Utils;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Managers.Testing;
using SolraDex.AlyCE.Shared.IoC;
using SolraDex.FenriVia.MG_Documenti.DTO;
using SolraDex.FenriVia.MG_Documenti.Managers;
using Xunit;

namespace ModuleMGD.Tests
{
    /// <summary>
    /// The document managers of the MG_Documenti web module behind the licence check, as the
    /// controllers call them once the session is open: found in the container by their resource
    /// name, mapping entities to DTOs with the module's AutoMapper profiles (validated with those of
    /// every module in the folder), and working through the document biz and the DAL.
    /// </summary>
    [Collection("Session")]
    public class ManagerTests : IDisposable
    {
        private static readonly object[] TestataColumns = { "Ditta:Decimal", "NumReg", "DocumMg36", "Sezdoc", "Numdoc:Decimal", "Tipodoc:Decimal" };

        private readonly CoSession _session = MgdSession.Documenti();

        static ManagerTests()
        {
            // What BaseController's start does for the host's folder: the module's registration
            // fills the container and its profiles configure AutoMapper.
            Loader.CreateInstance<IIoCRegistration>("SolraDex.FenriVia.MG_Documenti").Register(IoCContainer.Instance);
            BaseManagerTests.ConfigureAutoMapper();
        }

        public ManagerTests()
        {
            FakeSql.Answer("FW07_PWD", new object[] { "FW07_PWD", "FW07_USERNAME" }, new object[] { "apppwd", "mario" });
            // Document 1001 of company 1, in the decision state 10 of its flow.
            FakeSql.Answer("DO11_DOCTESTATA", TestataColumns, new object[] { 1m, "1001", "RDA", "A", 15m, 40m });
            FakeSql.Answer("CO4H_STATIATTUALI", new object[] { "CO4H_IDSTATO_CO4C:Int16" }, new object[] { (short)10 });
        }

        public void Dispose()
        {
            _session.Dispose();
        }

        private static TManager Manager<TManager>(string resource, RequestContext context) where TManager : class, IManager
        {
            var manager = IoCContainer.Instance.Resolve<IManager>(resource);
            manager.Initialize(context);
            return Assert.IsType<TManager>(manager);
        }

        [Fact]
        public void Documento_IsReadByItsRegistrationAndSentAsItsDTO()
        {
            FakeSql.Answer("DO30_DOCCORPO", new object[] { "Ditta:Decimal", "NumReg", "ProgrRiga:Decimal", "Qta1:Decimal", "Prezzo1:Decimal" },
                new object[] { 1m, "1001", 1m, 3m, 9m });
            FakeSql.Answer("DO13_DOCTOTALI", new object[] { "Ditta:Decimal", "NumReg", "Acconto:Decimal" }, new object[] { 1m, "1001", 5m });
            // Who changed the document last, who approves it next and the documents it comes from.
            FakeSql.Answer("FW07_USERNAME", new object[] { "FW07_USERNAME" }, new object[] { "mario" });
            FakeSql.Answer("FW06_DESCR", new object[] { "Approvatori" }, new object[] { "ACQUISTI, ANNA" });
            FakeSql.Answer("Doc n", new object[] { "Origine" }, new object[] { "Doc n 12 del 01/03/2024 emesso da ANNA" });

            var result = Manager<DocumentoTestataMGManager>("Documento", RequestContext.GetById).GetById(new GetByIdParams("1001", null));

            Assert.Equal(HttpStatusCode.OK, result.StatusCode);
            var dto = Assert.IsType<DocumentoTestataMGDTO>(result.DTO);
            Assert.Equal("1001", dto.NumReg);
            Assert.Equal(15m, dto.Numdoc);
            Assert.Equal((short)10, dto.StatoRDA);
            var riga = Assert.Single(dto.Righe);
            Assert.Equal(3m, riga.Qta1);
            Assert.Equal(9m, riga.Prezzo1);
            Assert.Equal("1001", FakeSql.CommandsOn("FROM [DO11_DOCTESTATA]").First().Parameters.Cast<System.Data.SqlClient.SqlParameter>().Select(p => p.Value).OfType<string>().Single());
            Assert.Contains(dto.ExtensionData, e => e.Key == "NextApprovator" && (string)e.Value == "ACQUISTI, ANNA");
            Assert.Contains(dto.ExtensionData, e => e.Key == "LastModifierUser" && (string)e.Value == "mario");
        }

        [Fact]
        public void DocumentTypeOfTheCompany_IsReadByItsCodeAndSentAsItsDTO()
        {
            FakeSql.Answer("MG3G_DOCDITTA", new object[] { "DittaCg18:Decimal", "CodDocumMg36", "Sezdefault", "IndStaperMg36:Decimal" },
                new object[] { 1m, "CLI-DDT", "B", 0m }, new object[] { 2m, "CLI-DDT", "Z", 0m });

            var result = Manager<AnagraficaDocumentoDittaMGManager>("AnagraficaDocumentoDittaMG", RequestContext.GetById).GetById(new GetByIdParams("CLI-DDT", null));

            var dto = Assert.IsType<AnagraficaDocumentoDittaMGDTO>(result.DTO);
            Assert.Equal("B", dto.Sezdefault);
            Assert.Equal(1m, dto.DittaCg18);
        }

        [Fact]
        public void Approve_WithTheRefusalWarningForced_MovesTheDocumentToItsApprovalState()
        {
            FakeSql.Answer("CO4N_FLUSSIATTIVI", new object[] { "CO4C_IDSTATO:Int16", "CO4C_DESCRIZIONE", "CO4C_INDTIPOSTATO:Byte" },
                new object[] { (short)10, "Da approvare", (byte)1 }, new object[] { (short)30, "Approvata", (byte)2 });
            FakeSql.Procedure("SPCO_GETINFOSTATIFROMCODDOC", cmd => { });
            FakeSql.Procedure("SPCO_GETSTATOATTUALEODEFAULT", cmd =>
            {
                cmd.Param("CODFLUSSO").Value = (short)4;
                cmd.Param("CODSTATO").Value = (short)10;
                cmd.Param("ISDEFAULT").Value = (short)0;
            });
            FakeSql.Procedure("SPCO_SETFLUSSOSTATO", cmd => { });
            var manager = Manager<DocumentoTestataMGManager>("Documento", RequestContext.Post);

            // Without the workflow state loaded, the approval is refused with its warning.
            var refused = manager.Approve(new ApproveOrDeclineParams("1001", new Dictionary<string, string>()));
            Assert.Equal(HttpStatusCode.BadRequest, refused.StatusCode);
            Assert.Contains("85001", refused.Content);
            Assert.Empty(FakeSql.CommandsOn("SPCO_SETFLUSSOSTATO"));

            var result = manager.Approve(new ApproveOrDeclineParams("1001", new Dictionary<string, string> { { "force", "85001" } }));

            Assert.Equal(HttpStatusCode.OK, result.StatusCode);
            Assert.Equal("True", result.Content);
            var set = FakeSql.CommandsOn("SPCO_SETFLUSSOSTATO").Single();
            Assert.Equal((short)30, set.Parameter("CODSTATO"));
            Assert.Equal((short)4, set.Parameter("CODFLUSSO"));
            Assert.Equal(1, set.Parameter("INDTIPOSET"));
        }

        [Fact]
        public void Approve_UnknownDocument_IsNotFound()
        {
            FakeSql.Answer("DO11_DOCTESTATA", TestataColumns);

            Assert.Throws<NotFoundException>(() => Manager<DocumentoTestataMGManager>("Documento", RequestContext.Post)
                .Decline(new ApproveOrDeclineParams("9999", new Dictionary<string, string>())));
        }
    }
}
