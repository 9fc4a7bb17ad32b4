using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;
using Domain.Tests;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Permissions;
using SolraDex.AlyCE.IoC;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.DomainModel;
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
        public void CustomerUpdate_ThatTheBizDoesNotPublish_Fails()
        {
            FakeDatabase.Answer("FW_META_BIZ",
                new object[] { "BizName", "RootEntityName", "IsRemoved:Boolean", "ComponentName", "BaseClassName", "EmbeddedBizType:Int32" },
                new object[] { "ClienteFornitoreMGBiz", "ClienteFornitoreMG", false, "MG_TabelleModulo", null, (int)EmbeddedBizTypeEnum.Standard },
                new object[] { "PubblicazioneAttualeCOBiz", "PubblicazioneAttualeCO", false, "CO_Extendibility", null, (int)EmbeddedBizTypeEnum.Standard });
            FakeDatabase.Answer("FW_ENTITY_DEFINITION",
                new object[] { "CertainlyBizName", "EntityName", "IsRemoved:Boolean", "EmbeddedEntityType:Int32" },
                new object[] { "ClienteFornitoreMGBiz", "ClienteFornitoreMG", false, (int)EmbeddedEntityTypeEnum.User },
                new object[] { "PubblicazioneAttualeCOBiz", "PubblicazioneAttualeCO", false, (int)EmbeddedEntityTypeEnum.User });
            FakeDatabase.Answer("FW_ENTITY_ELEMENT",
                new object[] { "EntityName", "PropertyName", "PropertyType", "IsEntityKey:Boolean", "NumOrder:Int32", "Mandatory:Boolean", "IsRemoved:Boolean", "IsDescription:Boolean", "MaxLength:Int32", "Scale:Int32", "GEType:Int32" },
                new object[] { "ClienteFornitoreMG", "DittaCg18", "System.Decimal", true, 1, true, false, false, 5, 0, 0 },
                new object[] { "ClienteFornitoreMG", "TipoCf", "System.Decimal", true, 2, true, false, false, 1, 0, 0 },
                new object[] { "ClienteFornitoreMG", "CliFor", "System.Decimal", true, 3, true, false, false, 8, 0, 0 },
                new object[] { "ClienteFornitoreMG", "Contratto", "System.String", false, 4, false, false, true, 20, 0, (int)FormatTypeEnum.String },
                new object[] { "ClienteFornitoreMG", "Guid", "System.Guid", false, 5, false, false, false, null, null, 0 },
                new object[] { "PubblicazioneAttualeCO", "Guid", "System.Guid", true, 1, true, false, false, null, null, 0 });
            FakeDatabase.Answer("FW_ENTITY_MAP",
                new object[] { "EntityName", "PropertyName", "TableName", "FieldName", "PrimaryKey:Boolean", "IsRemoved:Boolean", "TypeName", "FieldStoreType:Int32" },
                new object[] { "ClienteFornitoreMG", "DittaCg18", "CG44_CLIFOR", "CG44_DITTA_CG18", true, false, "decimal", 0 },
                new object[] { "ClienteFornitoreMG", "TipoCf", "CG44_CLIFOR", "CG44_TIPOCF", true, false, "decimal", 0 },
                new object[] { "ClienteFornitoreMG", "CliFor", "CG44_CLIFOR", "CG44_CLIFOR", true, false, "decimal", 0 },
                new object[] { "ClienteFornitoreMG", "Contratto", "CG44_CLIFOR", "CG44_CONTRATTO", false, false, "varchar", 0 },
                new object[] { "ClienteFornitoreMG", "Guid", "CG44_CLIFOR", "CG44_GUID", false, false, "uniqueidentifier", 0 },
                new object[] { "PubblicazioneAttualeCO", "Guid", "HM38_GAMMADOCMAN", "HM38_GUID", true, false, "uniqueidentifier", 0 });
            FakeDatabase.Answer("FW_ENTITY_INTERNAL_RELATIONS",
                new object[] { "PrincipalEntityName", "DependentEntityName", "InternalRelationName", "PrincipalMultiplicity", "DependentMultiplicity", "PrincipalNavigationPropertyName", "IsRemoved:Boolean", "IsFreeExtension:Boolean" },
                new object[] { "ClienteFornitoreMG", "PubblicazioneAttualeCO", "ClienteFornitoreMGPubblicazioneAttualeCO", "1", "0..1", "PubblicazioneAttualeCO", false, false });
            FakeDatabase.Answer("FW_INTERNAL_RELATIONS_PROPS",
                new object[] { "PrincipalEntityName", "DependentEntityName", "InternalRelationName", "PrincipalPropertyName", "DependentPropertyName", "IsRemoved:Boolean" },
                new object[] { "ClienteFornitoreMG", "PubblicazioneAttualeCO", "ClienteFornitoreMGPubblicazioneAttualeCO", "Guid", "Guid", false });
            ((DescriptorProvider)FrameworkServices.DescriptorProvider).CacheInvalidate();
            var root = FrameworkServices.MetadataInspector.GetRoot("ClienteFornitoreMG");
            var query = new QueryDescriptor { Id = Guid.NewGuid(), Root = root };
            query.Descriptions["it"] = "ClienteWFO";
            query.SelectList.Add(root.Childs.Find("Contratto"));
            FakeDatabase.Answer("FW_QUERY_DESCRIPTORS", new object[] { "Id:Guid", "Description", "Xml", "CustomizationLevel:Byte", "QueryName" },
                new object[] { query.Id, "Clienti", query.ToXml().ToString(), (byte)0, "ClienteWFO" });
            FakeDatabase.Answer("CG44_CLIFOR", new object[] { "ClienteFornitoreMG_DittaCg18:Decimal", "ClienteFornitoreMG_TipoCf:Decimal", "ClienteFornitoreMG_CliFor:Decimal", "ClienteFornitoreMG_Contratto", "ClienteFornitoreMG_Guid:Guid" },
                new object[] { 1m, 0m, 42m, "C1", Guid.NewGuid() });
            // The session's user may not update customers.
            ((ICanRefreshPermissions)FrameworkServices.Session).RefreshPermission("1", new DenyUpdate());
            var entity = XDocument.Parse("<ENTITA><CHIAVE><ClienteFornitoreMG_CliFor>42</ClienteFornitoreMG_CliFor></CHIAVE></ENTITA>");

            var error = Assert.Throws<InvalidOperationException>(() => IoCContainer.Instance.Resolve<IManager>("ClienteWFO")
                .HandleEvent(CommonEvents.Aggiorna, entity, "{\"ClienteFornitoreMG_Contratto\":\"C2\"}", null, null));
            Assert.Contains("non riuscita", error.Message);
        }

        private sealed class DenyUpdate : IPermissionsProvider, IPermission
        {
            public Dictionary<string, IEnumerable<IPermission>> ReadPermissionsByContext(string context)
            {
                return new Dictionary<string, IEnumerable<IPermission>> { { "ClienteFornitoreMGBiz", new IPermission[] { this } } };
            }

            public ActionWithPermissionEnum Action { get { return ActionWithPermissionEnum.Update; } }
            public bool CanExecute { get { return false; } }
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
