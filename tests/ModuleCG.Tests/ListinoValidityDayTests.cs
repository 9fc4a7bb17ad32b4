using System;
using System.Collections.Generic;
using ModuleCO.Tests;
using SolraDex.AlyCE.IoC;
using SolraDex.AlyCE.IoC.Utils;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Managers.Testing;
using SolraDex.AlyCE.Shared.IoC;
using SolraDex.FenriVia.LI_TabelleModulo.DTO;
using SolraDex.FenriVia.LI_TabelleModulo.Managers;
using SolraDex.FenriVia.LI_TabelleModulo.Managers.Custom;
using Xunit;

namespace ModuleCG.Tests
{
    /// <summary>
    /// A price list is valid on its first and on its last day.
    /// </summary>
    [Collection("Session")]
    public class ListinoValidityDayTests : IDisposable
    {
        private readonly CoSession _session;

        static ListinoValidityDayTests()
        {
            Loader.CreateInstance<IIoCRegistration>("SolraDex.FenriVia.LI_TabelleModulo").Register(IoCContainer.Instance);
            BaseManagerTests.ConfigureAutoMapper();
        }

        public ListinoValidityDayTests()
        {
            _session = new CoSession()
                .Biz("ListinoArticoloLIBiz", "ListinoArticoloLI", "LI_TabelleModulo")
                .Entity("ListinoArticoloLI", "ListinoArticoloLIBiz", "LI10_LISTARTIC",
                    "*Numlist:System.Decimal:LI10_NUMLIST", "*CodArtMg66:System.String:LI10_CODART_MG66",
                    "*Datainizioval:System.DateTime:LI10_DATAINIZIOVAL", "*Datafineval:System.DateTime:LI10_DATAFINEVAL",
                    "Prezzo:System.Decimal:LI10_PREZZO")
                .Open();
            FakeSql.Answer("LI10_LISTARTIC", new object[] { "Numlist:Decimal", "CodArtMg66", "Datainizioval:DateTime", "Datafineval:DateTime", "Prezzo:Decimal" },
                new object[] { 4m, "ART2", new DateTime(2026, 3, 10), new DateTime(2026, 3, 20), 99m });
        }

        public void Dispose()
        {
            _session.Dispose();
        }

        [Theory]
        [InlineData(10)]
        [InlineData(20)]
        public void SearchListino_OnTheFirstOrLastDayOfTheList_GivesTheList(int day)
        {
            var manager = Assert.IsType<ListinoArticoloLIManager>(IoCContainer.Instance.Resolve<IManager>("ListinoArticoloLI"));
            manager.Initialize(RequestContext.Additional);

            var result = manager.SearchListino(new SearchListinoParams(new SearchListinoGroupDTO
            {
                DataRiferimento = new DateTime(2026, 3, day),
                Items = new List<SearchElementDTO> { new SearchElementDTO("CodArtMg66", "ART2") }
            }));

            Assert.Equal(4m, Assert.IsType<ListinoArticoloLIDTO>(result.DTO).Numlist);
        }
    }
}
