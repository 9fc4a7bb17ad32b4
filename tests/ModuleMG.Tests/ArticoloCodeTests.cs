using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using ModuleCO.Tests;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.BuiltinStartUp;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using Wfo.Tests;
using Xunit;

namespace ModuleMG.Tests
{
    /// <summary>The article service's next value of a coded part of an article code.</summary>
    [Collection("Session")]
    public class ArticoloCodeTests : IDisposable
    {
        private const string Component = "MG_TabelleModulo";
        private readonly CoSession _session;
        private readonly FakeSqlServer _comDb = new FakeSqlServer();

        public ArticoloCodeTests()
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
            FakeSql.Answer("FW07_PWD", new object[] { "FW07_PWD", "FW07_USERNAME" }, new object[] { "apppwd", "mario" });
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
        public void GetDefaultValue_OfALibraryPart_AfterTheHighestValue_KeepsThePartsSize()
        {
            // The highest article code of prefix "ABC" ends with 09: the next one is 10.
            FakeSql.Answer("MG66_ANAGRART", new object[] { "MG66_CODART" }, new object[] { "ABC09" });
            var prefisso = new ConfigArticoloMG { ProgR = 1, Size = 3, Value = "ABC" };
            var indice = new ConfigArticoloMG { ProgR = 2, Size = 2, IndCodifica = (decimal)TrattamentoConfigurazione.LibraryAuto };
            var service = new BizFactory().CreateService<IArticoloService>();

            Assert.Equal("10", service.GetDefaultValue(new List<IConfigArticoloContract> { prefisso, indice }, 1));
        }
    }
}
