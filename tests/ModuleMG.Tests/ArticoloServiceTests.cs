using System;
using System.Data.SqlClient;
using System.Linq;
using ModuleCO.Tests;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.BuiltinStartUp;
using SolraDex.AlyCE.Common.Authentication;
using Wfo.Tests;
using Xunit;

namespace ModuleMG.Tests
{
    /// <summary>
    /// The article service of the UI and the other modules, created by BizFactory on a session
    /// whose warehouse parameters (ParametriMagazzinoAppConfigInfo) and VB6 bridge are loaded. The
    /// COM servers come into the tests' folder only with the parts that create them (137, 078); the
    /// bridge's own ADO connection goes to the TDS fake of SQL Server.
    /// </summary>
    [Collection("Session")]
    public class ArticoloServiceTests : IDisposable
    {
        private const string Component = "MG_TabelleModulo";
        private readonly CoSession _session;
        private readonly FakeSqlServer _comDb = new FakeSqlServer();

        public ArticoloServiceTests()
        {
            _session = new CoSession()
                .Biz("ParametroMagazzinoMGBiz", "ParametroMagazzinoMG", Component)
                .Entity("ParametroMagazzinoMG", "ParametroMagazzinoMGBiz", "MG1A_PARAMMAG", "*DittaCg18:System.Decimal:MG1A_DITTA_CG18")
                .Biz("ConfigArticoloMGBiz", "ConfigArticoloMG", Component)
                .Entity("ConfigArticoloMG", "ConfigArticoloMGBiz", "MG6F_CONFIGART", "*DittaCg18:System.Decimal:MG6F_DITTA_CG18", "*Progr:System.Decimal:MG6F_PROGR")
                .Biz("ConfigVarianteMGBiz", "ConfigVarianteMG", Component)
                .Entity("ConfigVarianteMG", "ConfigVarianteMGBiz", "MG5F_CONFIGVAR", "*DittaCg18:System.Decimal:MG5F_DITTA_CG18", "*Codicevar:System.String:MG5F_CODICEVAR")
                .Open();
            FakeSql.Answer("MG1A_PARAMMAG", new object[] { "DittaCg18:Decimal" }, new object[] { 1m });
            // The VB6 bridge of the session, opened with the application user's password.
            FakeSql.Answer("FW07_PWD", new object[] { "FW07_PWD", "FW07_USERNAME" }, new object[] { "apppwd", "mario" });
            // The bridge opens its own ADO connection on the session's database: here the TDS fake.
            var connection = (IWithConnectionString)ServerSession.Current.ConnectionProvider;
            connection.RealConnectionString = new SqlConnectionStringBuilder(connection.RealConnectionString) { DataSource = "127.0.0.1," + _comDb.Port }.ConnectionString;
            SessionUtils.AddComWrapper();
        }

        public void Dispose()
        {
            _session.Dispose();
            _comDb.Dispose();
        }

        [Fact]
        public void TestLicenzeConfComm_TheLicenceServerRefusesTheConfigurator()
        {
            var service = new BizFactory().CreateService<IArticoloService>();

            Assert.False(service.TestLicenzeConfComm());
        }

        [Fact]
        public void RecuperaRstOpzioni_ReadsTheVariantsOptionsOfTheArticle_ThroughTheSessionsConnection()
        {
            _comDb.Answer("MG5E_OPZIONI", new object[] { "MG5E_OPZIONE", "MG5E_DESCR" }, new object[] { "BLU", "Blu" }, new object[] { "ROS", "Rosso" });
            var service = new BizFactory().CreateService<IArticoloService>();

            var opzioni = service.RecuperaRstOpzioni("A1", "COL", "ROS");

            Assert.Equal(new[] { "BLU Blu", "ROS Rosso" }, opzioni.Select(o => o.MG5E_OPZIONE + " " + o.Descrizione));
            // The article, the session's company and the variant, as parameters.
            Assert.Equal(new object[] { "A1", 1, "COL" }, _comDb.Executed("MG5E_OPZIONI").Single().Parameters.Values);
        }

        [Fact]
        public void ValidateVariantePart_TakesOnlyAnOptionOfTheVariantThatTheArticleUses()
        {
            var service = new BizFactory().CreateService<IArticoloService>();
            var colore = new ConfigVarianteMG { Codicevar = "COL" };

            Assert.False(service.ValidateVariantePart("A1", "VER", "VER", colore));
            _comDb.Answer("MG5E_OPZIONE = @p3", new object[] { "MG5E_OPZIONE", "MG5E_DESCR" }, new object[] { "ROS", "Rosso" });
            Assert.True(service.ValidateVariantePart("A1", "ROS", "ROS", colore));

            Assert.Equal(new object[] { "A1", 1, "COL", "ROS" }, _comDb.Executed("MG5E_OPZIONI").Last().Parameters.Values);
            // Without options there are none to offer.
            Assert.Null(service.RecuperaRstOpzioni("A2", "COL", ""));
        }
    }
}
