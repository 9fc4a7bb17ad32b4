using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Reflection;
using SolraDex.AlyCE.IoC;
using SolraDex.AlyCE.IoC.Utils;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Common.Results;
using SolraDex.AlyCE.Shared.IoC;
using SolraDex.FenriVia.FW_TabelleModulo.Controllers;
using SolraDex.FenriVia.FW_TabelleModulo.DTO;
using SolraDex.FenriVia.FW_TabelleModulo.Managers;
using ModuleCO.Tests;
using Xunit;

namespace ModuleFW.Tests
{
    /// <summary>
    /// The licence resource (LicenseFWManager, searched by its code): it shows what the licence table
    /// (FW63_LICENZE with the reseller's and the customer's VAT numbers) says about a licence code,
    /// and with ?info=true also whether the licence verifies, which it does not here. It grants nothing.
    /// </summary>
    [Collection("Session")]
    public class LicenseTests : IDisposable
    {
        private readonly CoSession _session;

        static LicenseTests()
        {
            Loader.CreateInstance<IIoCRegistration>("SolraDex.FenriVia.FW_TabelleModulo").Register(IoCContainer.Instance);
        }

        public LicenseTests()
        {
            _session = new CoSession().Open();
        }

        public void Dispose()
        {
            _session.Dispose();
        }

        private static void LicenceTable()
        {
            FakeSql.Answer("FW63_LICENZE", new object[] { "R0:Int32", "R1", "R2", "R3:DateTime" },
                new object[] { 0, "0000000001  ", "NON-VALIDA", new DateTime(2020, 1, 1) },
                new object[] { 1, "01234567890", null, null },
                new object[] { 2, "RSSMRA80A01H501U", null, null });
        }

        private static GetByIdResult GetById(string id, string info = null)
        {
            var manager = Assert.IsType<LicenseFWManager>(IoCContainer.Instance.Resolve<IManager>("License"));
            var parameters = new Dictionary<string, string>();
            if (info != null) parameters["info"] = info;
            return manager.GetById(new GetByIdParams(id, parameters));
        }

        [Fact]
        public void Search_ShowsTheLicenceRowOfTheCodeAndTheVatNumbers()
        {
            LicenceTable();
            // POST License?_op=search&info=true: the controller hands the info switch on with the search.
            var controller = new LicenseFWController { Context = new Nancy.NancyContext { Request = new Nancy.Request("POST", new Nancy.Url { Path = "/v1/DITTA1/License", Query = "?_op=search&info=true" }) } };
            var parameters = (IDictionary<string, string>)typeof(LicenseFWController)
                .GetMethod("GetAdditionalParameters", BindingFlags.Instance | BindingFlags.NonPublic)
                .Invoke(controller, new object[] { RequestContext.Search });
            var search = new SearchGroupDTO { Items = { new SearchElementDTO("CodLicenza", "5070") } };

            var result = Assert.IsType<LicenseFWManager>(IoCContainer.Instance.Resolve<IManager>("License")).Search(new SearchParams(search, parameters));

            Assert.Equal("true", parameters["info"]);
            Assert.Equal(HttpStatusCode.OK, result.StatusCode);
            var dto = Assert.IsType<SearchResultDTO<LicenseFWDTO>>(result.DTO).Data.Single();
            Assert.Equal(5070L, dto.CodLicenza);
            Assert.Equal("0000000001", dto.NumLicenza);
            Assert.Equal("NON-VALIDA", dto.KeyAttivazione);
            Assert.Equal(new DateTime(2020, 1, 1), dto.DataRilascio);
            Assert.Equal("01234567890", dto.PartitaIvaRivenditore);
            Assert.Equal("RSSMRA80A01H501U", dto.PartitaIvaCliente);
            Assert.False(dto.IsValid);
            Assert.Equal(5070L, Convert.ToInt64(FakeSql.CommandsOn("FROM FW63_LICENZE")[0].Parameter("pCodLicenza")));
        }

        [Fact]
        public void GetById_Info_VerifiesTheLicence_AndAnswersConflictForOneThatDoesNotVerify()
        {
            LicenceTable();

            var result = GetById("5070", "true");

            Assert.Equal(HttpStatusCode.Conflict, result.StatusCode);
            Assert.False(((LicenseFWDTO)result.DTO).IsValid);
        }

        [Fact]
        public void GetById_UnknownCode_IsNotFound_AndACodeThatIsNoNumberIsABadRequest()
        {
            FakeSql.Answer("FW63_LICENZE", new object[] { "R0:Int32", "R1", "R2", "R3:DateTime" });

            Assert.Equal(HttpStatusCode.NotFound, GetById("4711").StatusCode);
            Assert.Equal(HttpStatusCode.NotFound, GetById("4711", "true").StatusCode);
            Assert.Throws<BadRequestException>(() => GetById("LIC-4711"));
        }
    }
}
