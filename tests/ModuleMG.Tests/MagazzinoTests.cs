using System;
using System.Data;
using System.Linq;
using ModuleCO.Tests;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using Xunit;

namespace ModuleMG.Tests
{
    /// <summary>
    /// The warehouse jobs that run on SQL Server's stored procedures (stock and price
    /// recalculation, counterpart account), the warehouse parameters of the company, the default
    /// article coding and the licence of the commercial configurator.
    /// </summary>
    [Collection("Session")]
    public class MagazzinoTests : IDisposable
    {
        private const string Component = "MG_TabelleModulo";
        private readonly CoSession _session;

        public MagazzinoTests()
        {
            _session = new CoSession()
                .Biz("GiacenzaMGBiz", "GiacenzaMG", Component)
                .Entity("GiacenzaMG", "GiacenzaMGBiz", "MG_GIACENZE", "*Indice:System.Int32:INDICE")
                .Biz("RicalcoloPrezziMGBiz", "RicalcoloPrezziMG", Component)
                .Entity("RicalcoloPrezziMG", "RicalcoloPrezziMGBiz", "MG_PREZZI", "*TipoListinoElaborato:System.Decimal:TIPO_LISTINO")
                .Biz("ContropartitaMGBiz", "ContropartitaMG", Component)
                .Entity("ContropartitaMG", "ContropartitaMGBiz", "MG_CONTROPARTITE", "*DittaCg18:System.Decimal:DITTA", "*Codice:System.String:CODICE")
                .Biz("ParametroMagazzinoMGBiz", "ParametroMagazzinoMG", Component)
                .Entity("ParametroMagazzinoMG", "ParametroMagazzinoMGBiz", "MG1A_PARAMMAG", "*DittaCg18:System.Decimal:MG1A_DITTA_CG18")
                .Biz("ConfigArticoloMGBiz", "ConfigArticoloMG", Component)
                .Entity("ConfigArticoloMG", "ConfigArticoloMGBiz", "MG6F_CONFIGART", "*DittaCg18:System.Decimal:MG6F_DITTA_CG18", "*Progr:System.Decimal:MG6F_PROGR")
                .Open();
        }

        public void Dispose()
        {
            _session.Dispose();
        }

        [Fact]
        public void RicalcoloGiacenza_RunsTheStockProcedureForTheCompanyAndDate_AndFailsOnItsErrorCode()
        {
            var returnCode = 0;
            FakeSql.Procedure("SPMG_INTINVDATERANGE", cmd => cmd.Param("RETURN_VALUE").Value = returnCode);
            var biz = new BizFactory().CreateBiz<IGiacenzaMGBiz>();
            var parms = new RicalcoloGiacenzaParams { Ditta = 1, DataElaborazione = new DateTime(2024, 6, 30) };

            Assert.Empty(biz.RicalcoloGiacenza(parms));

            var call = FakeSql.CommandsOn("SPMG_INTINVDATERANGE").Single();
            Assert.Equal(CommandType.StoredProcedure, call.CommandType);
            Assert.Equal(1m, call.Parameter("DITTA"));
            Assert.Equal(new DateTime(2024, 6, 30), call.Parameter("DATA_ELABORAZIONE"));
            Assert.Equal(DBNull.Value, call.Parameter("TIPO_GIACENZA"));
            returnCode = 3;
            Assert.Throws<InvalidOperationException>(() => biz.RicalcoloGiacenza(parms));
            // Without a company nothing is sent.
            Assert.Throws<ArgumentException>(() => biz.RicalcoloGiacenza(new RicalcoloGiacenzaParams { DataElaborazione = DateTime.Today }));
            Assert.Equal(2, FakeSql.CommandsOn("SPMG_INTINVDATERANGE").Count);
        }

        [Fact]
        public void RicalcoloPrezzi_ReadsThePriceAndDiscountsFromTheOutputsOfThePriceProcedure()
        {
            FakeSql.Procedure("SPMG_PRIORPRSC", cmd =>
            {
                cmd.Param("RETURN_VALUE").Value = 0;
                cmd.Param("TIPO_LISTINO_ELABORATO").Value = 2m;
                cmd.Param("PREZZO_LORDO").Value = 12.5m;
                cmd.Param("SCONTO1").Value = 10m;
                cmd.Param("PREZZO_NETTO").Value = 11.25m;
            });
            var biz = new BizFactory().CreateBiz<IRicalcoloPrezziMGBiz>();

            var prezzo = biz.RicalcoloPrezzi(new RicalcoloPrezziParams
            {
                Ditta = 1, DataElaborazione = new DateTime(2024, 6, 30), CodiceArticolo = "ART01", TipoClienteFornitore = 0, CodiceClienteFornitore = 57
            });

            Assert.Equal(12.5m, prezzo.PrezzoLordo);
            Assert.Equal(10m, prezzo.Sconto1);
            Assert.Equal(11.25m, prezzo.PrezzoNetto);
            var call = FakeSql.CommandsOn("SPMG_PRIORPRSC").Single();
            Assert.Equal("ART01", call.Parameter("CODICE_ARTICOLO"));
            Assert.Equal(57m, call.Parameter("CODICE_CLIENTE_FORNITORE"));
            Assert.Equal(DBNull.Value, call.Parameter("VARIANTE_ARTICOLO"));
            Assert.Equal(ParameterDirection.Output, call.Param("PREZZO_LORDO").Direction);
        }

        [Fact]
        public void DeterminaContropartita_AsksTheCounterpartProcedureOfTheSessionCompany()
        {
            FakeSql.Procedure("SPMG_CONTROPARTITE", cmd => cmd.Param("RETURN_VALUE").Value = 0);
            var biz = new BizFactory().CreateBiz<IContropartitaMGBiz>();
            var config = new DeterminaContropartitaConfig { CausaleP = "VEN" };

            // The procedure answers no row: no counterpart account.
            Assert.Equal(string.Empty, biz.DeterminaContropartita(config));

            var call = FakeSql.CommandsOn("SPMG_CONTROPARTITE").Single();
            Assert.Equal(1m, call.Parameter("DITTA"));
            Assert.Equal("VEN", call.Parameter("CAUSALEP"));
            Assert.Equal(0, call.Parameter("STATO"));
        }

        [Fact]
        public void GetParametriMagazzino_ReadsTheParametersOfTheSessionCompany()
        {
            FakeSql.Answer("MG1A_PARAMMAG", new object[] { "DittaCg18:Decimal" }, new object[] { 1m });
            var biz = (SolraDex.AlyCE.Shared.Contracts.Biz.IParametroMagazzinoBizContract)new BizFactory().CreateBiz("ParametroMagazzinoMGBiz");

            var parametri = (ParametroMagazzinoMG)biz.GetParametriMagazzino();

            Assert.Equal(1m, parametri.DittaCg18);
            Assert.Equal(1m, FakeSql.CommandsOn("FROM [MG1A_PARAMMAG]").Single().Parameters.Cast<System.Data.SqlClient.SqlParameter>().Single().Value);
        }

        [Theory]
        [InlineData(1, TrattamentoConfigurazione.Nessuno)]
        [InlineData(2, TrattamentoConfigurazione.ContatoreAutomatico)]
        public void ConfigurazioniArticolo_WithoutCodeManagement_TheDefaultIsCodedByHandUpToAlignment2(int allineamento, TrattamentoConfigurazione trattamento)
        {
            var biz = new BizFactory().CreateBiz<IConfigArticoloMGBiz>();

            var config = biz.GetConfigurazioniArticolo(0, allineamento).Single();

            Assert.Equal(25m, config.Size);
            Assert.Equal(trattamento, config.Trattamento);
        }
    }
}
