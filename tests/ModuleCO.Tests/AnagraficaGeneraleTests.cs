using System;
using System.Data;
using System.Linq;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.Alyante.CO_TabelleModulo.Messages;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services;
using Xunit;

namespace ModuleCO.Tests
{
    /// <summary>
    /// The general registry: AnagraficaGeneraleCOBiz checks the country of the record and of its
    /// addresses, asks SPCO_NUOVOCODICEANAGRAFICA for the code of a new record (renumbering its
    /// addresses), copies the typed addresses into the heading fields, and historises a change of
    /// a configured field after the user confirms the warning.
    /// </summary>
    [Collection("Session")]
    public class AnagraficaGeneraleTests : IDisposable
    {
        private static readonly object[] AnagColumns = { "Codice:Int32", "RagSoAnag", "IndirizzoCO", "CodiceCg07:Decimal" };
        private readonly CoSession _session;

        public AnagraficaGeneraleTests()
        {
            _session = new CoSession()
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
                .Biz("ConfigStoricoCOBiz", "ConfigStoricoCO", "CO_TabelleModulo")
                .Entity("ConfigStoricoCO", "ConfigStoricoCOBiz", "CG1H_CONFIGSTORICO",
                    "*CG1HNOMECAMPO:System.String:CG1H_NOMECAMPO", "CG1HFLGATTIVO:System.Int32:CG1H_FLGATTIVO")
                .Biz("AnagGenStoricoCOBiz", "AnagGenStoricoCO", "CO_TabelleModulo")
                .Entity("AnagGenStoricoCO", "AnagGenStoricoCOBiz", "CG1L_ANAGSTORICO",
                    "*CG1LCodice:System.Int32:CG1L_CODICE", "*CG1LDATAFINEVAL:System.DateTime:CG1L_DATAFINEVAL")
                .Open();
        }

        public void Dispose()
        {
            _session.Dispose();
        }

        private static AnagraficaGeneraleCO NewRecord(IAnagraficaGeneraleCOBiz biz, decimal statoIndirizzo)
        {
            var anag = biz.CreateEntity();
            anag.RagSoAnag = "ROSSI SPA";
            anag.StatoEsteroCO = new StatoEsteroCO { Codice = 86 };
            var indirizzo = anag.Indirizzi.CreateNewEntity();
            indirizzo.Id = 1;
            indirizzo.Via = "VIA ROMA 1";
            indirizzo.StatoCg07 = statoIndirizzo;
            // The site of the record (mandatory) is also its residence.
            indirizzo.TipologieIndirizzi.Add(new TipologiaIndirizzoCO { Tipo = TipoIndirizzoCO.SedeAttivita });
            indirizzo.TipologieIndirizzi.Add(new TipologiaIndirizzoCO { Tipo = TipoIndirizzoCO.Residenza });
            anag.Indirizzi.Add(indirizzo);
            return anag;
        }

        [Fact]
        public void Publish_NewRecord_TakesTheCodeOfTheProcedureAndCopiesTheResidenceIntoTheHeading()
        {
            FakeSql.Procedure("SPCO_NUOVOCODICEANAGRAFICA", cmd => cmd.Param("CODICE").Value = 57);
            var biz = new BizFactory().CreateBiz<IAnagraficaGeneraleCOBiz>();
            var anag = NewRecord(biz, 86);

            Assert.True(biz.Publish(anag));

            Assert.Equal(ParameterDirection.InputOutput, FakeSql.CommandsOn("SPCO_NUOVOCODICEANAGRAFICA").Single().Param("CODICE").Direction);
            var insert = FakeSql.CommandsOn("INSERT INTO CG16_ANAGGEN").Single();
            Assert.Equal(57, insert.Parameter("CG16_CODICE"));
            Assert.Equal("VIA ROMA 1", insert.Parameter("CG16_INDIRIZZO"));
            Assert.Equal(86m, insert.Parameter("CG16_CODICE_CG07"));
            var address = FakeSql.CommandsOn("INSERT INTO CG1J_INDIRIZZI").Single();
            Assert.Equal(57, address.Parameter("CG1J_CODICE_CG16"));
            Assert.Equal(new object[] { TipoIndirizzoCO.SedeAttivita, TipoIndirizzoCO.Residenza },
                FakeSql.CommandsOn("INSERT INTO CG1K_TIPOLOGIEIND").Select(c => c.Parameter("CG1K_TIPO")));
        }

        [Fact]
        public void Publish_AddressWithoutCountry_IsRefusedWithAMandatoryError()
        {
            FakeSql.Procedure("SPCO_NUOVOCODICEANAGRAFICA", cmd => cmd.Param("CODICE").Value = 57);
            var biz = new BizFactory().CreateBiz<IAnagraficaGeneraleCOBiz>();

            biz.Publish(NewRecord(biz, 0));

            Assert.Empty(FakeSql.CommandsOn("INSERT"));
            Assert.Empty(FakeSql.CommandsOn("SPCO_NUOVOCODICEANAGRAFICA"));
            var error = FrameworkServices.Session.MessageBag.TakeErrors().Single();
            Assert.Equal(90927L, error.Code);
        }

        [Fact]
        public void Publish_ChangeOfAHistorisedField_AsksConfirmationThenStoresTheHistory()
        {
            FakeSql.Answer("CG1H_CONFIGSTORICO", new object[] { "CG1HNOMECAMPO", "CG1HFLGATTIVO:Int32" }, new object[] { "CG16_RAGSOANAG", 1 });
            FakeSql.Answer("CG16_ANAGGEN", AnagColumns, new object[] { 57, "ROSSI SPA", "VIA ROMA 1", 86m });
            FakeSql.Answer("CG1J_INDIRIZZI", new object[] { "Id:Int32", "CodiceCg16:Int32", "Via", "StatoCg07:Decimal" }, new object[] { 1, 57, "VIA ROMA 1", 86m });
            FakeSql.Answer("CG1K_TIPOLOGIEIND", new object[] { "IdCg1j:Int32", "Tipo:Int32" }, new object[] { 1, TipoIndirizzoCO.SedeAttivita });
            FakeSql.Procedure("SPCO_STORE_STORICOANAGXML", cmd => { });
            var biz = new BizFactory().CreateBiz<IAnagraficaGeneraleCOBiz>();
            var anag = biz.Read(new AnagraficaGeneraleCO.AnagraficaGeneraleCOKey { Codice = 57 });
            anag.StatoEsteroCO = new StatoEsteroCO { Codice = 86 };
            anag.RagSoAnag = "ROSSI E FIGLI SPA";

            // First pass: only the warning that asks to confirm.
            biz.Publish(anag);
            var bag = FrameworkServices.Session.MessageBag;
            Assert.Equal((long)CO_TabelleModulo_MessageCodes.WarnConfermaStoricizza, bag.TakeMessages().OfType<Warning>().Single().Code);
            Assert.Empty(FakeSql.CommandsOn("UPDATE"));
            Assert.Empty(FakeSql.CommandsOn("SPCO_STORE_STORICOANAGXML"));

            // Second pass, confirmed: the history first, then the update.
            bag.AddWarningToByPass(CO_TabelleModulo_MessageCodes.WarnConfermaStoricizza);
            Assert.True(biz.Publish(anag));
            var store = FakeSql.CommandsOn("SPCO_STORE_STORICOANAGXML").Single();
            Assert.Equal(57, store.Parameter("CodiceAnagrafica"));
            var update = FakeSql.CommandsOn("UPDATE CG16_ANAGGEN").Single();
            Assert.True(FakeSql.Executed.IndexOf(store) < FakeSql.Executed.IndexOf(update));
            Assert.Equal("ROSSI E FIGLI SPA", update.Parameter("RagSoAnag"));
        }
    }
}
