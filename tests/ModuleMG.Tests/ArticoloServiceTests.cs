using System;
using ModuleCO.Tests;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.BuiltinStartUp;
using Xunit;

namespace ModuleMG.Tests
{
    /// <summary>
    /// The article service of the UI and the other modules, created by BizFactory on a session
    /// whose warehouse parameters (ParametriMagazzinoAppConfigInfo) and VB6 bridge are loaded.
    /// </summary>
    [Collection("Session")]
    public class ArticoloServiceTests : IDisposable
    {
        private const string Component = "MG_TabelleModulo";
        private readonly CoSession _session;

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
            SessionUtils.AddComWrapper();
        }

        public void Dispose()
        {
            _session.Dispose();
        }

        [Fact]
        public void TestLicenzeConfComm_TheLicenceServerRefusesTheConfigurator()
        {
            var service = new BizFactory().CreateService<IArticoloService>();

            Assert.False(service.TestLicenzeConfComm());
        }
    }
}
