// Test helper: opens a server session on the fake SQL Server provider (FakeDb.cs) with the
// connection of App.config, and queues the metadata tables that describe the test module of
// Model.cs (biz OrdineBiz, root entity Ordine with its rows RigaOrdine).
using System;
using System.Reflection;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.Shared;

namespace Domain.Tests
{
    public static class TestSession
    {
        private static readonly object[] UserColumns = { "UserId:Int32", "IsAdmin:Int32", "Id:Int32", "Code", "Description", "LangCode" };

        static TestSession()
        {
            // The module's assemblies, named by the metadata's naming rule, are this one.
            AppDomain.CurrentDomain.AssemblyResolve += (sender, args) =>
            {
                var name = new AssemblyName(args.Name).Name;
                return name == "SolraDex.Alyante.Test" || name == "SolraDex.Alyante.Biz.Test" || name == "Domain.Biz.Tests"
                    ? typeof(TestSession).Assembly
                    : null;
            };
            FakeDatabase.Install();
        }

        public static ISession Open()
        {
            FakeDatabase.Reset();
            FakeDatabase.Answer("FW07_APPUSER", UserColumns, new object[] { 12, 1, 3, "ADM", "Amministratori", "it" });
            AnswerMetadata();
            var account = new UserAccount { UserName = "mario", Password = "secret" };
            var configuration = new UserConfiguration { CompanyCode = "1", WorkingDate = DateTime.Today };
            ((IUserConfiguration)configuration).ConnectionStringName = "AlyanteTest";
            return SessionProviderManager.Current.CreateSession(account, configuration);
        }

        public static void Close()
        {
            SessionProviderManager.Current.DestroyCurrentSession();
        }

        private static void AnswerMetadata()
        {
            FakeDatabase.Answer("FW_META_BIZ",
                new object[] { "BizName", "RootEntityName", "IsRemoved:Boolean", "ComponentName", "BaseClassName", "EmbeddedBizType:Int32" },
                new object[] { "OrdineBiz", "Ordine", false, "Test", null, (int)EmbeddedBizTypeEnum.Standard });
            FakeDatabase.Answer("FW_ENTITY_DEFINITION",
                new object[] { "EntityName", "CertainlyBizName", "IsRemoved:Boolean", "EmbeddedEntityType:Int32" },
                new object[] { "Ordine", "OrdineBiz", false, (int)EmbeddedEntityTypeEnum.User },
                new object[] { "RigaOrdine", "OrdineBiz", false, (int)EmbeddedEntityTypeEnum.User });
            FakeDatabase.Answer("FW_ENTITY_ELEMENT",
                new object[] { "EntityName", "PropertyName", "PropertyType", "IsEntityKey:Boolean", "NumOrder:Int32", "Mandatory:Boolean", "IsRemoved:Boolean", "IsDescription:Boolean", "MaxLength:Int32" },
                new object[] { "Ordine", "Numero", "System.Decimal", true, 1, true, false, false, null },
                new object[] { "Ordine", "Cliente", "System.String", false, 2, true, false, true, 40 },
                new object[] { "Ordine", "Totale", "System.Decimal", false, 3, false, false, false, null },
                new object[] { "RigaOrdine", "NumeroOrdine", "System.Decimal", true, 1, true, false, false, null },
                new object[] { "RigaOrdine", "Riga", "System.Int32", true, 2, true, false, false, null },
                new object[] { "RigaOrdine", "Articolo", "System.String", false, 3, false, false, true, 20 });
            FakeDatabase.Answer("FW_ENTITY_MAP",
                new object[] { "EntityName", "PropertyName", "TableName", "FieldName", "PrimaryKey:Boolean", "IsRemoved:Boolean", "TypeName", "FieldStoreType:Int32" },
                new object[] { "Ordine", "Numero", "ORD_TESTATA", "ORD_NUMERO", true, false, "decimal", 0 },
                new object[] { "Ordine", "Cliente", "ORD_TESTATA", "ORD_CLIENTE", false, false, "varchar", 0 },
                new object[] { "Ordine", "Totale", "ORD_TESTATA", "ORD_TOTALE", false, false, "decimal", 0 },
                new object[] { "RigaOrdine", "NumeroOrdine", "ORD_RIGHE", "ORR_NUMERO", true, false, "decimal", 0 },
                new object[] { "RigaOrdine", "Riga", "ORD_RIGHE", "ORR_RIGA", true, false, "int", 0 },
                new object[] { "RigaOrdine", "Articolo", "ORD_RIGHE", "ORR_ARTICOLO", false, false, "varchar", 0 });
            FakeDatabase.Answer("FW_ENTITY_INTERNAL_RELATIONS",
                new object[] { "PrincipalEntityName", "DependentEntityName", "InternalRelationName", "PrincipalMultiplicity", "DependentMultiplicity", "PrincipalNavigationPropertyName", "IsRemoved:Boolean", "IsFreeExtension:Boolean" },
                new object[] { "Ordine", "RigaOrdine", "OrdineRighe", "1", "*", "Righe", false, false });
            FakeDatabase.Answer("FW_INTERNAL_RELATIONS_PROPS",
                new object[] { "PrincipalEntityName", "DependentEntityName", "InternalRelationName", "PrincipalPropertyName", "DependentPropertyName", "IsRemoved:Boolean" },
                new object[] { "Ordine", "RigaOrdine", "OrdineRighe", "Numero", "NumeroOrdine", false });
            FakeDatabase.Answer("FW_ENTITY_DLEVEL",
                new object[] { "EntityName", "DeserializationName", "DeserializationLevel", "IsRemoved:Boolean" },
                new object[] { "Ordine", "DL_OrdineConRighe", "[Righe]", false });
        }
    }
}
