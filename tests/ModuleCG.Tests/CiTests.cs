using System;
using System.Data.SqlClient;
using System.Linq;
using ModuleCO.Tests;
using SolraDex.Alyante.CI_TabelleModulo;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Shared.Contracts.Biz;
using Xunit;

namespace ModuleCG.Tests
{
    /// <summary>
    /// The analytic accounting tables of CI_TabelleModulo through the CI biz and the DAL (the SQL
    /// Server provider answered in memory): the account checks of a posting reason, the decoding of
    /// an analytic account and the level configurations of a group.
    /// </summary>
    [Collection("Session")]
    public class CiTests : IDisposable
    {
        private readonly CoSession _session;

        public CiTests()
        {
            _session = new CoSession()
                .Biz("CausaleCIBiz", "CausaleCI", "CI_TabelleModulo")
                .Entity("CausaleCI", "CausaleCIBiz", "CI03_CAUSALI", "*CodCaus:System.String:CI03_CODCAUS", "Descr:System.String:CI03_DESCR")
                .Entity("ControlloContoCI", "CausaleCIBiz", "CI11_CONTROLLOCONTI",
                    "*CodCausCi03:System.String:CI11_CODCAUS_CI03", "*Segno:System.Decimal:CI11_SEGNO", "FlgCdc:System.Decimal:CI11_FLGCDC")
                .Children("CausaleCI", "ControlloContiCollegati", "ControlloContoCI", "CodCaus=CodCausCi03")
                .Biz("GruppoContoAnaliticoCIBiz", "GruppoContoAnaliticoCI", "CI_TabelleModulo")
                .Entity("GruppoContoAnaliticoCI", "GruppoContoAnaliticoCIBiz", "PC01_DESCRPDC",
                    "*Codice:System.Decimal:PC01_CODICE", "Descr:System.String:PC01_DESCR", "Totlivelli:System.Decimal:PC01_TOTLIVELLI")
                .Entity("ConfigContoAnaliticoCI", "GruppoContoAnaliticoCIBiz", "PC02_CONFIGPDC",
                    "*CodicePc01:System.Decimal:PC02_CODICE_PC01", "*Prog:System.Decimal:PC02_PROG", "Dimensione:System.Decimal:PC02_DIMENSIONE")
                .Children("GruppoContoAnaliticoCI", "Configurazioni", "ConfigContoAnaliticoCI", "Codice=CodicePc01")
                .Biz("ContoAnaliticoCIBiz", "ContoAnaliticoCI", "CI_TabelleModulo")
                .Entity("ContoAnaliticoCI", "ContoAnaliticoCIBiz", "PC03_ANAGPDC",
                    "*CodicePc01:System.Decimal:PC03_CODICE_PC01", "*Conto:System.String:PC03_CONTO", "Descr:System.String:PC03_DESCR")
                .Open();
        }

        public void Dispose()
        {
            _session.Dispose();
        }

        [Fact]
        public void ReadControlloConto_GivesTheCheckOfTheSignOfThePostingReason()
        {
            FakeSql.Answer("CI03_CAUSALI", new object[] { "CodCaus", "Descr" }, new object[] { "CA1", "COSTI DIRETTI" });
            FakeSql.Answer("CI11_CONTROLLOCONTI", new object[] { "CodCausCi03", "Segno:Decimal", "FlgCdc:Decimal" },
                new object[] { "CA1", 1m, 1m }, new object[] { "CA1", -1m, 0m });
            var biz = (ICausaleBizContract)new BizFactory().CreateBiz("CausaleCIBiz");

            var avere = biz.ReadControlloConto("CA1", -1m);

            Assert.Equal(-1m, ((ControlloContoCI)avere).Segno);
            Assert.Equal(0m, ((ControlloContoCI)avere).FlgCdc);
            Assert.Equal("CA1", FakeSql.CommandsOn("FROM [CI03_CAUSALI]").First().Parameters.Cast<SqlParameter>().Single().Value);
            // No check of that sign, or no such reason.
            Assert.Null(biz.ReadControlloConto("CA1", 2m));
            Assert.Null(biz.ReadControlloConto("XX9", 1m));
        }

        [Fact]
        public void Decode_FindsTheAccountOfTheChartByItsCode()
        {
            FakeSql.Answer("PC03_ANAGPDC", new object[] { "CodicePc01:Decimal", "Conto", "Descr" },
                new object[] { 1m, "100.10", "MATERIE PRIME" }, new object[] { 2m, "100.10", "ALTRO PIANO" });
            var biz = new BizFactory().CreateBiz<IContoAnaliticoCIBiz>();

            var conto = (ContoAnaliticoCI)biz.Decode(2m, "100.10", null);

            Assert.Equal("ALTRO PIANO", conto.Descr);
            var values = FakeSql.CommandsOn("FROM [PC03_ANAGPDC]").Single().Parameters.Cast<SqlParameter>().Select(p => Convert.ToString(p.Value));
            Assert.Equal(new[] { "100.10", "2" }, values.OrderBy(v => v));
            Assert.Null(biz.Decode(3m, "100.10", null));
        }

        [Fact]
        public void GruppoContoAnalitico_IsReadOnlyWhenItHasAConfigurationForEachLevel()
        {
            FakeSql.Answer("PC01_DESCRPDC", new object[] { "Codice:Decimal", "Descr", "Totlivelli:Decimal" },
                new object[] { 1m, "PIANO INDUSTRIALE", 2m }, new object[] { 2m, "PIANO INCOMPLETO", 3m });
            FakeSql.Answer("PC02_CONFIGPDC", new object[] { "CodicePc01:Decimal", "Prog:Decimal", "Dimensione:Decimal" },
                new object[] { 1m, 1m, 3m }, new object[] { 1m, 2m, 2m }, new object[] { 2m, 1m, 3m }, new object[] { 2m, 2m, 2m });
            var biz = (IGruppoContoAnaliticoBizContract)new BizFactory().CreateBiz("GruppoContoAnaliticoCIBiz");

            var gruppo = (GruppoContoAnaliticoCI)biz.Read(1m);

            Assert.Equal("PIANO INDUSTRIALE", gruppo.Descr);
            Assert.Equal(2, gruppo.Configurazioni.Count);
            // Three levels and two configurations.
            var error = Assert.Throws<InvalidOperationException>(() => biz.Read(2m));
            Assert.Contains("'TotLivelli' 3", error.Message);
            Assert.Null(biz.Read(9m));
        }

        [Fact]
        public void CausaleCI_Descr_IsAlsoTheItalianDescriptionOfTheReason()
        {
            var causale = new CausaleCI { CodCaus = "CA1", Idprov = 12m };

            causale.Descr = "COSTI DIRETTI";

            var descrizione = causale.DescrizioniLingua.Single();
            Assert.Equal("COSTI DIRETTI", descrizione.Descrizione);
            Assert.Equal("ITA", descrizione.LinguaCO.CodLingua);
            Assert.Equal(12m, descrizione.Idprov);
        }
    }
}
