using System;
using System.Linq;
using SolraDex.Alyante.FW_TabelleModulo;
using SolraDex.AlyCE.Biz;
using ModuleCO.Tests;
using Xunit;

namespace ModuleFW.Tests
{
    /// <summary>UtenteGruppoService's update of a stored user and of its preferred group.</summary>
    [Collection("Session")]
    public class UtenteGruppoUpdateTests : IDisposable
    {
        private readonly CoSession _session = new CoSession()
            .Biz("UtenteFWBiz", "UtenteFW", "FW_TabelleModulo")
            .Entity("UtenteFW", "UtenteFWBiz", "FW07_APPUSER",
                "*Id:System.Int32:FW07_ID", "Codice:System.String:FW07_CODICE", "Username:System.String:FW07_USERNAME",
                "Descr:System.String:FW07_DESCR", "CodiceFw06:System.String:FW07_CODICE_FW06")
            .Biz("GruppoFWBiz", "GruppoFW", "FW_TabelleModulo")
            .Entity("GruppoFW", "GruppoFWBiz", "FW06_GROUPUSR", "*Id:System.Int32:FW06_ID", "Codice:System.String:FW06_CODICE", "Descr:System.String:FW06_DESCR")
            .Biz("AssociazioneGruppoUtenteFWBiz", "AssociazioneGruppoUtenteFW", "FW_TabelleModulo")
            .Entity("AssociazioneGruppoUtenteFW", "AssociazioneGruppoUtenteFWBiz", "FW00_GRPUSRASSOC",
                "*Id:System.Int32:FW00_ID", "IdFw06:System.Int32:FW00_ID_FW06", "IdFw07:System.Int32:FW00_ID_FW07", "FlgPref:System.Byte:FW00_FLGPREF")
            .Open();

        public void Dispose()
        {
            _session.Dispose();
        }

        [Fact]
        public void UpdateUser_WithPreferredGroupsThatDoNotExist_UpdatesTheUserAndSkipsThem()
        {
            FakeSql.Answer("FW07_APPUSER", new object[] { "FW07_ID:Int32", "FW07_CODICE", "FW07_USERNAME", "FW07_DESCR", "FW07_CODICE_FW06" },
                new object[] { 42, "LBIANCHI", "luca.bianchi", "Luca Bianchi", "VEN" });
            FakeSql.Answer("FW06_GROUPUSR", new object[] { "FW06_ID:Int32", "FW06_CODICE", "FW06_DESCR" }, new object[] { 5, "VEN", "VEN" });
            var service = new BizFactory().CreateService<IUtenteGruppoService>();
            var user = service.CreateEntityUser();
            user.Id = 42;
            user.Codice = "LBIANCHI";
            user.Username = "luca.bianchi";
            user.Descr = "Luca Bianchi";
            user.CodiceFw06 = "VEN";
            user.Datacreazione = new DateTime(2024, 1, 8);
            user.Lastpwdchange = new DateTime(2024, 1, 8);
            user.SetGraphUnchanged();
            user.Descr = "Luca Bianchi (vendite)";

            Assert.True(service.UpdateUser(user, null, null, "NOGROUP", "NOGROUP"));

            Assert.Single(FakeSql.CommandsOn("UPDATE FW07_APPUSER"));
            Assert.Empty(FakeSql.CommandsOn("FW00_GRPUSRASSOC"));
        }
    }
}
