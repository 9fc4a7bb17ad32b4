// Test helper: opens a server session on the fake SQL Server provider (FakeDb.cs, shared with
// Domain.Tests) with the connection of App.config, and queues the metadata tables of the test module
// of Model.cs: biz DocumentoBiz (root Documento, with its rows RigaDocumento, keyed by company) and
// the long-operation biz ElaboraBiz (root Elabora).
using System;
using System.Reflection;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared;
using Domain.Tests;
using Xunit;

namespace Query.Tests
{
    [CollectionDefinition("Session")]
    public class SessionCollection { }

    public static class TestSession
    {
        private static readonly object[] UserColumns = { "UserId:Int32", "IsAdmin:Int32", "Id:Int32", "Code", "Description", "LangCode" };
        private const int AziendeRef = (int)FormatTypeEnum.AZIENDE_REF;

        static TestSession()
        {
            // The module's assemblies, named by the metadata's naming rule, are this one.
            AppDomain.CurrentDomain.AssemblyResolve += (sender, args) =>
            {
                var name = new AssemblyName(args.Name).Name;
                return name == "SolraDex.Alyante.Test" || name == "SolraDex.Alyante.Biz.Test" ? typeof(TestSession).Assembly : null;
            };
            FakeDatabase.Install();
        }

        /// <summary>
        /// A session of company 1 with the test module's metadata read afresh.
        /// </summary>
        public static ISession Open()
        {
            FakeDatabase.Reset();
            FakeDatabase.Answer("FW07_APPUSER", UserColumns, new object[] { 12, 1, 3, "ADM", "Amministratori", "it" });
            AnswerMetadata();
            var account = new UserAccount { UserName = "mario", Password = "secret" };
            var configuration = new UserConfiguration { CompanyCode = "1", WorkingDate = DateTime.Today };
            ((IUserConfiguration)configuration).ConnectionStringName = "AlyanteTest";
            var session = SessionProviderManager.Current.CreateSession(account, configuration);
            ((DescriptorProvider)FrameworkServices.DescriptorProvider).CacheInvalidate();
            return session;
        }

        public static void Close()
        {
            SessionProviderManager.Current.DestroyCurrentSession();
        }

        private static void AnswerMetadata()
        {
            FakeDatabase.Answer("FW_META_BIZ",
                new object[] { "BizName", "RootEntityName", "IsRemoved:Boolean", "ComponentName", "BaseClassName", "EmbeddedBizType:Int32" },
                new object[] { "DocumentoBiz", "Documento", false, "Test", null, (int)EmbeddedBizTypeEnum.Standard },
                // The long-operation biz: its parameters are not stored in a table.
                new object[] { "ElaboraBiz", "Elabora", false, "Test", null, (int)EmbeddedBizTypeEnum.NotDBMapped });
            FakeDatabase.Answer("FW_ENTITY_DEFINITION",
                // The biz name comes first: the entity's biz is read as the first column.
                new object[] { "CertainlyBizName", "EntityName", "IsRemoved:Boolean", "EmbeddedEntityType:Int32" },
                new object[] { "DocumentoBiz", "Documento", false, (int)EmbeddedEntityTypeEnum.User },
                new object[] { "DocumentoBiz", "RigaDocumento", false, (int)EmbeddedEntityTypeEnum.User },
                new object[] { "ElaboraBiz", "Elabora", false, (int)EmbeddedEntityTypeEnum.User });
            FakeDatabase.Answer("FW_ENTITY_ELEMENT",
                new object[] { "EntityName", "PropertyName", "PropertyType", "IsEntityKey:Boolean", "NumOrder:Int32", "Mandatory:Boolean", "IsRemoved:Boolean", "IsDescription:Boolean", "MaxLength:Int32", "GEType:Int32" },
                new object[] { "Documento", "Azienda", "System.Int32", true, 1, true, false, false, null, AziendeRef },
                new object[] { "Documento", "Numero", "System.Int32", true, 2, true, false, false, null, 0 },
                new object[] { "Documento", "Cliente", "System.String", false, 3, true, false, true, 40, 0 },
                new object[] { "Documento", "Totale", "System.Decimal", false, 4, false, false, false, null, 0 },
                new object[] { "RigaDocumento", "Azienda", "System.Int32", true, 1, true, false, false, null, AziendeRef },
                new object[] { "RigaDocumento", "NumeroDocumento", "System.Int32", true, 2, true, false, false, null, 0 },
                new object[] { "RigaDocumento", "Riga", "System.Int32", true, 3, true, false, false, null, 0 },
                new object[] { "RigaDocumento", "Articolo", "System.String", false, 4, false, false, true, 20, 0 },
                new object[] { "Elabora", "Anno", "System.Int32", true, 1, true, false, false, null, 0 });
            FakeDatabase.Answer("FW_ENTITY_MAP",
                new object[] { "EntityName", "PropertyName", "TableName", "FieldName", "PrimaryKey:Boolean", "IsRemoved:Boolean", "TypeName", "FieldStoreType:Int32" },
                new object[] { "Documento", "Azienda", "DOC_TESTATA", "DOC_AZIENDA", true, false, "int", 0 },
                new object[] { "Documento", "Numero", "DOC_TESTATA", "DOC_NUMERO", true, false, "int", 0 },
                new object[] { "Documento", "Cliente", "DOC_TESTATA", "DOC_CLIENTE", false, false, "varchar", 0 },
                new object[] { "Documento", "Totale", "DOC_TESTATA", "DOC_TOTALE", false, false, "decimal", 0 },
                new object[] { "RigaDocumento", "Azienda", "DOC_RIGHE", "DOR_AZIENDA", true, false, "int", 0 },
                new object[] { "RigaDocumento", "NumeroDocumento", "DOC_RIGHE", "DOR_NUMERO", true, false, "int", 0 },
                new object[] { "RigaDocumento", "Riga", "DOC_RIGHE", "DOR_RIGA", true, false, "int", 0 },
                new object[] { "RigaDocumento", "Articolo", "DOC_RIGHE", "DOR_ARTICOLO", false, false, "char", 0 });
            FakeDatabase.Answer("FW_ENTITY_INTERNAL_RELATIONS",
                new object[] { "PrincipalEntityName", "DependentEntityName", "InternalRelationName", "PrincipalMultiplicity", "DependentMultiplicity", "PrincipalNavigationPropertyName", "IsRemoved:Boolean", "IsFreeExtension:Boolean" },
                new object[] { "Documento", "RigaDocumento", "DocumentoRighe", "1", "*", "Righe", false, false });
            FakeDatabase.Answer("FW_INTERNAL_RELATIONS_PROPS",
                new object[] { "PrincipalEntityName", "DependentEntityName", "InternalRelationName", "PrincipalPropertyName", "DependentPropertyName", "IsRemoved:Boolean" },
                new object[] { "Documento", "RigaDocumento", "DocumentoRighe", "Azienda", "Azienda", false },
                new object[] { "Documento", "RigaDocumento", "DocumentoRighe", "Numero", "NumeroDocumento", false });
        }
    }
}
