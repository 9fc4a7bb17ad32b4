using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using System.Net;
using System.Reflection;
using NancyContext = Nancy.NancyContext;
using Request = Nancy.Request;
using Url = Nancy.Url;
using ModuleCO.Tests;
using SolraDex.Alyante.CG_TabelleModulo;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.IoC;
using SolraDex.AlyCE.IoC.Utils;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Managers.Testing;
using SolraDex.AlyCE.Shared.Contracts.Biz;
using SolraDex.AlyCE.Shared.IoC;
using SolraDex.FenriVia.CG_TabelleModulo.Controllers;
using SolraDex.FenriVia.CG_TabelleModulo.DTO;
using Xunit;

namespace ModuleCG.Tests
{
    /// <summary>
    /// The chart of accounts of CG_TabelleModulo: the groups and ledger accounts read through the
    /// web module's managers, the CG biz and the DAL (the SQL Server provider answered in memory),
    /// the group of the session's company, and the rules of a ledger account.
    /// </summary>
    [Collection("Session")]
    public class CgTests : IDisposable
    {
        private static readonly object[] GruppoColumns = { "Gruppo:Decimal", "Descr", "Numlivelli:Decimal", "CG25_DITTA_CG18:Int32" };
        private static readonly object[] ContoColumns = { "GruppoCg10:Decimal", "Conto", "Descr" };

        private readonly CoSession _session;

        static CgTests()
        {
            // What BaseController's start does for the host's folder: the module's registration
            // fills the container and its profiles configure AutoMapper.
            Loader.CreateInstance<IIoCRegistration>("SolraDex.FenriVia.CG_TabelleModulo").Register(IoCContainer.Instance);
            BaseManagerTests.ConfigureAutoMapper();
        }

        public CgTests()
        {
            _session = new CoSession()
                .Biz("GruppoPdcCGBiz", "GruppoPdcCG", "CG_TabelleModulo")
                .Entity("GruppoPdcCG", "GruppoPdcCGBiz", "CG10_DESPDC",
                    "*Gruppo:System.Decimal:CG10_GRUPPO", "Descr:System.String:CG10_DESCR", "Numlivelli:System.Decimal:CG10_NUMLIVELLI")
                .Biz("ContoPdcCGBiz", "ContoPdcCG", "CG_TabelleModulo")
                .Entity("ContoPdcCG", "ContoPdcCGBiz", "CG24_TABPDC",
                    "*GruppoCg10:System.Decimal:CG24_GRUPPO_CG10", "*Conto:System.String:CG24_CONTO", "Descr:System.String:CG24_DESCR")
                .Biz("ClienteFornitoreMGBiz", "ClienteFornitoreMG", "MG_TabelleModulo")
                .Entity("ClienteFornitoreMG", "ClienteFornitoreMGBiz", "CG44_CLIFOR",
                    "*DittaCg18:System.Decimal:CG44_DITTA_CG18", "*TipoCf:System.Decimal:CG44_TIPOCF",
                    "*CliFor:System.Decimal:CG44_CLIFOR", "CodiceCg16:System.Int32:CG44_CODICE_CG16")
                .Open();
        }

        public void Dispose()
        {
            _session.Dispose();
        }

        private static IManager Manager(string resource, RequestContext context)
        {
            var manager = IoCContainer.Instance.Resolve<IManager>(resource);
            manager.Initialize(context);
            return manager;
        }

        private static object[] Values(FakeCommand command)
        {
            return command.Parameters.Cast<SqlParameter>().Select(p => p.Value).ToArray();
        }

        [Fact]
        public void ContoPdcCG_IsReadByItsCodeAndTheGroupOfTheQuery()
        {
            FakeSql.Answer("CG24_TABPDC", ContoColumns, new object[] { 1m, "0100000001", "CASSA" }, new object[] { 2m, "0100000001", "CASSA (GRUPPO 2)" });

            var result = Manager("ContoPdcCG", RequestContext.Detail)
                .GetById(new GetByIdParams("0100000001", new Dictionary<string, string> { { "GruppoCg10", "2" } }));

            Assert.Equal(HttpStatusCode.OK, result.StatusCode);
            var dto = Assert.IsType<ContoPdcCGDTO>(result.DTO);
            Assert.Equal("CASSA (GRUPPO 2)", dto.Descr);
            Assert.Equal(2m, dto.GruppoCg10);
            Assert.Contains("0100000001", Values(FakeSql.CommandsOn("FROM [CG24_TABPDC]").Single()));
        }

        [Fact]
        public void ContoPdcCG_WithoutTheGroup_IsABadRequest()
        {
            Assert.Throws<SolraDex.AlyCE.Services.Common.Exceptions.BadRequestException>(
                () => Manager("ContoPdcCG", RequestContext.Detail).GetById(new GetByIdParams("0100000001", new Dictionary<string, string>())));
            Assert.Empty(FakeSql.CommandsOn("FROM [CG24_TABPDC]"));
        }

        [Fact]
        public void ContoPdcCGController_HandsTheGroupOfTheQueryToTheManager_OnReadsAndSearches()
        {
            var controller = new ContoPdcCGController
            {
                Context = new NancyContext { Request = new Request("GET", new Url { Path = "/v1/DITTA1/ContoPdcCG/0100000001", Query = "?GruppoCg10=2&force=1" }) }
            };
            var method = typeof(ContoPdcCGController).GetMethod("GetAdditionalParameters", BindingFlags.Instance | BindingFlags.NonPublic);
            Func<RequestContext, IDictionary<string, string>> parameters = context => (IDictionary<string, string>)method.Invoke(controller, new object[] { context });

            // The read of one account (Detail) and the search (List) carry the group.
            Assert.Equal("2", parameters(RequestContext.GetById)["GruppoCg10"]);
            Assert.Equal("2", parameters(RequestContext.Search)["GruppoCg10"]);
            // An update carries only the base parameters.
            Assert.Equal(new[] { "force" }, parameters(RequestContext.Update).Keys);
        }

        [Fact]
        public void TheLookupOfTheAccounts_KeepsToTheGroupOfTheSession()
        {
            FakeSql.Answer("CG10_DESPDC", GruppoColumns, new object[] { 5m, "PIANO CINQUE", 3m, 1 });
            FakeSql.Answer("CG24_TABPDC", new object[] { "ContoPdcCG_GruppoCg10:Decimal", "ContoPdcCG_Conto", "ContoPdcCG_Descr" },
                new object[] { 5m, "0100000001", "CASSA" });
            // The query engine asks the server's major version once.
            FakeSql.Answer("serverproperty", new object[] { "Versione" }, new object[] { "13" });
            var lookup = IoCContainer.Instance.ResolveAll<ILookupManager>().Single(l => l.LookupName == "contopdccg");

            var result = lookup.Lookup(new LookupParams(new Dictionary<string, string>()));

            Assert.NotNull(result.DTO);
            var select = FakeSql.CommandsOn("FROM [CG24_TABPDC]").First();
            Assert.Contains("WHERE ([ContoPdcCG].[CG24_GRUPPO_CG10] = @", FakeSql.Sql(select));
            Assert.Equal(new[] { 5m }, Values(select).Select(Convert.ToDecimal));
        }

        [Fact]
        public void GruppoPdcCG_IsReadByItsNumberAndSentAsItsDTO()
        {
            FakeSql.Answer("CG10_DESPDC", GruppoColumns, new object[] { 1m, "PIANO DEI CONTI CEE", 3m, 1 });

            var result = Manager("GruppoPdcCG", RequestContext.Detail).GetById(new GetByIdParams("1", null));

            var dto = Assert.IsType<GruppoPdcCGDTO>(result.DTO);
            Assert.Equal(1m, dto.Gruppo);
            Assert.Equal("PIANO DEI CONTI CEE", dto.Descr);
        }

        [Fact]
        public void ReadGruppoPDCForAzienda_ReadsTheGroupLinkedToTheCompany_OrGroupZero()
        {
            FakeSql.Answer("CG10_DESPDC", GruppoColumns, new object[] { 1m, "PIANO UNO", 3m, 1 }, new object[] { 2m, "PIANO DUE", 4m, 7 });
            var biz = new BizFactory().CreateBiz<IGruppoPdcCGBiz>();

            var gruppo = biz.ReadGruppoPDCForAzienda(7);

            Assert.Equal(2m, gruppo.Gruppo);
            var link = FakeSql.CommandsOn("[CG25_ANADITTAGEST]").Single();
            Assert.Equal(7, link.Parameter("idAzienda"));
            // A company without a group reads group 0, which does not exist.
            Assert.Null(biz.ReadGruppoPDCForAzienda(8));
        }

        [Fact]
        public void GruppoPianoDeiConti_OfTheSession_IsTheGroupOfTheCurrentCompany_ReadOnce()
        {
            FakeSql.Answer("CG10_DESPDC", GruppoColumns, new object[] { 5m, "PIANO CINQUE", 3m, 1 }, new object[] { 2m, "PIANO DUE", 4m, 7 });

            var gruppo = FrameworkServices.SessionData.GruppoPianoDeiConti;
            var again = FrameworkServices.SessionData.GruppoPianoDeiConti;

            Assert.Same(gruppo, again);
            Assert.Equal(5m, gruppo.Gruppo);
            Assert.Equal(1, FakeSql.CommandsOn("[CG25_ANADITTAGEST]").Single().Parameter("idAzienda"));
        }

        [Fact]
        public void ContoPDC_Read_OfAnOrdinaryAccount_ReadsItAsGiven()
        {
            FakeSql.Answer("CG24_TABPDC", ContoColumns, new object[] { 1m, "0100000001", "CASSA" });
            var biz = (IContoPDCBizContract)new BizFactory().CreateBiz("ContoPdcCGBiz");

            var conto = (ContoPdcCG)biz.Read(1m, "0100000001", true, "04", "05");

            Assert.Equal("CASSA", conto.Descr);
            Assert.Null(conto.CliFor);
            Assert.Empty(FakeSql.CommandsOn("FROM [CG44_CLIFOR]"));
            // Shorter than ten characters: no account.
            Assert.Null(biz.Read(1m, "01", true, "04", "05"));
        }

        [Fact]
        public void ContoPDC_Read_InTheSuppliersLedger_ReadsTheLedgersAccountWithTheSupplierOfTheCode()
        {
            FakeSql.Answer("CG24_TABPDC", ContoColumns, new object[] { 1m, "0500000000", "FORNITORI" });
            FakeSql.Answer("CG44_CLIFOR", new object[] { "DittaCg18:Decimal", "TipoCf:Decimal", "CliFor:Decimal", "CodiceCg16:Int32" },
                new object[] { 1m, 0m, 123m, 410 }, new object[] { 1m, 1m, 123m, 411 });
            var biz = (IContoPDCBizContract)new BizFactory().CreateBiz("ContoPdcCGBiz");

            var conto = (ContoPdcCG)biz.Read(1m, "0500000123", true, "04", "05");

            Assert.Equal("0500000000", conto.Conto);
            Assert.Equal(1m, conto.CliFor.TipoCf);
            Assert.Equal(123m, conto.CliFor.CliFor);
            Assert.True(conto.GestisciCliFor);
            var clifor = FakeSql.CommandsOn("FROM [CG44_CLIFOR]").Single();
            Assert.Equal(new[] { 1m, 1m, 123m }, Values(clifor).Select(Convert.ToDecimal).OrderBy(v => v));
            // An unknown supplier: no account.
            Assert.Null(biz.Read(1m, "0500000999", true, "04", "05"));
        }
    
        [Fact]
        public void ContoPdcCG_Descr_IsAlsoTheItalianDescriptionOfTheAccount()
        {
            var conto = new ContoPdcCG { Conto = "0100000001", Idconto = 44m };

            conto.Descr = "CASSA";
            conto.Descr = "CASSA CONTANTI";

            var descrizione = conto.DescrizioniLingua.Single();
            Assert.Equal("ITA", descrizione.CodLinguaMg52);
            Assert.Equal("CASSA CONTANTI", descrizione.Descrizione);
            Assert.Equal(44m, descrizione.Idprov);
        }
}
}
