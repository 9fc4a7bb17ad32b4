using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using ModuleCO.Tests;
using SolraDex.AlyCE.IoC;
using SolraDex.AlyCE.IoC.Utils;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Shared.IoC;
using Xunit;

namespace ModuleMG.Tests
{
    /// <summary>
    /// The subfamily lookup keeps to the code structure of the warehouse parameters: free
    /// (0), subfamilies of no family; hierarchical, subfamilies of a family.
    /// </summary>
    [Collection("Session")]
    public class LookupTests
    {
        private const string Component = "MG_TabelleModulo";

        static LookupTests()
        {
            Loader.CreateInstance<IIoCRegistration>("SolraDex.FenriVia.MG_TabelleModulo").Register(IoCContainer.Instance);
        }

        [Theory]
        [InlineData(0, "=")]
        [InlineData(1, "!=")]
        public void TheSubfamilyLookup_ComparesTheFamilyWithNoFamily(int struttura, string confronto)
        {
            using (new CoSession()
                .Biz("ParametroMagazzinoMGBiz", "ParametroMagazzinoMG", Component)
                .Entity("ParametroMagazzinoMG", "ParametroMagazzinoMGBiz", "MG1A_PARAMMAG",
                    "*DittaCg18:System.Decimal:MG1A_DITTA_CG18", "IndCodpger:System.Decimal:MG1A_INDCODPGER")
                .Biz("ConfigArticoloMGBiz", "ConfigArticoloMG", Component)
                .Entity("ConfigArticoloMG", "ConfigArticoloMGBiz", "MG6F_CONFIGART", "*DittaCg18:System.Decimal:MG6F_DITTA_CG18", "*Progr:System.Decimal:MG6F_PROGR")
                .Biz("ConfigVarianteMGBiz", "ConfigVarianteMG", Component)
                .Entity("ConfigVarianteMG", "ConfigVarianteMGBiz", "MG5F_CONFIGVAR", "*DittaCg18:System.Decimal:MG5F_DITTA_CG18", "*Codicevar:System.String:MG5F_CODICEVAR")
                .Biz("SottoFamigliaMGBiz", "SottoFamigliaMG", Component)
                .Entity("SottoFamigliaMG", "SottoFamigliaMGBiz", "MG54_SOTTOFAM",
                    "*DittaCg18:System.Decimal:MG54_DITTA_CG18", "*CodFamMg53:System.String:MG54_CODFAM_MG53",
                    "*CodSfam:System.String:MG54_CODSFAM")
                .Open())
            {
                FakeSql.Answer("MG1A_PARAMMAG", new object[] { "DittaCg18:Decimal", "IndCodpger:Decimal" }, new object[] { 1m, (decimal)struttura });
                FakeSql.Answer("MG54_SOTTOFAM", new object[] { "SottoFamigliaMG_DittaCg18:Decimal", "SottoFamigliaMG_CodFamMg53", "SottoFamigliaMG_CodSfam" },
                    new object[] { 1m, "", "S1" }, new object[] { 1m, "F1", "S2" });
                FakeSql.Answer("serverproperty", new object[] { "Versione" }, new object[] { "13" });
                var lookup = IoCContainer.Instance.ResolveAll<ILookupManager>().Single(l => l.LookupName == "sottofamigliamg");

                lookup.Lookup(new LookupParams(new Dictionary<string, string>()));

                var select = FakeSql.CommandsOn("FROM [MG54_SOTTOFAM]").First();
                Assert.Contains("[MG54_CODFAM_MG53] " + confronto + " @", FakeSql.Sql(select));
                Assert.Contains(string.Empty, select.Parameters.Cast<SqlParameter>().Select(p => p.Value));
            }
        }
    }
}
