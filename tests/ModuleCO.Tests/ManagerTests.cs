using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using SolraDex.AlyCE.IoC;
using SolraDex.AlyCE.IoC.Utils;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Managers.Testing;
using SolraDex.AlyCE.Shared.IoC;
using SolraDex.FenriVia.CO_TabelleModulo.DTO;
using SolraDex.FenriVia.CO_TabelleModulo.Managers;
using Xunit;

namespace ModuleCO.Tests
{
    /// <summary>
    /// The CO web module's managers behind the licence check, as the controllers call them once the
    /// session is open: found in the container by their resource name, mapping entities to DTOs
    /// and back with the module's AutoMapper profiles, and working through the CO biz and the DAL
    /// (the SQL Server provider answered in memory).
    /// </summary>
    [Collection("Session")]
    public class ManagerTests : IDisposable
    {
        private readonly CoSession _session;

        static ManagerTests()
        {
            // What BaseController's start does for the host's folder: the module's registration
            // fills the container and its profiles configure AutoMapper.
            Loader.CreateInstance<IIoCRegistration>("SolraDex.FenriVia.CO_TabelleModulo").Register(IoCContainer.Instance);
            BaseManagerTests.ConfigureAutoMapper();
        }

        public ManagerTests()
        {
            _session = new CoSession()
                .Biz("BancaCOBiz", "BancaCO", "CO_TabelleModulo")
                .Entity("BancaCO", "BancaCOBiz", "CG12_BANCHE", "*CodiceBanca:System.Decimal:CG12_BANCA", "Descr:System.String:CG12_DESCR")
                .Biz("AgenziaCOBiz", "AgenziaCO", "CO_TabelleModulo")
                .Entity("AgenziaCO", "AgenziaCOBiz", "CG13_AGENZIE",
                    "*CodiceBanca:System.Decimal:CG13_BANCA_CG12", "*CodiceAgenziaCO:System.Decimal:CG13_CODCAB", "Descr:System.String:CG13_DESCR")
                .Biz("CodIvaCOBiz", "CodIvaCO", "CO_TabelleModulo")
                .Entity("CodIvaCO", "CodIvaCOBiz", "CG28_TABCODIVA", "*CodiceIva:System.String:CG28_CODICE", "Descrizione:System.String:CG28_DESCR")
                .Biz("AnagraficaGeneraleCOBiz", "AnagraficaGeneraleCO", "CO_TabelleModulo")
                .Entity("AnagraficaGeneraleCO", "AnagraficaGeneraleCOBiz", "CG16_ANAGGEN",
                    "*Codice:System.Int32:CG16_CODICE", "RagSoAnag:System.String:CG16_RAGSOANAG",
                    "IndirizzoCO:System.String:CG16_INDIRIZZO", "CodiceCg07:System.Decimal:CG16_CODICE_CG07")
                .Entity("IndirizzoCO", "AnagraficaGeneraleCOBiz", "CG1J_INDIRIZZI",
                    "*Id:System.Int32:CG1J_ID", "CodiceCg16:System.Int32:CG1J_CODICE_CG16",
                    "Via:System.String:CG1J_VIA", "StatoCg07:System.Decimal:CG1J_STATO_CG07")
                .Entity("TipologiaIndirizzoCO", "AnagraficaGeneraleCOBiz", "CG1K_TIPOLOGIEIND",
                    "*IdCg1j:System.Int32:CG1K_ID_CG1J", "*Tipo:System.Int32:CG1K_TIPO")
                .Children("AnagraficaGeneraleCO", "Indirizzi", "IndirizzoCO", "Codice=CodiceCg16")
                .Children("IndirizzoCO", "TipologieIndirizzi", "TipologiaIndirizzoCO", "Id=IdCg1j")
                // No extended attribute is configured for the registry.
                .Entity("AttributiEstesiValoriCO", "AnagraficaGeneraleCOBiz", "CO5L_ATTRIBUTIDEN")
                .FreeExtension("AnagraficaGeneraleCO", "AttributiEstesi", "AttributiEstesiValoriCO")
                .Biz("AziendaCOBiz", "AziendaCO", "CO_TabelleModulo")
                .Entity("AziendaCO", "AziendaCOBiz", "CG18_ANADITTABASE", "*Ditta:System.Decimal:CG18_DITTA", "IdPolyedro:System.Int32:CG18_IDPOLYEDRO")
                .Biz("StatoEsteroCOBiz", "StatoEsteroCO", "CO_TabelleModulo")
                .Entity("StatoEsteroCO", "StatoEsteroCOBiz", "CG07_TABSTATIEST", "*Codice:System.Decimal:CG07_CODICE")
                .Open();
        }

        public void Dispose()
        {
            _session.Dispose();
        }

        private static TManager Manager<TManager>(string resource, RequestContext context) where TManager : class, IManager
        {
            var manager = IoCContainer.Instance.Resolve<IManager>(resource);
            manager.Initialize(context);
            return Assert.IsType<TManager>(manager);
        }

        [Fact]
        public void Banca_IsReadByItsCodeAndSentAsItsDTO()
        {
            FakeSql.Answer("CG12_BANCHE", new object[] { "CodiceBanca:Decimal", "Descr" }, new object[] { 3069m, "INTESA SANPAOLO" });

            var result = Manager<BancaCOManager>("Banca", RequestContext.GetById).GetById(new GetByIdParams("3069", null));

            Assert.Equal(HttpStatusCode.OK, result.StatusCode);
            var dto = Assert.IsType<BancaCODTO>(result.DTO);
            Assert.Equal(3069m, dto.CodiceBanca);
            Assert.Equal("INTESA SANPAOLO", dto.Descr);
            Assert.Equal(3069m, FakeSql.CommandsOn("FROM [CG12_BANCHE]").Single().Parameter("0_CG12_BANCA"));
        }

        [Fact]
        public void Agenzia_IsReadByTheBankOfTheRouteAndItsCode_WithTheDTONamesOfItsProfile()
        {
            FakeSql.Answer("CG13_AGENZIE", new object[] { "CodiceBanca:Decimal", "CodiceAgenziaCO:Decimal", "Descr" }, new object[] { 3069m, 1600m, "MILANO CENTRO" });

            var result = Manager<AgenziaCOManager>("Agenzia", RequestContext.GetById)
                .GetById(new GetByIdParams("1600", new Dictionary<string, string> { { "CodBanca", "3069" } }));

            var dto = Assert.IsType<AgenziaCODTO>(result.DTO);
            Assert.Equal(3069m, dto.CodBanca);
            Assert.Equal(1600m, dto.Codice);
            Assert.Equal("MILANO CENTRO", dto.Descrizione);
            var select = FakeSql.CommandsOn("FROM [CG13_AGENZIE]").Single();
            Assert.Equal(new object[] { 1600m, 3069m }, select.Parameters.Cast<System.Data.SqlClient.SqlParameter>().Select(p => p.Value).OrderBy(v => v));
        }

        [Fact]
        public void Iva_VerificaMovimentatoProgressivi_AnswersWhetherTheCodeHasProgressives()
        {
            FakeSql.Answer("CG28_TABCODIVA", new object[] { "CodiceIva", "Descrizione" }, new object[] { "22", "IVA 22%" });
            FakeSql.Answer("CG59_PROGIVAM", new object[] { "CG59_ALIQIVA_CG28", "CG59_INDTIPO:Int32" }, new object[] { "22", 1 });

            var result = Manager<CodIvaCOManager>("Iva", RequestContext.Read)
                .VerificaMovimentatoProgressivi(new VerificaMovimentatoProgressiviParams("22", null));

            Assert.Equal(HttpStatusCode.OK, result.StatusCode);
            Assert.Equal("True", result.Content);
        }
    
        [Fact]
        public void Anagrafica_Create_MapsTheDTOWithItsAddressesAndStoresTheRecordUnderItsNewCode()
        {
            FakeSql.Procedure("SPCO_NUOVOCODICEANAGRAFICA", cmd => cmd.Param("CODICE").Value = 57);
            var dto = new AnagraficaGeneraleCODTO
            {
                RagioneSociale = "ROSSI SPA",
                StatoEsteroCO = new StatoEsteroCODTO { Codice = 86 },
                Indirizzi = new[]
                {
                    new IndirizzoCODTO
                    {
                        Id = 1, Via = "VIA ROMA 1", StatoCg07 = 86, IndirizzoCompleto = "VIA ROMA 1 - 20100 MILANO",
                        TipologieIndirizzi = new[] { new TipologiaIndirizzoCODTO { Tipo = 1 }, new TipologiaIndirizzoCODTO { Tipo = 2 } }
                    }
                }
            };

            var result = Manager<AnagraficaGeneraleCOManager>("Anagrafica", RequestContext.Create).Create(new CreateParams(dto, null));

            Assert.Equal(HttpStatusCode.Created, result.StatusCode);
            Assert.Equal(57, ((AnagraficaGeneraleCODTO)result.DTO).Codice);
            var insert = FakeSql.CommandsOn("INSERT INTO CG16_ANAGGEN").Single();
            Assert.Equal("ROSSI SPA", insert.Parameter("CG16_RAGSOANAG"));
            Assert.Equal("VIA ROMA 1", insert.Parameter("CG16_INDIRIZZO"));
            Assert.Equal(57, FakeSql.CommandsOn("INSERT INTO CG1J_INDIRIZZI").Single().Parameter("CG1J_CODICE_CG16"));
            Assert.Equal(2, FakeSql.CommandsOn("INSERT INTO CG1K_TIPOLOGIEIND").Count);
        }
    
        [Fact]
        public void Azienda_GetByIdPolyedro_FindsTheCompanyByItsPortalId()
        {
            FakeSql.Answer("CG18_IDPOLYEDRO", new object[] { "Ditta:Decimal", "IdPolyedro:Int32" }, new object[] { 1m, 4711 });
            var manager = Manager<AziendaCOManager>("Azienda", RequestContext.Search);

            var result = manager.GetByIdPolyedro(new GetByIdPolyedroParams("4711", null));

            Assert.Equal(1m, Assert.IsType<AziendaCODTO>(result.DTO).Ditta);
            Assert.Equal(4711, FakeSql.CommandsOn("[CG18_IDPOLYEDRO] =").Single().Parameters.Cast<System.Data.SqlClient.SqlParameter>().Single().Value);
            Assert.Throws<SolraDex.AlyCE.Services.Common.Exceptions.BadRequestException>(() => manager.GetByIdPolyedro(new GetByIdPolyedroParams("P-4711", null)));
        }
    }
}
