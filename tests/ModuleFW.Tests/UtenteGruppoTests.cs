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
    /// The users (FW07_APPUSER), groups (FW06_GROUPUSR) and memberships (FW00_GRPUSRASSOC) of
    /// UtenteGruppoService, and the user service's check of a user id.
    /// </summary>
    [Collection("Session")]
    public class UtenteGruppoTests : IDisposable
    {
        private readonly CoSession _session;

        public UtenteGruppoTests()
        {
            _session = new CoSession()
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
        }

        public void Dispose()
        {
            _session.Dispose();
        }

        private static UtenteFW User(IUtenteGruppoService service)
        {
            var user = service.CreateEntityUser();
            user.Id = 42;
            user.Codice = "LBIANCHI";
            user.Username = "luca.bianchi";
            user.Descr = "Luca Bianchi";
            user.CodiceFw06 = "VEN";
            user.Datacreazione = new DateTime(2024, 1, 8);
            user.Lastpwdchange = new DateTime(2024, 1, 8);
            return user;
        }

        private static GruppoFW Group(IUtenteGruppoService service, int id, string code)
        {
            var group = service.CreateEntityGroup();
            group.Id = id;
            group.Codice = code;
            group.Descr = code;
            return group;
        }

        [Fact]
        public void InsertUserWithGroups_StoresTheUserAndAMembershipPerGroup_ThePreferredOneFlagged()
        {
            var service = new BizFactory().CreateService<IUtenteGruppoService>();
            var groups = new List<GruppoFW> { Group(service, 3, "ADM"), Group(service, 5, "VEN") };

            Assert.True(service.InsertUserWithGroups(User(service), groups, "VEN"));

            Assert.Equal("luca.bianchi", FakeSql.CommandsOn("INSERT INTO FW07_APPUSER").Single().Parameter("FW07_USERNAME"));
            var memberships = FakeSql.CommandsOn("INSERT INTO FW00_GRPUSRASSOC");
            Assert.Equal(2, memberships.Count);
            Assert.All(memberships, m => Assert.Equal(42, m.Parameter("FW00_ID_FW07")));
            Assert.Equal(new object[] { 3, 5 }, memberships.Select(m => m.Parameter("FW00_ID_FW06")));
            Assert.Equal(new object[] { (byte)0, (byte)1 }, memberships.Select(m => m.Parameter("FW00_FLGPREF")));
        }

        [Fact]
        public void InsertUserWithGroups_WithoutGroups_StoresNothing()
        {
            var service = new BizFactory().CreateService<IUtenteGruppoService>();

            Assert.False(service.InsertUserWithGroups(User(service), new List<GruppoFW>(), "VEN"));

            Assert.Empty(FakeSql.CommandsOn("INSERT INTO"));
        }

        [Fact]
        public void GetGroupsByUser_ReadsTheMembershipsOfTheUser()
        {
            FakeSql.Answer("FW00_GRPUSRASSOC", new object[] { "Id:Int32", "IdFw06:Int32", "IdFw07:Int32", "FlgPref:Byte" },
                new object[] { 1, 3, 42, (byte)0 }, new object[] { 2, 5, 42, (byte)1 }, new object[] { 3, 3, 7, (byte)1 });

            var groups = new BizFactory().CreateService<IUtenteGruppoService>().GetGroupsByUser(new GetGroupsByUtenteRequest { idUtente = 42 });

            Assert.Equal(new[] { 3, 5 }, groups.Select(g => g.Id));
        }

        [Fact]
        public void SearchUserByUsername_ReadsTheUserByItsName()
        {
            FakeSql.Answer("FW07_APPUSER", new object[] { "Id:Int32", "Codice", "Username", "Descr", "CodiceFw06" },
                new object[] { 42, "LBIANCHI", "luca.bianchi", "Luca Bianchi", "VEN" }, new object[] { 43, "MVERDI", "marco.verdi", "Marco Verdi", "ADM" });

            var user = new BizFactory().CreateService<IUtenteGruppoService>().SearchUserByUsername("marco.verdi");

            Assert.Equal(43, user.Id);
            Assert.Equal("MVERDI", user.Codice);
        }

        [Fact]
        public void ElaboraUtente_NegativeId_IsAnError()
        {
            var service = new BizFactory().CreateService<IUtenteService>();

            Assert.False(service.ElaboraUtente(new ElaboraUtenteRequest { id = -1 }).OperationSuccedeed);
            Assert.True(service.ElaboraUtente(new ElaboraUtenteRequest { id = 42 }).OperationSuccedeed);
        }
    }
}
