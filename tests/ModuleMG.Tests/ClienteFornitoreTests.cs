using System;
using System.Linq;
using ModuleCO.Tests;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.Alyante.MG_TabelleModulo.Contracts.Biz;
using SolraDex.AlyCE.Biz;
using Xunit;

namespace ModuleMG.Tests
{
    /// <summary>
    /// Customers and suppliers (ClienteFornitoreMGBiz on CG44_CLIFOR): read by type, numbered from
    /// the CO numbering when added without a code, their tender codes counted and their preferred
    /// banks described by the queries the DAL sends.
    /// </summary>
    [Collection("Session")]
    public class ClienteFornitoreTests : IDisposable
    {
        private static readonly object[] CliForColumns = { "DittaCg18:Decimal", "TipoCf:Decimal", "CliFor:Decimal", "CodiceCg16:Int32" };

        private readonly CoSession _session;

        public ClienteFornitoreTests()
        {
            _session = MgSession.CliFor(new CoSession()).Open();
        }

        public void Dispose()
        {
            _session.Dispose();
        }

        private static IClienteFornitoreMGBiz Biz()
        {
            return new BizFactory().CreateBiz<IClienteFornitoreMGBiz>();
        }

        [Fact]
        public void ReadClienteAndReadFornitore_ReadTheCodeOfTheCompanyAsCustomerOrSupplier()
        {
            FakeSql.Answer("CG44_CLIFOR", CliForColumns, new object[] { 1m, 0m, 57m, 410 }, new object[] { 1m, 1m, 57m, 411 });
            var biz = (SolraDex.Alyante.Biz.MG_TabelleModulo.ClienteFornitoreMGBiz)Biz();

            Assert.Equal(410, biz.ReadCliente(1, 57).CodiceCg16);
            Assert.Equal(411, biz.ReadFornitore(1, 57).CodiceCg16);
            var reads = FakeSql.CommandsOn("FROM [CG44_CLIFOR]");
            Assert.Equal(new object[] { 0m, 1m }, reads.Select(r => r.Parameters.Cast<System.Data.SqlClient.SqlParameter>().Single(p => p.ParameterName.Contains("CG44_TIPOCF")).Value));
        }

        [Fact]
        public void Read_ByCompanyTypeAndCode_GivesTheContractOfOtherModules_OrNull()
        {
            FakeSql.Answer("CG44_CLIFOR", CliForColumns, new object[] { 1m, 1m, 88m, 412 });
            var biz = (IClienteFornitoreBizContract)new BizFactory().CreateBiz("ClienteFornitoreMGBiz");

            var fornitore = biz.Read(1, 1, 88);

            Assert.Equal(88m, fornitore.CliFor);
            Assert.Equal(1m, fornitore.TipoCf);
            Assert.Null(biz.Read(1, 0, 88));
        }

        [Theory]
        [InlineData(0, 901)]
        [InlineData(1, 902)]
        public void Add_WithoutACode_TakesTheNextNumberOfTheCustomerOrSupplierNumbering(int tipoCf, int numerazione)
        {
            FakeSql.Procedure("SPCO_GETNUMDOC", cmd =>
            {
                cmd.Param("NUMERO_DOCUMENTO").Value = 130m;
                cmd.Param("RETURN_VALUE").Value = 0;
            });
            var biz = Biz();
            var cliFor = biz.CreateEntity();
            cliFor.DittaCg18 = 1;
            cliFor.TipoCf = tipoCf;
            cliFor.CodiceCg16 = 410;

            Assert.True(biz.Publish(cliFor));

            Assert.Equal(130m, cliFor.CliFor);
            Assert.Equal(numerazione, FakeSql.CommandsOn("SPCO_GETNUMDOC").Single().Parameter("TIPO_DOCUMENTO"));
            var insert = FakeSql.CommandsOn("INSERT INTO CG44_CLIFOR").Single();
            Assert.Equal(130m, insert.Parameter("CG44_CLIFOR"));
            Assert.Equal((decimal)tipoCf, insert.Parameter("CG44_TIPOCF"));
            // The classification record is created with the customer and takes its key.
            Assert.Equal(130m, FakeSql.CommandsOn("INSERT INTO MG31_CLIFORCLASS").Single().Parameter("MG31_CLIFOR_CG44"));
        }

        [Fact]
        public void Add_WithACode_KeepsIt()
        {
            var biz = Biz();
            var cliFor = biz.CreateEntity();
            cliFor.DittaCg18 = 1;
            cliFor.CliFor = 77;
            cliFor.CodiceCg16 = 410;

            Assert.True(biz.Publish(cliFor));

            Assert.Empty(FakeSql.CommandsOn("SPCO_GETNUMDOC"));
            Assert.Equal(77m, FakeSql.CommandsOn("INSERT INTO CG44_CLIFOR").Single().Parameter("CG44_CLIFOR"));
        }

        [Fact]
        public void ElaboraAnagraficaCigCup_CountsTheTenderCodesLinkedToTheCustomer()
        {
            FakeSql.Answer("CO1H_CIGCUP", new object[] { "Count:Int32" }, new object[] { 2 });
            var key = new ClienteFornitoreMG.ClienteFornitoreMGKey { DittaCg18 = 1, TipoCf = 0, CliFor = 57 };

            Assert.True(Biz().ElaboraAnagraficaCigCup(key));

            var count = FakeSql.CommandsOn("CO1H_CIGCUP").Single();
            Assert.Equal(new object[] { 1m, 0m, 57m }, new[] { "ditta", "tipocf", "clifor" }.Select(count.Parameter));
            FakeSql.Answer("CO1H_CIGCUP", new object[] { "Count:Int32" }, new object[] { 0 });
            Assert.False(Biz().ElaboraAnagraficaCigCup(key));
        }

        [Fact]
        public void BancaPreferenziale_DescribesThePreferredAccounts_AndAnEmptyInfoWithoutCustomer()
        {
            FakeSql.Answer("MG35_CLIFORCC", new object[] { "MG35_PROGR:Byte", "BANCAPAGPREF" }, new object[] { (byte)2, "(03069) INTESA - (01600) MILANO" });
            var biz = Biz();
            var cliFor = new ClienteFornitoreMG { DittaCg18 = 1, TipoCf = 1, CliFor = 88 };

            var info = biz.GetBancaPreferenzialePagamentiInfo(cliFor);

            Assert.Equal(2, info.ProgR);
            Assert.Equal("(03069) INTESA - (01600) MILANO", info.Descrizione);
            var query = FakeSql.CommandsOn("MG35_FLGPREF = 1").Single();
            Assert.Equal(new object[] { 1m, 1m, 88m }, new[] { "ditta", "tipocf", "clifor" }.Select(query.Parameter));
            Assert.Null(biz.GetBancaPreferenzialeAziendaInfo(null).Descrizione);
            Assert.Single(FakeSql.Executed.Where(c => c.CommandText.Contains("MG35_CLIFORCC") || c.CommandText.Contains("MG2H_CLIFORBANCHEAZ")));
        }

        [Fact]
        public void SearchByAnagrafica_FindsTheCustomerOfARegistryCode_OrNull()
        {
            FakeSql.Answer("CG44_CLIFOR", CliForColumns, new object[] { 1m, 0m, 57m, 410 });

            var cliente = Biz().SearchByAnagrafica(new SearchByAnagraficaParams { CodiceDitta = 1, TipoCF = 0, CodiceAnagrafica = 410 });

            Assert.Equal(57m, cliente.CliFor);
            var search = FakeSql.Sql(FakeSql.CommandsOn("FROM [CG44_CLIFOR]").First());
            Assert.Contains("[CG44_TIPOCF] = @", search);
            Assert.Contains("[CG44_CODICE_CG16] = @", search);
            Assert.Null(Biz().SearchByAnagrafica(new SearchByAnagraficaParams { CodiceDitta = 1, TipoCF = 0, CodiceAnagrafica = 999 }));
        }
    }
}
