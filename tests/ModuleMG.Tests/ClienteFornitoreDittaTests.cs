using System;
using ModuleCO.Tests;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.Alyante.MG_TabelleModulo.Contracts.Biz;
using SolraDex.AlyCE.Biz;
using Xunit;

namespace ModuleMG.Tests
{
    /// <summary>A registry code linked as customer in more than one company.</summary>
    [Collection("Session")]
    public class ClienteFornitoreDittaTests : IDisposable
    {
        private readonly CoSession _session = MgSession.CliFor(new CoSession()).Open();

        public void Dispose()
        {
            _session.Dispose();
        }

        [Fact]
        public void SearchByAnagrafica_FindsTheCustomerOfTheCompanyAsked()
        {
            FakeSql.Answer("CG44_CLIFOR", new object[] { "DittaCg18:Decimal", "TipoCf:Decimal", "CliFor:Decimal", "CodiceCg16:Int32" },
                new object[] { 1m, 0m, 57m, 410 }, new object[] { 2m, 0m, 88m, 410 });

            var cliente = new BizFactory().CreateBiz<IClienteFornitoreMGBiz>()
                .SearchByAnagrafica(new SearchByAnagraficaParams { CodiceDitta = 2, TipoCF = 0, CodiceAnagrafica = 410 });

            Assert.Equal(2m, cliente.DittaCg18);
            Assert.Equal(88m, cliente.CliFor);
        }
    }
}
