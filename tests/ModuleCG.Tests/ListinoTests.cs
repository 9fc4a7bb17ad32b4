using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using System.Net;
using ModuleCO.Tests;
using SolraDex.Alyante.LI_TabelleModulo;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.IoC;
using SolraDex.AlyCE.IoC.Utils;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Managers.Testing;
using SolraDex.AlyCE.Shared.IoC;
using SolraDex.FenriVia.LI_TabelleModulo.DTO;
using SolraDex.FenriVia.LI_TabelleModulo.Managers;
using SolraDex.FenriVia.LI_TabelleModulo.Managers.Custom;
using Xunit;

namespace ModuleCG.Tests
{
    /// <summary>
    /// The article price lists of LI_TabelleModulo through the web module's manager, the LI biz and
    /// the DAL (the SQL Server provider answered in memory): the search and the price list valid on
    /// a reference date.
    /// </summary>
    [Collection("Session")]
    public class ListinoTests : IDisposable
    {
        private static readonly object[] Columns = { "Numlist:Decimal", "CodArtMg66", "Datainizioval:DateTime", "Datafineval:DateTime", "Prezzo:Decimal" };

        private readonly CoSession _session;

        static ListinoTests()
        {
            Loader.CreateInstance<IIoCRegistration>("SolraDex.FenriVia.LI_TabelleModulo").Register(IoCContainer.Instance);
            BaseManagerTests.ConfigureAutoMapper();
        }

        public ListinoTests()
        {
            _session = new CoSession()
                .Biz("ListinoArticoloLIBiz", "ListinoArticoloLI", "LI_TabelleModulo")
                .Entity("ListinoArticoloLI", "ListinoArticoloLIBiz", "LI10_LISTARTIC",
                    "*Numlist:System.Decimal:LI10_NUMLIST", "*CodArtMg66:System.String:LI10_CODART_MG66",
                    "*Datainizioval:System.DateTime:LI10_DATAINIZIOVAL", "*Datafineval:System.DateTime:LI10_DATAFINEVAL",
                    "Prezzo:System.Decimal:LI10_PREZZO")
                .Open();
            FakeSql.Answer("LI10_LISTARTIC", Columns,
                new object[] { 1m, "ART1", new DateTime(2026, 1, 1), new DateTime(2026, 2, 28), 9m },
                new object[] { 2m, "ART1", new DateTime(2026, 3, 1), new DateTime(2026, 4, 30), 12m },
                new object[] { 3m, "ART1", new DateTime(2026, 1, 1), new DateTime(2026, 12, 31), 10m },
                new object[] { 4m, "ART2", new DateTime(2026, 3, 10), new DateTime(2026, 3, 20), 99m });
        }

        public void Dispose()
        {
            _session.Dispose();
        }

        private static ListinoArticoloLIManager Manager(RequestContext context)
        {
            var manager = IoCContainer.Instance.Resolve<IManager>("ListinoArticoloLI");
            manager.Initialize(context);
            return Assert.IsType<ListinoArticoloLIManager>(manager);
        }

        private static SearchListinoParams Listino(string articolo, DateTime data)
        {
            return new SearchListinoParams(new SearchListinoGroupDTO
            {
                DataRiferimento = data,
                Items = new List<SearchElementDTO> { new SearchElementDTO("CodArtMg66", articolo) }
            });
        }

        [Fact]
        public void SearchListino_GivesTheNarrowestListOfTheArticleValidOnTheDate()
        {
            var result = Manager(RequestContext.Additional).SearchListino(Listino("ART1", new DateTime(2026, 3, 15)));

            var dto = Assert.IsType<ListinoArticoloLIDTO>(result.DTO);
            Assert.Equal(2m, dto.Numlist);
            Assert.Equal(12m, dto.Prezzo);
            Assert.Equal(new DateTime(2026, 4, 30), dto.Datafineval);
            var select = FakeSql.CommandsOn("FROM [LI10_LISTARTIC]").Single();
            Assert.Equal("ART1", select.Parameters.Cast<SqlParameter>().Single().Value);
        }

        [Fact]
        public void SearchListino_WithTheYearlyListFirst_GivesTheNarrowerList()
        {
            FakeSql.Answer("LI10_LISTARTIC", Columns,
                new object[] { 3m, "ART1", new DateTime(2026, 1, 1), new DateTime(2026, 12, 31), 10m },
                new object[] { 2m, "ART1", new DateTime(2026, 3, 1), new DateTime(2026, 4, 30), 12m });

            var result = Manager(RequestContext.Additional).SearchListino(Listino("ART1", new DateTime(2026, 3, 15)));

            Assert.Equal(2m, Assert.IsType<ListinoArticoloLIDTO>(result.DTO).Numlist);
        }

        [Fact]
        public void SearchListino_WithoutAListAroundTheDate_GivesNothing()
        {
            // Before every list of the article; after its last one; on the day before the only
            // list of the article starts.
            Assert.Null(Manager(RequestContext.Additional).SearchListino(Listino("ART1", new DateTime(2025, 6, 1))).DTO);
            Assert.Null(Manager(RequestContext.Additional).SearchListino(Listino("ART1", new DateTime(2027, 1, 1))).DTO);
            Assert.Null(Manager(RequestContext.Additional).SearchListino(Listino("ART2", new DateTime(2026, 3, 9))).DTO);
        }

        [Fact]
        public void SearchListino_OnAPropertyTheDTODoesNotMap_IsABadRequest()
        {
            var search = Listino("ART1", new DateTime(2026, 3, 15));
            search.SearchDTO.Items.Add(new SearchElementDTO("Sconosciuta", "X"));

            Assert.Throws<SolraDex.AlyCE.Services.Common.Exceptions.BadRequestException>(() => Manager(RequestContext.Additional).SearchListino(search));
            Assert.Empty(FakeSql.CommandsOn("FROM [LI10_LISTARTIC]"));
        }

        [Fact]
        public void Search_ListsThePriceListsOfTheArticle()
        {
            var search = new SearchGroupDTO { Items = new List<SearchElementDTO> { new SearchElementDTO("CodArtMg66", "ART2") } };

            var result = Manager(RequestContext.List).Search(new SearchParams(search, null));

            Assert.Equal(HttpStatusCode.OK, result.StatusCode);
            var data = ((SearchResultDTO<ListinoArticoloLIDTO>)result.DTO).Data;
            Assert.Equal(99m, data.Single().Prezzo);
        }

        [Fact]
        public void ANewPriceListKey_IsValidTodayForEveryWarehouse()
        {
            var key = new BizFactory().CreateBiz<IListinoArticoloLIBiz>().CreateKey();

            Assert.Equal(DateTime.Today, key.Datainizioval);
            Assert.Equal(DateTime.Today, key.Datafineval);
            Assert.Equal(" ", key.DeposMg58);
        }
    }
}
