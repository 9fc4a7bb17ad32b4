using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using Newtonsoft.Json.Linq;
using SolraDex.Alyante.FW_TabelleModulo;
using SolraDex.Alyante.Security;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.IoC;
using SolraDex.AlyCE.IoC.Utils;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Managers.Testing;
using SolraDex.AlyCE.Shared.IoC;
using SolraDex.FenriVia.FW_TabelleModulo.Managers;
using ModuleCO.Tests;
using Xunit;

namespace ModuleFW.Tests
{
    /// <summary>
    /// The link with the Polyedro portal: PolyedroService, found by BizFactory through
    /// IPolyedroService, calls the portal's REST services (here an HttpListener on 127.0.0.1) at
    /// the addresses of the service rows of FW90_TPSERVICES, logging in first with the
    /// authentication service's user; the portal operations of the web module's
    /// PolyedroWSFWManager run through it.
    /// </summary>
    [Collection("Session")]
    public class PolyedroTests : IDisposable
    {
        private readonly FakePortal _portal = new FakePortal();
        private readonly CoSession _session;

        static PolyedroTests()
        {
            Loader.CreateInstance<IIoCRegistration>("SolraDex.FenriVia.FW_TabelleModulo").Register(IoCContainer.Instance);
            BaseManagerTests.ConfigureAutoMapper();
        }

        public PolyedroTests()
        {
            _session = new CoSession()
                .PolyedroServices()
                .Open();
        }

        public void Dispose()
        {
            _session.Dispose();
            _portal.Dispose();
        }

        /// <summary>
        /// The published portal: the menu service (1) and the authentication service (4) at the
        /// fake portal, the procedure registered as number procedureId (0: not yet).
        /// </summary>
        private void Services(int procedureId = 0)
        {
            var password = new PasswordStorage().XOREncrypt("secret");
            FakeSql.Answer("FW90_TPSERVICES", FwSession.ServiceColumns,
                new object[] { (short)1, "Sincronizzazione menu applicativo", _portal.Url("/wsme/pw"), "admin", password, "SQLSRV01", "ALYANTE", "10.0.0.5", "AMMINISTRAZIONE", "Alyante", "GE", procedureId, (byte)1, (byte)1 },
                new object[] { (short)4, "Servizio autenticazione", _portal.Url("/wsme/admin"), "admin", password, "SQLSRV01", "ALYANTE", "10.0.0.5", "AMMINISTRAZIONE", "Alyante", "GE", procedureId, (byte)1, (byte)1 });
        }

        /// <summary>Company 1, joined to the portal company idPolyedro (null: not joined).</summary>
        private static void Company(int? idPolyedro)
        {
            FakeSql.Answer("CG18_ANADITTABASE", new object[] { "CG18_IDPOLYEDRO:Int32", "CG18_DITTA:Int32" }, new object[] { idPolyedro, 1 });
        }

        private static PolyedroWSFWManager Manager()
        {
            return Assert.IsType<PolyedroWSFWManager>(IoCContainer.Instance.Resolve<IManager>("polyedroservice"));
        }

        private sealed class Configuration : IGEConfigurationService
        {
            public GEConfiguration ReadConfiguration()
            {
                return new GEConfiguration { AppVersion = "2024.1", DirectoryDestination = "C:\\ALYANTE" };
            }
        }

        [Fact]
        public void PublishProcedure_RegistersTheProcedureWithItsMenuAndKeepsItsNumber()
        {
            Services();
            _portal.Answer("get_ver", "[{\"application\":\"main\",\"version\":20240301},{\"application\":\"bugfix\",\"version\":3}]");
            _portal.Answer("registra_procedura", "{\"errcod\":\"ok\",\"retcod\":0,\"bp090_id\":77}");
            FakeSql.Answer("FW50_MODMENU", new object[] { "FW50_IDVOCETS:Int32", "FW50_NOME", "FW50_DESCR" },
                new object[] { 101, "CGUO_PRIMANOTA.CLSCG_PRIMANOTA", "Prima nota" }, new object[] { 102, "MGUO_ARTICOLI.CLSMG_ARTICOLI", "Articoli" });
            var service = new BizFactory().CreateService<IPolyedroService>();
            service.With(new Configuration());

            Assert.True(service.PublishProcedure("it"));

            // Logged in with the decrypted password of the authentication service, then called with its token.
            var login = _portal.CallsTo("/wsme/admin/auth/login").First();
            Assert.Equal("admin", login.Query["username"]);
            Assert.Equal("secret", login.Query["password"]);
            Assert.Equal("TOKEN-1", _portal.CallsTo("/wsme/admin/get_ver").Single().Token);
            var publish = _portal.CallsTo("/wsme/pw/registra_procedura").Single();
            Assert.Equal("POST", publish.Method);
            Assert.Equal("TOKEN-1", publish.Token);
            var body = JObject.Parse(publish.Body);
            Assert.Equal("ALYANTE", (string)body["dbname"]);
            Assert.Equal("2024.1", (string)body["versione"]);
            Assert.Equal("10.0.0.5", (string)body["ip_server"]);
            Assert.Equal("AMMINISTRAZIONE", (string)body["gruppo"]);
            Assert.Equal("rdp", (string)body["mod"]);
            Assert.Equal(_portal.Url("/wsme/admin"), (string)body["url_auth"]);
            Assert.Equal("<menu lang=\"it\"><voce id=\"101\" nome=\"CGUO_PRIMANOTA.CLSCG_PRIMANOTA\" descr=\"Prima nota\" /><voce id=\"102\" nome=\"MGUO_ARTICOLI.CLSMG_ARTICOLI\" descr=\"Articoli\" /></menu>", (string)body["menu"]);
            // The portal's number of the procedure is kept in the service rows.
            Assert.Equal(77, FakeSql.CommandsOn("UPDATE FW90_TPSERVICES SET FW90_IDPROCEDURATP").Single().Parameter("IDPROC"));
        }

        [Fact]
        public void PublishProcedure_PortalWithoutMainVersion_PublishesNothing()
        {
            Services();
            _portal.Answer("get_ver", "[{\"application\":\"bugfix\",\"version\":3}]");
            var service = new BizFactory().CreateService<IPolyedroService>();
            service.With(new Configuration());

            Assert.Equal(PolyedroVersionCheckResult.INVALID_VERSION, service.PolyedroVersionCheck());
            Assert.False(service.PublishProcedure("it"));

            Assert.Empty(_portal.CallsTo("registra_procedura"));
            Assert.Contains(FrameworkServices.Session.MessageBag.TakeMessages(), m => m.Code == (long)SolraDex.Alyante.FW_TabelleModulo.Messages.FW_TabelleModulo_MessageCodes.ErrorPublishingOnPolyedro);
        }

        [Fact]
        public void PublishProcedure_WithoutTheSetupIni_FailsOnTheApplicationVersion()
        {
            Services();
            _portal.Answer("get_ver", "[{\"application\":\"main\",\"version\":20240301}]");

            // The version of the application comes from landatia.ini beside the programs.
            var error = Assert.Throws<System.IO.FileNotFoundException>(() => Manager().PublishProcedure(new PublishMenuParams(new Dictionary<string, string>())));

            Assert.Contains("landatia.ini", error.Message);
            Assert.Empty(_portal.CallsTo("registra_procedura"));
        }

        [Fact]
        public void VersionCheck_PortalRefusingTheLogin_IsACallError()
        {
            Services();
            _portal.Answer("auth/login", "{\"faultcode\":\"401\",\"faultstring\":\"utente non valido\"}", 401);

            var result = new BizFactory().CreateService<IPolyedroService>().PolyedroVersionCheck();

            Assert.Equal(PolyedroVersionCheckResult.WS_CALL_ERROR, result);
            Assert.Empty(_portal.CallsTo("get_ver"));
        }

        [Fact]
        public void PublishProcedure_WithoutConfiguration_AnswersBadRequestWithTheMessage()
        {
            FakeSql.Answer("FW90_TPSERVICES", FwSession.ServiceColumns);

            var result = Manager().PublishProcedure(new PublishMenuParams(new Dictionary<string, string>()));

            Assert.Equal(HttpStatusCode.BadRequest, result.StatusCode);
            Assert.Empty(_portal.CallsTo("auth/login"));
        }

        [Fact]
        public void GetPortalCompanies_ReadsThePageOfEnabledCompanies()
        {
            Services(77);
            _portal.Answer("api/get_portal_companies", "{\"status\":0,\"count_recs\":2,\"total_recs\":2,\"page\":1,\"page_len\":50,\"recs\":["
                + "{\"items\":[{\"k\":\"codice\",\"v\":\"1\"},{\"k\":\"id\",\"v\":\"4711\"},{\"k\":\"ragione_sociale\",\"v\":\"AZIENDA UNO SRL\"}]},"
                + "{\"items\":[{\"k\":\"codice\",\"v\":\"2\"},{\"k\":\"id\",\"v\":\"4712\"},{\"k\":\"ragione_sociale\",\"v\":\"AZIENDA DUE SPA\"}]}]}");

            var result = Manager().GetPortalCompanies(50, 1, false);

            Assert.Equal(HttpStatusCode.OK, result.StatusCode);
            Assert.Equal(2, result.PolyedroCompanyResult.TotalCount);
            Assert.Equal(50, result.PolyedroCompanyResult.PageSize);
            var second = result.PolyedroCompanyResult.Companies[1];
            Assert.Equal(2, second.CompanyCode);
            Assert.Equal(4712, second.CompanyId);
            Assert.Equal("AZIENDA DUE SPA", second.CompanyName);
            var call = _portal.CallsTo("/wsme/admin/api/get_portal_companies").Single();
            Assert.Equal("50", call.Query["page_len"]);
            Assert.Equal("1", call.Query["page"]);
            Assert.Equal("true", call.Query["enabled"]);
        }

        [Fact]
        public void GetPortalCompanies_RefusedByThePortal_AnswersBadRequest()
        {
            Services(77);
            _portal.Answer("api/get_portal_companies", "{\"status\":12,\"messages\":[{\"msg\":\"token scaduto\"}]}");

            var result = Manager().GetPortalCompanies(1000, 1, true);

            Assert.Equal(HttpStatusCode.BadRequest, result.StatusCode);
            Assert.Null(result.PolyedroCompanyResult);
            Assert.Null(_portal.CallsTo("api/get_portal_companies").Single().Query["enabled"]);
        }

        [Fact]
        public void JoinCompanies_JoinsTheProcedureAndKeepsThePortalIdOnTheCompany()
        {
            Services(77);
            Company(null);
            _portal.Answer("api/join_proc_to_company", "{\"status\":0}");

            var result = Manager().JoinCompanies(new JoinConfigurationDTO { AlyanteCompanyID = 1, PolyedroCompanyID = 4711 });

            Assert.Equal(HttpStatusCode.OK, result.StatusCode);
            var join = _portal.CallsTo("/wsme/admin/api/join_proc_to_company").Single();
            Assert.Equal("POST", join.Method);
            Assert.Equal("4711", join.Query["id_company"]);
            Assert.Equal("77", join.Query["id_proc"]);
            var update = FakeSql.CommandsOn("UPDATE CG18_ANADITTABASE SET CG18_IDPOLYEDRO").Single();
            Assert.Equal(4711, update.Parameter("IDPOLYEDRO"));
            Assert.Equal(1, update.Parameter("DITTA"));
        }

        [Fact]
        public void UnjoinCompanies_UnjoinsThePortalCompanyOfTheCompanyAndClearsIt()
        {
            Services(77);
            Company(4711);
            _portal.Answer("api/unjoin_proc_to_company", "{\"status\":0}");

            var result = Manager().UnjoinCompanies(new UnjoinConfigurationDTO { AlyanteCompanyID = 1 });

            Assert.Equal(HttpStatusCode.OK, result.StatusCode);
            Assert.Equal("4711", _portal.CallsTo("api/unjoin_proc_to_company").Single().Query["id_company"]);
            Assert.Equal(DBNull.Value, FakeSql.CommandsOn("UPDATE CG18_ANADITTABASE SET CG18_IDPOLYEDRO").Single().Parameter("IDPOLYEDRO"));
        }

        [Fact]
        public void JoinCompanies_ProcedureNeverPublished_CallsNoPortal()
        {
            Services(0);
            Company(null);

            var result = Manager().JoinCompanies(new JoinConfigurationDTO { AlyanteCompanyID = 1, PolyedroCompanyID = 4711 });

            Assert.Equal(HttpStatusCode.BadRequest, result.StatusCode);
            Assert.Empty(_portal.CallsTo("join_proc_to_company"));
        }
    }
}
