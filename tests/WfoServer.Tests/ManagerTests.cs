using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;
using Domain.Tests;
using SolraDex.AlyCE.IoC;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Services;
using SolraDex.FenriVia.WFO.Common;
using SolraDex.FenriVia.WFO.Managers;
using Xunit;

namespace WfoServer.Tests
{
    /// <summary>
    /// 117's managers as the handlers reach them once the session is open: found in the container by
    /// the entity name of the request, reading their query descriptor from the database and working
    /// through the converters and the DAL (the SQL Server provider answered in memory).
    /// </summary>
    [Collection("Session")]
    public class ManagerTests : IDisposable
    {
        static ManagerTests()
        {
            // What the handlers' start does with the managers' assembly found in the host's folder.
            new IoCRegistration().Register(IoCContainer.Instance);
        }

        public ManagerTests()
        {
            WfoSession.Open();
        }

        public void Dispose()
        {
            WfoSession.Close();
        }

        [Fact]
        public void EveryManager_IsFoundByItsEntityName()
        {
            var managers = IoCContainer.Instance.ResolveAll<IManager>().ToList();

            Assert.Equal(41, managers.Count);
            // The handlers refuse a manager whose entity differs from the name it was found by.
            foreach (var manager in managers)
                Assert.Equal(manager.GetType(), IoCContainer.Instance.Resolve<IManager>(manager.EntityName).GetType());
            Assert.IsType<NoEntityServiceManager>(IoCContainer.Instance.Resolve<IManager>("noentity"));
        }

        [Fact]
        public void ListManager_ReadsAPageOfItsStoredQuery()
        {
            // The query of the currencies list, as the descriptor repository holds it.
            var root = FrameworkServices.MetadataInspector.GetRoot("ValutaCO");
            var query = new QueryDescriptor { Id = Guid.NewGuid(), Root = root };
            query.Descriptions["it"] = "ValutaElenco";
            query.SelectList.Add(root.Childs.Find("Codice"));
            query.SelectList.Add(root.Childs.Find("Descrizione"));
            FakeDatabase.Answer("FW_QUERY_DESCRIPTORS", new object[] { "Id:Guid", "Description", "Xml", "CustomizationLevel:Byte", "QueryName" },
                new object[] { query.Id, "Valute", query.ToXml().ToString(), (byte)0, "ValutaElenco" });
            FakeDatabase.Answer("serverproperty", new object[] { "Version" }, new object[] { "13" });
            FakeDatabase.Answer("CG08_VALUTE", new object[] { "ValutaCO_Codice", "ValutaCO_Descrizione" },
                new object[] { "EUR", "Euro" }, new object[] { "USD", "Dollaro USA" });

            var manager = IoCContainer.Instance.Resolve<IManager>("ValutaElenco");
            var lista = manager.GetEntityList(null, "ArticoloMG_Valuta", "ValutaElenco", "Eu", 1, 20).Root;

            Assert.Equal("ValutaElenco", FakeDatabase.CommandsOn("FW_QUERY_DESCRIPTORS_REPOSITORY").Single().Parameter("queryName"));
            var select = FakeDatabase.CommandsOn("FROM [CG08_VALUTE]").Single();
            Assert.Contains("[ValutaCO].[CG08_DESCR] LIKE @v_1", select.CommandText);
            Assert.Contains("FETCH NEXT 20 ROWS ONLY", select.CommandText);
            Assert.Equal("ValutaElenco", (string)lista.Attribute("tipo"));
            Assert.Equal(new[] { "EUR", "USD" }, lista.Elements("CHIAVE").Select(k => (string)k.Element("ValutaCO_Codice")));
            Assert.Equal(new[] { "Euro", "Dollaro USA" }, lista.Elements("VALORI").Select(v => (string)v));
        }

        [Fact]
        public void ListManager_WithoutItsStoredQuery_Fails()
        {
            var manager = IoCContainer.Instance.Resolve<IManager>("ValutaElenco");

            var error = Assert.Throws<InvalidOperationException>(() => manager.GetEntityStructure());
            Assert.Contains("ValutaElenco", error.Message);
        }

        [Fact]
        public void NoEntityManager_SetsTheStateOfARecord()
        {
            var manager = IoCContainer.Instance.Resolve<IManager>("noentity");
            var service = manager.GetApplicationServices().Single();
            Assert.Equal("noentity/esegui/setstato", service.Url);

            manager.HandleEvent(CommonEvents.Esegui, new XDocument(), "{}", "setstato",
                new Dictionary<string, object> { { "idstato", "3" }, { "idflusso", "2" }, { "guid", "7f0c" } });

            var procedure = FakeDatabase.CommandsOn("SPCO_SETFLUSSOSTATO").Single();
            Assert.Equal("7f0c", procedure.Parameter("GUID"));
            Assert.Equal(2, procedure.Parameter("CODFLUSSO"));
            Assert.Equal(3, procedure.Parameter("CODSTATO"));
            // The session's user.
            Assert.Equal(12, Convert.ToInt32(procedure.Parameter("IDUTENTE")));
        }

        [Fact]
        public void NoEntityManager_RefusesAStateThatIsNotANumber_AndOtherEvents()
        {
            var manager = IoCContainer.Instance.Resolve<IManager>("noentity");

            Assert.Throws<ArgumentException>(() => manager.HandleEvent(CommonEvents.Esegui, new XDocument(), "{}", "setstato",
                new Dictionary<string, object> { { "idstato", "tre" }, { "idflusso", "2" }, { "guid", "7f0c" } }));
            Assert.Throws<NotImplementedException>(() => manager.HandleEvent(CommonEvents.Crea, new XDocument(), "{}", null, null));
            Assert.Empty(FakeDatabase.CommandsOn("SPCO_SETFLUSSOSTATO"));
        }

        [Fact]
        public void EntityManagers_AnswerTheWorkflowEvents()
        {
            var articolo = IoCContainer.Instance.Resolve<IManager>("ArticoloWFO");

            Assert.Equal(new[] { "crea", "aggiorna", "approvazione" }, articolo.GetApplicationEvents().Select(e => e.EventName));
            // An update needs the changed properties; an event the manager does not know is refused.
            Assert.Throws<ArgumentNullException>(() => articolo.HandleEvent(CommonEvents.Aggiorna, new XDocument(), "", null, null));
            Assert.Throws<NotImplementedException>(() => articolo.HandleEvent("annulla", new XDocument(), "{}", null, null));
        }
    }
}
