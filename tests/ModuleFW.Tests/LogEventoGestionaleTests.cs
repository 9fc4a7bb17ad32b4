using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.Alyante.FW_TabelleModulo;
using SolraDex.AlyCE.Biz;
using ModuleCO.Tests;
using Xunit;

namespace ModuleFW.Tests
{
    /// <summary>
    /// The business-event log engine (LogEventoGestionaleService): the real-time pass takes the
    /// pending logs (FW8I_MONLOGATT) up to the last one pending at its start, leaves out those of
    /// WFO activations, and loads each log's activation (its external relation) before it sends
    /// anything.
    /// </summary>
    [Collection("Session")]
    public class LogEventoGestionaleTests : IDisposable
    {
        private readonly CoSession _session;

        public LogEventoGestionaleTests()
        {
            _session = new CoSession()
                .Biz("LogEventoGestionaleFWBiz", "LogEventoGestionaleFW", "FW_TabelleModulo")
                .Entity("LogEventoGestionaleFW", "LogEventoGestionaleFWBiz", "FW8I_MONLOGATT",
                    "*Id:System.Int32:FW8I_ID", "AttregFw8h:System.Int32:FW8I_ATTREG_FW8H", "FlgElaborata:System.Byte:FW8I_FLGELABORATA",
                    "IndValida:System.Byte:FW8I_INDVALIDA", "Datains:System.DateTime:FW8I_DATAINS")
                .Biz("AttivazioneEventoGestionaleFWBiz", "AttivazioneEventoGestionaleFW", "FW_TabelleModulo")
                .Entity("AttivazioneEventoGestionaleFW", "AttivazioneEventoGestionaleFWBiz", "FW8H_MONREGISTRAZ",
                    "*Id:System.Int32:FW8H_ID", "Descrizione:System.String:FW8H_DESCRIZIONE")
                .Biz("AttivazioneEventoWFOFWBiz", "AttivazioneEventoWFOFW", "FW_TabelleModulo")
                .Entity("AttivazioneEventoWFOFW", "AttivazioneEventoWFOFWBiz", "FW8Y_ATTIVAZIONIWFO",
                    "*Id:System.Int32:FW8Y_ID", "IdFw8h:System.Int32:FW8Y_ID_FW8H")
                .Biz("AzioneEventoGestionaleFWBiz", "AzioneEventoGestionaleFW", "FW_TabelleModulo")
                .Entity("AzioneEventoGestionaleFW", "AzioneEventoGestionaleFWBiz", "FW8U_REGAZIONI",
                    "*Id:System.Int32:FW8U_ID", "FlgEnabled:System.Byte:FW8U_FLGENABLED", "Clsazionefinale:System.String:FW8U_CLSAZIONEFINALE")
                .Open();
            // The log's activation is its external relation AttivazioneEventoGestionale: AttregFw8h = Id.
            FakeSql.Answer("FW_ENTITY_EXTERNAL_RELATIONS",
                new object[] { "PrincipalEntityName", "ExternalEntityName", "ExternalRelationName", "Multiplicity", "IsRemoved:Boolean", "IsTyped:Boolean", "PrincipalNavigationPropertyName", "IsFreeExtension:Boolean" },
                new object[] { "LogEventoGestionaleFW", "AttivazioneEventoGestionaleFW", "LogAttivazione", "0..1", false, false, "AttivazioneEventoGestionale", false });
            FakeSql.Answer("FW_EXTERNAL_RELATIONS_PROPS",
                new object[] { "PrincipalEntityName", "ExternalEntityName", "ExternalRelationName", "PrincipalPropertyName", "ExternalPropertyName", "IsRemoved:Boolean" },
                new object[] { "LogEventoGestionaleFW", "AttivazioneEventoGestionaleFW", "LogAttivazione", "AttregFw8h", "Id", false });
        }

        public void Dispose()
        {
            _session.Dispose();
        }

        [Fact]
        public void ElaboraLogTempoReale_NothingPending_DoesNothing()
        {
            FakeSql.Answer("MaxId", new object[] { "MaxId:Int32" }, new object[] { null });
            string error;

            Assert.Equal(-1, new BizFactory().CreateService<ILogEventoGestionaleService>().ElaboraLogTempoReale(out error));

            Assert.Empty(FakeSql.CommandsOn("FROM [FW8I_MONLOGATT]"));
        }

        [Fact]
        public void ElaboraLogTempoReale_LogWhoseActivationIsGone_StaysPendingForTheNextRun()
        {
            FakeSql.Answer("MaxId", new object[] { "MaxId:Int32" }, new object[] { 11 });
            // Log 12 came after the start of the run; log 10 belongs to a WFO activation.
            FakeSql.Answer("FW8I_MONLOGATT", new object[] { "Id:Int32", "AttregFw8h:Int32", "FlgElaborata:Byte", "IndValida:Byte", "Datains:DateTime" },
                new object[] { 10, 4, (byte)0, null, new DateTime(2024, 5, 2) },
                new object[] { 11, 5, (byte)0, null, new DateTime(2024, 5, 2) },
                new object[] { 12, 5, (byte)0, null, new DateTime(2024, 5, 2) });
            FakeSql.Answer("FW8Y_ATTIVAZIONIWFO", new object[] { "Id:Int32", "IdFw8h:Int32" }, new object[] { 1, 4 });
            FakeSql.Answer("FW8H_MONREGISTRAZ", new object[] { "Id:Int32", "Descrizione" });
            string error;

            long handled = new BizFactory().CreateService<ILogEventoGestionaleService>().ElaboraLogTempoReale(out error);

            Assert.Equal(1, handled);
            // The activation of log 11 was looked up by its key, and the log was not marked handled.
            Assert.Contains(FakeSql.CommandsOn("FROM [FW8H_MONREGISTRAZ]"), c => Equals(c.Parameter("0_FW8H_ID"), 5));
            Assert.Empty(FakeSql.CommandsOn("UPDATE FW8I_MONLOGATT"));
            // The final pass asks for the actions that name a final class.
            Assert.Contains(FakeSql.CommandsOn("FROM [FW8U_REGAZIONI]"), c => c.CommandText.Contains("[FW8U_CLSAZIONEFINALE] IS NOT NULL"));
        }

        [Fact]
        public void ParametricRecipientsAreTheRowsThatMatchTheArgumentValue()
        {
            FakeSql.Answer("CONTATTI", new object[] { "CODICE", "EMAIL" },
                new object[] { "D'Angelo", "dangelo@example.com" },
                new object[] { "Rossi", "rossi@example.com" });
            var recipient = new DestinatarioParametricoFW { Query = "SELECT EMAIL FROM CONTATTI WHERE CODICE = '@CLI'" };

            var rows = recipient.ElaborateQuery("@CLI=String=<<CLI_DES>>", new Dictionary<string, object> { { "CLI_DES", "D'Angelo" } });

            Assert.Equal("dangelo@example.com", Assert.Single(rows)["EMAIL"]);
            Assert.DoesNotContain("Angelo", FakeSql.CommandsOn("CONTATTI").Single().CommandText);
        }

        [Fact]
        public void ArgumentExpressionReadsTheRowOfTheOtherArgumentValue()
        {
            FakeSql.Answer("CLIENTI", new object[] { "DESCRIZIONE", "CODICE" },
                new object[] { "Rossi srl", "C01" },
                new object[] { "Bianchi spa", "C02" });
            var argument = new ArgomentoEventoGestionaleFW { Comandosql = "SELECT DESCRIZIONE FROM CLIENTI WHERE CODICE = '<<CLI_COD>>'" };
            string error;

            Assert.Equal("Bianchi spa", argument.CalculateExpression(new Dictionary<string, object> { { "CLI_COD", "C02" } }, out error));
        }
    }
}
