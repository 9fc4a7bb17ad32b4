using System;
using System.Linq;
using System.Net;
using SolraDex.Alyante.FW_TabelleModulo;
using SolraDex.Alyante.Security;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.IoC;
using SolraDex.AlyCE.IoC.Utils;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Managers.Testing;
using SolraDex.FenriVia.FW_TabelleModulo.DTO;
using SolraDex.AlyCE.Shared.IoC;
using SolraDex.FenriVia.FW_TabelleModulo.Managers;
using ModuleCO.Tests;
using Xunit;

namespace ModuleFW.Tests
{
    /// <summary>
    /// The portal's base configuration (get_base_configuration / publish_base_configuration):
    /// PolyedroWSFWBiz reads it from the menu (1) and authentication (4) service rows of
    /// FW90_TPSERVICES and publishes it to all six service rows, each at its own path.
    /// </summary>
    [Collection("Session")]
    public class BaseConfigurationTests : IDisposable
    {
        private readonly CoSession _session;

        static BaseConfigurationTests()
        {
            Loader.CreateInstance<IIoCRegistration>("SolraDex.FenriVia.FW_TabelleModulo").Register(IoCContainer.Instance);
            BaseManagerTests.ConfigureAutoMapper();
        }

        public BaseConfigurationTests()
        {
            _session = new CoSession()
                .PolyedroServices()
                .Open();
            FwSession.PolyedroServiceRange();
        }

        public void Dispose()
        {
            _session.Dispose();
        }

        private static PolyedroWSFWManager Manager()
        {
            return Assert.IsType<PolyedroWSFWManager>(IoCContainer.Instance.Resolve<IManager>("polyedroservice"));
        }

        /// <summary>A written value: an UPDATE names it after the property, an INSERT after the column.</summary>
        private static object Value(FakeCommand command, string property)
        {
            return command.Param(property) != null ? command.Parameter(property) : command.Parameter("FW90_" + property.ToUpperInvariant());
        }

        private static void Services(string menuUrl)
        {
            var password = new PasswordStorage().XOREncrypt("secret");
            FakeSql.Answer("FW90_TPSERVICES", FwSession.ServiceColumns,
                new object[] { (short)1, "Sincronizzazione menu applicativo", menuUrl, null, null, "SQLSRV01", "ALYANTE", "10.0.0.5", "AMMINISTRAZIONE", "Alyante", "GE", 77, (byte)1, (byte)1 },
                new object[] { (short)4, "Servizio autenticazione", "http://127.0.0.1:8443/wsme/admin", "admin", password, null, null, null, null, null, "GE", 77, (byte)1, (byte)1 });
        }

        [Fact]
        public void GetBaseConfiguration_ReadsTheServiceRows_WithoutThePassword()
        {
            Services("http://127.0.0.1:8443/wsme/pw");

            var result = Manager().GetBaseConfiguration();

            Assert.Equal(HttpStatusCode.OK, result.StatusCode);
            var dto = result.DTO;
            Assert.Equal("http://127.0.0.1", dto.BaseUrl);
            Assert.Equal(8443, dto.Port);
            Assert.Equal("10.0.0.5", dto.DispatcherAddress);
            Assert.Equal("SQLSRV01", dto.Server);
            Assert.Equal("ALYANTE", dto.Database);
            Assert.Equal("admin", dto.Username);
            Assert.Equal(string.Empty, dto.Password);
            Assert.Equal("AMMINISTRAZIONE", dto.Grouping);
            Assert.Equal("Alyante", dto.MenuEntry);
            Assert.Equal(77, dto.ProcedureId);
        }

        [Fact]
        public void GetById_MapsTheServiceRowToItsDTO_WithThePasswordsBlanked()
        {
            Services("http://127.0.0.1:8443/wsme/pw");
            var manager = Manager();
            manager.Initialize(RequestContext.GetById);

            var result = manager.GetById(new GetByIdParams("4", null));

            var dto = Assert.IsType<PolyedroWSFWDTO>(result.DTO);
            Assert.Equal(4, dto.Idservizio);
            Assert.Equal("http://127.0.0.1:8443/wsme/admin", dto.Url);
            Assert.Equal("admin", dto.AuthUser);
            Assert.Equal(string.Empty, dto.AuthPassword);
            Assert.Equal(string.Empty, dto.Password);
            Assert.Equal(77, dto.IdProcedura);
        }

        [Fact]
        public void ReadBaseConfiguration_BareHostName_IsAnHttpHostOnPort80()
        {
            Services("polyedro");

            var config = new BizFactory().CreateBiz<IPolyedroWSFWBiz>().ReadBaseConfiguration();

            Assert.Equal("http://polyedro", config.BaseUrl);
            Assert.Equal(80, config.Port);
        }

        [Fact]
        public void GetBaseConfiguration_WithoutTheAuthenticationService_IsNotFound()
        {
            FakeSql.Answer("FW90_TPSERVICES", FwSession.ServiceColumns,
                new object[] { (short)1, "Sincronizzazione menu applicativo", "http://127.0.0.1:8443/wsme/pw", null, null, null, null, null, null, null, "GE", 77, (byte)1, (byte)1 });

            Assert.Equal(HttpStatusCode.NotFound, Manager().GetBaseConfiguration().StatusCode);
        }

        [Fact]
        public void PublishBaseConfiguration_WritesTheSixServices_KeepingTheStoredPassword()
        {
            Services("http://127.0.0.1:8443/wsme/pw");
            var dto = new PolyedroConfigurationDTO
            {
                BaseUrl = "https://127.0.0.1/portale", Port = 9443, DispatcherAddress = "10.0.0.6", Server = "SQLSRV02", Database = "ALYANTE2",
                Username = "admin2", Password = "", Grouping = "VENDITE", MenuEntry = "Alyante 2", ProcedureId = 77,
            };

            var result = Manager().PublishBaseConfiguration(dto);

            Assert.Equal(HttpStatusCode.OK, result.StatusCode);
            // Services 1 and 4 exist and are updated; the other four are created.
            var updates = FakeSql.CommandsOn("UPDATE FW90_TPSERVICES");
            var inserts = FakeSql.CommandsOn("INSERT INTO FW90_TPSERVICES");
            Assert.Equal(2, updates.Count);
            Assert.Equal(4, inserts.Count);
            var urls = updates.Concat(inserts).Select(c => (string)Value(c, "Url")).OrderBy(u => u, StringComparer.Ordinal).ToArray();
            Assert.Equal(new[]
            {
                "https://127.0.0.1:9443/ws/notifiche", "https://127.0.0.1:9443/wsme/admin", "https://127.0.0.1:9443/wsme/pw",
                "https://127.0.0.1:9443/wsme/rs", "https://127.0.0.1:9443/wsme/smartapp", "https://127.0.0.1:9443/wsme/wfo"
            }, urls);
            Assert.All(updates.Concat(inserts), c =>
            {
                Assert.Equal("admin2", Value(c, "Userauth"));
                Assert.Equal("secret", new PasswordStorage().XORDecrypt((string)Value(c, "Pwdauth")));
                Assert.Equal("VENDITE", Value(c, "Raggruppamento"));
            });
            Assert.Equal("Servizio Report Server", Value(inserts.Single(c => ((string)Value(c, "Url")).EndsWith("/wsme/rs")), "Descrizione"));
        }
    }
}
