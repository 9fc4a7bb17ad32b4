using System;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using ModuleCO.Tests;
using SolraDex.Alyante.PD_LorreLor;
using SolraDex.Alyante.PD_TabelleModulo;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.DomainModel;
using Xunit;

namespace ModulePD.Tests
{
    /// <summary>
    /// The business services of PD_TabelleModulo and PD_LorreLor that BizFactory finds by name: the
    /// bill of materials of the stored procedure, the employee read with its reference cost, and the
    /// MES registrations and views, down to the commands they send to SQL Server (answered in memory).
    /// </summary>
    [Collection("Session")]
    public class BizTests : IDisposable
    {
        private readonly PdSession _session;

        public BizTests()
        {
            _session = new PdSession()
                .Biz("AnagraficaDistintaBasePDBiz", "AnagraficaDistintaBasePD", "PD_TabelleModulo")
                .Entity("AnagraficaDistintaBasePD", "AnagraficaDistintaBasePDBiz", "PD95_DISBA", "*Iddisba:System.Decimal:PD95_IDDISBA")
                .Biz("DipendentePDBiz", "DipendentePD", "PD_TabelleModulo")
                .Entity("DipendentePD", "DipendentePDBiz", "PD06_DIPENDENTI",
                    "#DittaCg18:System.Decimal:PD06_DITTA_CG18", "*CodDip:System.String:PD06_CODDIP",
                    "Cognome:System.String:PD06_COGNOME", "CodCostPd05:System.String:PD06_CODCOST_PD05")
                .Biz("CostiRiferimentoPDBiz", "CostiRiferimentoPD", "PD_TabelleModulo")
                .Entity("CostiRiferimentoPD", "CostiRiferimentoPDBiz", "PD05_COSTIRIF",
                    "*Idcosto:System.Decimal:PD05_IDCOSTO", "CodCost:System.String:PD05_CODCOST",
                    "Prov:System.Decimal:PD05_PROV", "ValutaCg08:System.String:PD05_VALUTA_CG08", "Costo1:System.Decimal:PD05_COSTO1")
                .Biz("McRegAvanzPDBiz", "McRegAvanzPD", "PD_LorreLor")
                .Entity("McRegAvanzPD", "McRegAvanzPDBiz", "PL02_REGAVANZ",
                    "*Id:System.Decimal:PL02_ID", "Azienda:System.Decimal:PL02_DITTA_CG18", "NumReg:System.String:PL02_NUMREG_CO99",
                    "ProgRiga:System.Decimal:PL02_PROGRIGA", "PezziBuoni:System.Decimal:PL02_PEZZI_BUONI")
                .Biz("McStockLotPDBiz", "McStockLotPD", "PD_LorreLor")
                .Entity("McStockLotPD", "McStockLotPDBiz", "PLVW_GIACENZE_LOTTI",
                    "Azienda:System.Decimal:Azienda", "Articolo:System.String:Codice_articolo",
                    "Lotto:System.String:Lotto", "Magazzino:System.String:Codice_magazzino",
                    "Variante:System.String:Codice_variante", "Giacenza:System.Decimal:Giacenza")
                .Open();
        }

        public void Dispose()
        {
            _session.Dispose();
        }

        [Fact]
        public void CaricaDistintaBase_CallsTheProcedureAndReturnsItsRowsByColumnName()
        {
            FakeSql.Procedure("SPSE_LOADDISBA_104", cmd =>
            {
                // The fake answers the procedure's result set as a select of the rows queued under
                // its name.
                cmd.CommandText = "SELECT * FROM SPSE_LOADDISBA_104";
            });
            FakeSql.Answer("SPSE_LOADDISBA_104", new object[] { "LIVELLO:Int32", "CODART", "QTA:Decimal" },
                new object[] { 1, "VITE-M6", 4m }, new object[] { 1, "DADO-M6", 4m });
            var biz = new BizFactory().CreateBiz<IAnagraficaDistintaBasePDBiz>();

            var righe = biz.CaricaDistintaBase(1, "TELAIO", "V1", 2, "DB01");

            Assert.Equal(new[] { "VITE-M6", "DADO-M6" }, righe.Select(r => r["CODART"]));
            Assert.Equal(4m, righe[0]["QTA"]);
            var call = FakeSql.CommandsOn("SPSE_LOADDISBA_104").Single();
            Assert.Equal(CommandType.StoredProcedure, call.CommandType);
            Assert.Equal(new object[] { 1, "TELAIO", "V1", 2L, "DB01" }, call.Parameters.Cast<SqlParameter>().Select(p => p.Value));
            Assert.Equal("@PD95_TIPO_DISTINTA", call.Parameters.Cast<SqlParameter>().ElementAt(3).ParameterName);
        }

        [Fact]
        public void LoadDisba_WithAValidityDate_SendsTheDateBesideTheCode()
        {
            FakeSql.Procedure("SPSE_LOADDISBA_104", cmd => cmd.CommandText = "SELECT * FROM SPSE_LOADDISBA_104");
            FakeSql.Answer("SPSE_LOADDISBA_104", new object[] { "CODART" }, new object[] { "VITE-M6" });
            var load = typeof(SolraDex.Alyante.Biz.PD_TabelleModulo.AnagraficaDistintaBasePDBizDal).GetMethod("LoadDisbaByStoredProcedure", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic);

            load.Invoke(new SolraDex.Alyante.Biz.PD_TabelleModulo.AnagraficaDistintaBasePDBizDal(), new object[] { 1, "TELAIO", "V1", 2L, "DB01", new DateTime(2026, 3, 15) });

            var parameters = FakeSql.CommandsOn("SPSE_LOADDISBA_104").Single().Parameters.Cast<SqlParameter>().ToList();
            Assert.Equal(parameters.Count, parameters.Select(p => p.ParameterName).Distinct().Count());
            Assert.Equal("DB01", parameters.Single(p => p.ParameterName == "@PD95_CODICE_DB").Value);
            Assert.Contains(new DateTime(2026, 3, 15), parameters.Select(p => p.Value));
        }

        [Fact]
        public void DipendenteRead_AttachesTheFirstReferenceCostOfItsCode_AndStaysUnchanged()
        {
            FakeSql.Answer("PD06_DIPENDENTI", new object[] { "DittaCg18:Decimal", "CodDip", "Cognome", "CodCostPd05" },
                new object[] { 1m, "D07", "ROSSI", "OPER" });
            FakeSql.Answer("PD05_COSTIRIF", new object[] { "Idcosto:Decimal", "CodCost", "Prov:Decimal", "ValutaCg08", "Costo1:Decimal" },
                new object[] { 31m, "OPER", 1m, "EUR", 28.5m }, new object[] { 32m, "OPER", 1m, "USD", 30m });
            var biz = new BizFactory().CreateBiz<IDipendentePDBiz>();

            var dipendente = biz.Read(new DipendentePD.DipendentePDKey { DittaCg18 = 1, CodDip = "D07" });

            Assert.Equal(31m, dipendente.CostoRiferimento.Idcosto);
            Assert.Equal("OPER", dipendente.CodCostPd05);
            Assert.Equal(State.Unchanged, dipendente.State);
            // Only the costs of its own code and of provenance 1 (unpaged: the data layer leaves the
            // row order to the server).
            var search = FakeSql.CommandsOn("FROM [PD05_COSTIRIF]").Single();
            Assert.EndsWith("= @0_PD05_PROV AND [PD05_CODCOST] = @1_PD05_CODCOST )", FakeSql.Sql(search));
            Assert.Equal(new object[] { 1, "OPER" }, search.Parameters.Cast<SqlParameter>().Select(p => p.Value));
        }

        [Fact]
        public void DipendenteRead_WithoutACostOfItsCode_LeavesItWithoutReferenceCost()
        {
            FakeSql.Answer("PD06_DIPENDENTI", new object[] { "DittaCg18:Decimal", "CodDip", "Cognome", "CodCostPd05" },
                new object[] { 1m, "D08", "BIANCHI", "TECN" });

            var dipendente = new BizFactory().CreateBiz<IDipendentePDBiz>().Read(new DipendentePD.DipendentePDKey { DittaCg18 = 1, CodDip = "D08" });

            Assert.Null(dipendente.CostoRiferimento);
            Assert.Equal("TECN", dipendente.CodCostPd05);
            Assert.Equal(State.Unchanged, dipendente.State);
        }

        [Fact]
        public void McRegAvanz_Publish_InsertsTheProgressRegistration()
        {
            var biz = new BizFactory().CreateBiz<IMcRegAvanzPDBiz>();
            var registrazione = biz.CreateEntity();
            registrazione.Id = 900;
            registrazione.Azienda = 1;
            registrazione.NumReg = "OP-2024-7";
            registrazione.ProgRiga = 1;
            registrazione.PezziBuoni = 25;

            Assert.True(biz.Publish(registrazione));

            var insert = FakeSql.CommandsOn("INSERT INTO PL02_REGAVANZ").Single();
            Assert.Equal("OP-2024-7", insert.Parameter("PL02_NUMREG_CO99"));
            Assert.Equal(25m, insert.Parameter("PL02_PEZZI_BUONI"));
        }

        [Fact]
        public void McStockLot_IsReadOnly_SearchesTheViewButRefusesToStore()
        {
            FakeSql.Answer("PLVW_GIACENZE_LOTTI", new object[] { "Azienda:Decimal", "Articolo", "Lotto", "Magazzino", "Variante", "Giacenza:Decimal" },
                new object[] { 1m, "VITE-M6", "L24-01", "01", "STD", 120m });
            var biz = new BizFactory().CreateBiz<IMcStockLotPDBiz>();
            var search = new SimpleSearchRequestInfo("McStockLotPDSet");
            search.AddSearch("Articolo", "VITE-M6");

            var giacenza = (McStockLotPD)biz.Search(search).Single();

            Assert.Equal(120m, giacenza.Giacenza);
            Assert.Equal("VITE-M6", FakeSql.CommandsOn("FROM [PLVW_GIACENZE_LOTTI]").Single().Parameters.Cast<SqlParameter>().Single().Value);
            giacenza.Giacenza = 100m;
            Assert.ThrowsAny<Exception>(() => biz.Publish(giacenza));
            Assert.Empty(FakeSql.CommandsOn("UPDATE"));
        }
    }
}
