// Test helper: opens a server session on the fake SQL Server provider (ModuleCO.Tests' FakeSql) with
// the connection of App.config, and queues the metadata tables that describe the PD entities a test
// uses (their biz, properties, columns and internal relations), as the descriptors tables would. A
// company key ("#DittaCg18") carries the company format type, so the managers fill it from the
// session's company, as with the real metadata.
using System;
using System.Collections.Generic;
using ModuleCO.Tests;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared;

namespace ModulePD.Tests
{
    public class PdSession : IDisposable
    {
        private const int CompanyFormat = 25;
        private static readonly object[] UserColumns = { "UserId:Int32", "IsAdmin:Int32", "Id:Int32", "Code", "Description", "LangCode" };
        private static readonly object[] CompanyColumns = { "Codice:Decimal", "RagioneSociale", "GruppoPDC:Decimal", "FlgConind:Decimal", "CodRicBil:Decimal", "CodRiclassificazione:Decimal", "CodicePDC:Decimal", "CodiceVdS:Decimal", "CodiceLingua" };

        private readonly List<object[]> _biz = new List<object[]>();
        private readonly List<object[]> _entities = new List<object[]>();
        private readonly List<object[]> _elements = new List<object[]>();
        private readonly List<object[]> _maps = new List<object[]>();
        private readonly List<object[]> _relations = new List<object[]>();
        private readonly List<object[]> _relationProps = new List<object[]>();

        static PdSession()
        {
            FakeSql.Install();
        }

        public PdSession()
        {
            FakeSql.Reset();
        }

        public PdSession Biz(string bizName, string rootEntity, string component)
        {
            _biz.Add(new object[] { bizName, rootEntity, false, component, null, (int)EmbeddedBizTypeEnum.Standard });
            return this;
        }

        /// <summary>
        /// An entity of a biz stored in a table; each property is "Name:System.Type:COLUMN", with
        /// '*' before the name for a key and '#' for the company key.
        /// </summary>
        public PdSession Entity(string entityName, string bizName, string table, params string[] properties)
        {
            _entities.Add(new object[] { bizName, entityName, bizName, false, (int)EmbeddedEntityTypeEnum.User });
            var order = 0;
            foreach (var property in properties)
            {
                var parts = property.Split(':');
                var company = parts[0].StartsWith("#");
                var key = company || parts[0].StartsWith("*");
                var name = parts[0].TrimStart('*', '#');
                order++;
                _elements.Add(new object[] { entityName, name, parts[1], key, order, key, false, false, null, company ? CompanyFormat : 0 });
                _maps.Add(new object[] { entityName, name, table, parts[2], key, false, parts[1] == "System.String" ? "varchar" : "decimal", 0 });
            }
            return this;
        }

        /// <summary>A multiple internal relation: principal.navigation holds the dependents, joined principal.p = dependent.d.</summary>
        public PdSession Children(string principal, string navigation, string dependent, params string[] joins)
        {
            return Relation(principal, navigation, dependent, "*", joins);
        }

        /// <summary>A single internal relation: principal.navigation holds at most one dependent.</summary>
        public PdSession Single(string principal, string navigation, string dependent, params string[] joins)
        {
            return Relation(principal, navigation, dependent, "0..1", joins);
        }

        private PdSession Relation(string principal, string navigation, string dependent, string multiplicity, string[] joins)
        {
            var name = principal + navigation;
            _relations.Add(new object[] { principal, dependent, name, "1", multiplicity, navigation, false, false });
            foreach (var join in joins)
            {
                var pair = join.Split('=');
                _relationProps.Add(new object[] { principal, dependent, name, pair[0], pair[1], false });
            }
            return this;
        }

        /// <summary>Opens the session of user "mario" on company 1 (CG18_ANADITTABASE answers it).</summary>
        public PdSession Open()
        {
            FakeSql.Answer("FW07_APPUSER", UserColumns, new object[] { 12, 1, 3, "ADM", "Amministratori", "it" });
            FakeSql.Answer("CG18_ANADITTABASE", CompanyColumns, new object[] { 1m, "AZIENDA UNO SRL", 1m, 0m, 2m, 3m, 4m, 5m, "IT " });
            FakeSql.Answer("FW_META_BIZ", new object[] { "BizName", "RootEntityName", "IsRemoved:Boolean", "ComponentName", "BaseClassName", "EmbeddedBizType:Int32" }, _biz.ToArray());
            FakeSql.Answer("FW_ENTITY_DEFINITION", new object[] { "BizName", "EntityName", "CertainlyBizName", "IsRemoved:Boolean", "EmbeddedEntityType:Int32" }, _entities.ToArray());
            FakeSql.Answer("FW_ENTITY_ELEMENT", new object[] { "EntityName", "PropertyName", "PropertyType", "IsEntityKey:Boolean", "NumOrder:Int32", "Mandatory:Boolean", "IsRemoved:Boolean", "IsDescription:Boolean", "MaxLength:Int32", "GEType:Int32" }, _elements.ToArray());
            FakeSql.Answer("FW_ENTITY_MAP", new object[] { "EntityName", "PropertyName", "TableName", "FieldName", "PrimaryKey:Boolean", "IsRemoved:Boolean", "TypeName", "FieldStoreType:Int32" }, _maps.ToArray());
            FakeSql.Answer("FW_ENTITY_INTERNAL_RELATIONS", new object[] { "PrincipalEntityName", "DependentEntityName", "InternalRelationName", "PrincipalMultiplicity", "DependentMultiplicity", "PrincipalNavigationPropertyName", "IsRemoved:Boolean", "IsFreeExtension:Boolean" }, _relations.ToArray());
            FakeSql.Answer("FW_INTERNAL_RELATIONS_PROPS", new object[] { "PrincipalEntityName", "DependentEntityName", "InternalRelationName", "PrincipalPropertyName", "DependentPropertyName", "IsRemoved:Boolean" }, _relationProps.ToArray());
            var account = new UserAccount { UserName = "mario", Password = "secret" };
            var configuration = new UserConfiguration { CompanyCode = "1", WorkingDate = DateTime.Today };
            ((IUserConfiguration)configuration).ConnectionStringName = "AlyanteTest";
            SessionProviderManager.Current.CreateSession(account, configuration);
            ((DescriptorProvider)FrameworkServices.DescriptorProvider).CacheInvalidate();
            return this;
        }

        public void Dispose()
        {
            SessionProviderManager.Current.DestroyCurrentSession();
        }
    }
}
