using System;
using System.Linq;
using System.Xml.Linq;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Services;
using Xunit;

namespace ModuleCO.Tests
{
    /// <summary>
    /// The common tables of CO_TabelleModulo: the current company of the session, the languages,
    /// the VAT codes and the history of the general registry.
    /// </summary>
    [Collection("Session")]
    public class TabelleTests : IDisposable
    {
        private readonly CoSession _session;

        public TabelleTests()
        {
            _session = new CoSession()
                .Biz("LinguaCOBiz", "LinguaCO", "CO_TabelleModulo")
                .Entity("LinguaCO", "LinguaCOBiz", "MG52_LINGUE",
                    "*CodLingua:System.String:MG52_CODLINGUA", "Descrlingua:System.String:MG52_DESCRLINGUA", "Iso639:System.String:MG52_ISO639")
                .Biz("CodIvaCOBiz", "CodIvaCO", "CO_TabelleModulo")
                .Entity("CodIvaCO", "CodIvaCOBiz", "CG28_TABCODIVA", "*CodiceIva:System.String:CG28_CODICE")
                .Biz("AnagGenStoReadOnlyCOBiz", "VAnagraficaGeneraleCO", "CO_TabelleModulo")
                .Entity("VAnagraficaGeneraleCO", "AnagGenStoReadOnlyCOBiz", "VCG16_ANAGGENSTO",
                    "*Codice:System.Int32:CG16_CODICE", "*DINIVAL:System.DateTime:DINIVAL", "DFINEVAL:System.DateTime:DFINEVAL",
                    "RagSoAnag:System.String:CG16_RAGSOANAG", "IndirizzoCO:System.String:CG16_INDIRIZZO")
                .Biz("AnagraficaGeneraleCOBiz", "AnagraficaGeneraleCO", "CO_TabelleModulo")
                .Entity("AnagraficaGeneraleCO", "AnagraficaGeneraleCOBiz", "CG16_ANAGGEN", "*Codice:System.Int32:CG16_CODICE")
                .Biz("AnagGenStoricoCOBiz", "AnagGenStoricoCO", "CO_TabelleModulo")
                .Entity("AnagGenStoricoCO", "AnagGenStoricoCOBiz", "CG1L_ANAGSTORICO",
                    "*CG1LCodice:System.Int32:CG1L_CODICE", "*CG1LDATAFINEVAL:System.DateTime:CG1L_DATAFINEVAL",
                    "CG1LNOTE:System.String:CG1L_NOTE", "CG1LXMLDATA:System.String:CG1L_XMLDATA")
                .Open();
        }

        public void Dispose()
        {
            _session.Dispose();
        }

        [Fact]
        public void AziendaCorrente_IsReadOnceFromTheCompanyTablesOfTheSessionCompany()
        {
            var azienda = FrameworkServices.SessionData.AziendaCorrente;
            var again = FrameworkServices.SessionData.AziendaCorrente;

            Assert.Same(azienda, again);
            Assert.Equal(1, azienda.Codice);
            Assert.Equal("AZIENDA UNO SRL", azienda.RagioneSociale);
            Assert.Equal("IT ", azienda.CodiceLingua);
            var select = FakeSql.CommandsOn("FROM [CG18_ANADITTABASE]").Single();
            Assert.Equal(1, select.Parameter("pAziendaCorrente"));
        }

        [Fact]
        public void GetLinguaByCultureInfo_FindsTheLanguageByItsIsoCode_OrRefusesAnUnknownOne()
        {
            FakeSql.Answer("MG52_LINGUE", new object[] { "CodLingua", "Descrlingua", "Iso639" },
                new object[] { "ITA", "Italiano", "it" }, new object[] { "ENG", "Inglese", "en" });
            var biz = new BizFactory().CreateBiz<ILinguaCOBiz>();

            Assert.Equal("ENG", biz.GetLinguaByCultureInfo("en").CodLingua);
            // The session user's culture is "it" (FW07_APPUSER).
            Assert.Equal("ITA", biz.GetLinguaByCurrentCultureInfo().CodLingua);
            Assert.Equal("en", FakeSql.CommandsOn("FROM [MG52_LINGUE]").First().Parameters.Cast<System.Data.SqlClient.SqlParameter>().Single().Value);
            Assert.Throws<ArgumentException>(() => biz.GetLinguaByCultureInfo("de"));
        }

        [Fact]
        public void VerificaSeCodiceIVAHaMovimentatoProgressivi_LooksForNonZeroProgressives()
        {
            FakeSql.Answer("CG59_PROGIVAM", new object[] { "CG59_ALIQIVA_CG28", "CG59_INDTIPO:Int32" }, new object[] { "22", 1 });
            var biz = new BizFactory().CreateBiz<ICodIvaCOBiz>();

            Assert.True(biz.VerificaSeCodiceIVAHaMovimentatoProgressivi(new CodIvaCO { CodiceIva = "22" }));
            Assert.False(biz.VerificaSeCodiceIVAHaMovimentatoProgressivi(new CodIvaCO { CodiceIva = "10" }));
            Assert.Equal("10", FakeSql.CommandsOn("FROM CG59_PROGIVAM").Last().Parameter("pCodIva"));
            // A code without its key is never looked for.
            Assert.False(biz.VerificaSeCodiceIVAHaMovimentatoProgressivi(new CodIvaCO()));
            Assert.Equal(2, FakeSql.CommandsOn("FROM CG59_PROGIVAM").Count);
        }

        [Fact]
        public void FindAnagByCodeAndDate_BuildsTheRecordFromTheVersionValidOnThatDate()
        {
            FakeSql.Answer("VCG16_ANAGGENSTO", new object[] { "Codice:Int32", "DINIVAL:DateTime", "DFINEVAL:DateTime", "RagSoAnag", "IndirizzoCO" },
                new object[] { 57, new DateTime(2020, 1, 1), new DateTime(2022, 12, 31), "ROSSI SPA", "VIA VECCHIA 3" });
            var biz = new BizFactory().CreateBiz<IAnagraficaGeneraleCOBiz>();

            var anag = biz.FindAnagByCodeAndDate(57, new DateTime(2021, 6, 1));

            Assert.Equal("ROSSI SPA", anag.RagSoAnag);
            Assert.Equal("VIA VECCHIA 3", anag.Indirizzi.Single().Via);
            var search = FakeSql.Sql(FakeSql.CommandsOn("FROM [VCG16_ANAGGENSTO]").Single());
            Assert.Contains("[CG16_CODICE] = @0_CG16_CODICE AND [DINIVAL] < @1_DINIVAL AND [DFINEVAL] >= @2_DFINEVAL", search);
        }

        [Fact]
        public void StoricizzaXMLFromAnagGen_StoresTheRecordAndItsAddressesAsXml()
        {
            var anag = new AnagraficaGeneraleCO { Codice = 57, RagSoAnag = "ROSSI SPA", IndirizzoCO = "VIA ROMA 1" };
            var indirizzo = anag.Indirizzi.CreateNewEntity();
            indirizzo.Id = 4;
            indirizzo.Via = "VIA ROMA 1";
            indirizzo.Citta = "MILANO";
            anag.Indirizzi.Add(indirizzo);
            var biz = new BizFactory().CreateBiz<IAnagGenStoricoCOBiz>();

            Assert.True(biz.StoricizzaXMLFromAnagGen("cambio ragione sociale", anag));

            var insert = FakeSql.CommandsOn("INSERT INTO CG1L_ANAGSTORICO").Single();
            Assert.Equal(57, insert.Parameter("CG1L_CODICE"));
            Assert.Equal("cambio ragione sociale", insert.Parameter("CG1L_NOTE"));
            var xml = XElement.Parse((string)insert.Parameter("CG1L_XMLDATA"));
            Assert.Equal("ROSSI SPA", (string)xml.Element("CG16_RAGSOANAG"));
            var address = xml.Element("Indirizzi").Elements().Single();
            Assert.Equal("MILANO", (string)address.Element("CG1J_CITTA"));
            Assert.Equal("4", (string)address.Element("CG1J_ID"));
        }
    }
}
