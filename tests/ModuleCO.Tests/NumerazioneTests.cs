using System;
using System.Data;
using System.Linq;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Dal.Exceptions;
using Xunit;

namespace ModuleCO.Tests
{
    /// <summary>
    /// Document numbering: NumerazioneCOBiz asks SPCO_GETNUMDOC for the next number of the
    /// current company until the number is free among its customers (901) or suppliers (902).
    /// </summary>
    [Collection("Session")]
    public class NumerazioneTests : IDisposable
    {
        private readonly CoSession _session;

        public NumerazioneTests()
        {
            _session = new CoSession()
                .Biz("NumerazioneCOBiz", "NumerazioneCO", "CO_TabelleModulo")
                .Entity("NumerazioneCO", "NumerazioneCOBiz", "CG70_NUMERDOC",
                    "*DittaCg18:System.Decimal:CG70_DITTA_CG18", "*Anno:System.Decimal:CG70_ANNO",
                    "*SezCg68:System.String:CG70_SEZ_CG68", "*Tipodocint:System.Decimal:CG70_TIPODOCINT",
                    "Ultnumdoc:System.Decimal:CG70_ULTNUMDOC")
                .Open();
        }

        public void Dispose()
        {
            _session.Dispose();
        }

        private static void NumbersFrom(decimal first)
        {
            var next = first;
            FakeSql.Procedure("SPCO_GETNUMDOC", cmd =>
            {
                cmd.Param("NUMERO_DOCUMENTO").Value = next++;
                cmd.Param("RETURN_VALUE").Value = 0;
            });
        }

        [Fact]
        public void SaveAndGetNextAvailableNumber_SkipsTheNumbersOfExistingCustomers()
        {
            NumbersFrom(120);
            FakeSql.Answer("CG44_CLIFOR", new object[] { "ditta:Decimal", "clifor:Decimal", "tipocf:Int32" },
                new object[] { 1m, 120m, 0 }, new object[] { 1m, 121m, 0 }, new object[] { 1m, 122m, 1 });
            var biz = new BizFactory().CreateBiz<INumerazioneCOBiz>();

            var numero = biz.SaveAndGetNextAvailableNumber(new SaveAndGetNextAvailableNumberParams(901, 2024, "A", new DateTime(2024, 3, 1)));

            // 120 and 121 are customers of company 1; 122 is only a supplier.
            Assert.Equal(122m, numero);
            var calls = FakeSql.CommandsOn("SPCO_GETNUMDOC");
            Assert.Equal(3, calls.Count);
            Assert.All(calls, c => Assert.Equal(1, c.Parameter("DITTA")));
            Assert.Equal(2024m, calls[0].Parameter("ANNO"));
            Assert.Equal("A", calls[0].Parameter("SEZIONALE"));
            Assert.Equal(901, calls[0].Parameter("TIPO_DOCUMENTO"));
            Assert.Equal(ParameterDirection.Output, calls[0].Param("NUMERO_DOCUMENTO").Direction);
            var checks = FakeSql.CommandsOn("FROM CG44_CLIFOR");
            Assert.Equal(new object[] { 120m, 121m, 122m }, checks.Select(c => c.Parameter("clifor")));
            Assert.All(checks, c => Assert.Equal(0, c.Parameter("tipocf")));
        }

        [Fact]
        public void SaveAndGetNextAvailableNumber_ForSuppliers_ChecksTheSupplierRows()
        {
            NumbersFrom(122);
            FakeSql.Answer("CG44_CLIFOR", new object[] { "ditta:Decimal", "clifor:Decimal", "tipocf:Int32" }, new object[] { 1m, 122m, 1 });

            var numero = new BizFactory().CreateBiz<INumerazioneCOBiz>()
                .SaveAndGetNextAvailableNumber(new SaveAndGetNextAvailableNumberParams(902, 2024, "A", DateTime.Today));

            Assert.Equal(123m, numero);
            Assert.All(FakeSql.CommandsOn("FROM CG44_CLIFOR"), c => Assert.Equal(1, c.Parameter("tipocf")));
        }

        [Fact]
        public void SaveAndGetNextAvailableNumber_ProcedureError_Throws()
        {
            FakeSql.Procedure("SPCO_GETNUMDOC", cmd => cmd.Param("RETURN_VALUE").Value = 1);

            Assert.Throws<DalException>(() => new BizFactory().CreateBiz<INumerazioneCOBiz>()
                .SaveAndGetNextAvailableNumber(new SaveAndGetNextAvailableNumberParams(901, 2024, "A", DateTime.Today)));
        }

        [Fact]
        public void SaveAndGetNextAvailableNumber_OtherNumberingType_IsNotHandled()
        {
            NumbersFrom(1);

            Assert.Throws<NotImplementedException>(() => new BizFactory().CreateBiz<INumerazioneCOBiz>()
                .SaveAndGetNextAvailableNumber(new SaveAndGetNextAvailableNumberParams(5, 2024, "A", DateTime.Today)));
        }
    }
}
