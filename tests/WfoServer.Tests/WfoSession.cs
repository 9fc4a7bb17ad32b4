// Test helper: opens a server session on the in-memory SQL Server provider (FakeDb.cs) with the
// connection of App.config, and queues the metadata of a small document entity: Documento (keyed by
// company and number, with customer, total and date) with its rows RigaDocumento (Righe), and the
// currencies ValutaCO of the CO tables.
using System;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared;
using Domain.Tests;
using Xunit;

namespace WfoServer.Tests
{
    [CollectionDefinition("Session")]
    public class SessionCollection { }

    public static class WfoSession
    {
        private static readonly object[] UserColumns = { "UserId:Int32", "IsAdmin:Int32", "Id:Int32", "Code", "Description", "LangCode" };
        private const int AziendeRef = (int)FormatTypeEnum.AZIENDE_REF;

        static WfoSession()
        {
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
                new object[] { "ValutaCOBiz", "ValutaCO", false, "CO_TabelleModulo", null, (int)EmbeddedBizTypeEnum.Standard });
            FakeDatabase.Answer("FW_ENTITY_DEFINITION",
                new object[] { "CertainlyBizName", "EntityName", "IsRemoved:Boolean", "EmbeddedEntityType:Int32" },
                new object[] { "DocumentoBiz", "Documento", false, (int)EmbeddedEntityTypeEnum.User },
                new object[] { "DocumentoBiz", "RigaDocumento", false, (int)EmbeddedEntityTypeEnum.User },
                new object[] { "ValutaCOBiz", "ValutaCO", false, (int)EmbeddedEntityTypeEnum.User });
            FakeDatabase.Answer("FW_ENTITY_ELEMENT",
                new object[] { "EntityName", "PropertyName", "PropertyType", "IsEntityKey:Boolean", "NumOrder:Int32", "Mandatory:Boolean", "IsRemoved:Boolean", "IsDescription:Boolean", "MaxLength:Int32", "Scale:Int32", "GEType:Int32" },
                new object[] { "Documento", "Azienda", "System.Int32", true, 1, true, false, false, 5, 0, AziendeRef },
                new object[] { "Documento", "Numero", "System.Int32", true, 2, true, false, false, 9, 0, 0 },
                new object[] { "Documento", "Cliente", "System.String", false, 3, true, false, true, 40, 0, (int)FormatTypeEnum.String },
                new object[] { "Documento", "Totale", "System.Decimal", false, 4, false, false, false, 18, 4, 0 },
                new object[] { "Documento", "DataDoc", "System.DateTime", false, 5, false, false, false, null, null, 0 },
                new object[] { "Documento", "Sconto", "System.Decimal", false, 6, false, false, false, 5, 2, 0 },
                new object[] { "Documento", "Sigla", "System.Char", false, 7, false, false, false, 1, 0, 0 },
                new object[] { "RigaDocumento", "Azienda", "System.Int32", true, 1, true, false, false, 5, 0, AziendeRef },
                new object[] { "RigaDocumento", "NumeroDocumento", "System.Int32", true, 2, true, false, false, 9, 0, 0 },
                new object[] { "RigaDocumento", "Riga", "System.Int32", true, 3, true, false, false, 5, 0, 0 },
                new object[] { "RigaDocumento", "Articolo", "System.String", false, 4, false, false, true, 20, 0, (int)FormatTypeEnum.String },
                new object[] { "ValutaCO", "Codice", "System.String", true, 1, true, false, false, 3, 0, (int)FormatTypeEnum.String },
                new object[] { "ValutaCO", "Descrizione", "System.String", false, 2, true, false, true, 30, 0, (int)FormatTypeEnum.String });
            FakeDatabase.Answer("FW_ENTITY_MAP",
                new object[] { "EntityName", "PropertyName", "TableName", "FieldName", "PrimaryKey:Boolean", "IsRemoved:Boolean", "TypeName", "FieldStoreType:Int32" },
                new object[] { "Documento", "Azienda", "DOC_TESTATA", "DOC_AZIENDA", true, false, "int", 0 },
                new object[] { "Documento", "Numero", "DOC_TESTATA", "DOC_NUMERO", true, false, "int", 0 },
                new object[] { "Documento", "Cliente", "DOC_TESTATA", "DOC_CLIENTE", false, false, "varchar", 0 },
                new object[] { "Documento", "Totale", "DOC_TESTATA", "DOC_TOTALE", false, false, "decimal", 0 },
                new object[] { "Documento", "DataDoc", "DOC_TESTATA", "DOC_DATA", false, false, "datetime", 0 },
                new object[] { "Documento", "Sconto", "DOC_TESTATA", "DOC_SCONTO", false, false, "decimal", 0 },
                new object[] { "Documento", "Sigla", "DOC_TESTATA", "DOC_SIGLA", false, false, "char", 0 },
                new object[] { "RigaDocumento", "Azienda", "DOC_RIGHE", "DOR_AZIENDA", true, false, "int", 0 },
                new object[] { "RigaDocumento", "NumeroDocumento", "DOC_RIGHE", "DOR_NUMERO", true, false, "int", 0 },
                new object[] { "RigaDocumento", "Riga", "DOC_RIGHE", "DOR_RIGA", true, false, "int", 0 },
                new object[] { "RigaDocumento", "Articolo", "DOC_RIGHE", "DOR_ARTICOLO", false, false, "char", 0 },
                new object[] { "ValutaCO", "Codice", "CG08_VALUTE", "CG08_CODICE", true, false, "varchar", 0 },
                new object[] { "ValutaCO", "Descrizione", "CG08_VALUTE", "CG08_DESCR", false, false, "varchar", 0 });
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
