// Test helper: the session and metadata of Domain.Tests (TestSession), with the BizName column of
// FW_ENTITY_DEFINITION that the entity-to-biz lookup reads and entity kinds the generator takes.
using System;
using Domain.Tests;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Shared;

namespace DevTools.Tests
{
    public sealed class MetadataSession : IDisposable
    {
        /// <summary>
        /// With withFormats the columns carry the display formats the project generator takes.
        /// </summary>
        public MetadataSession(bool withFormats = false)
        {
            TestSession.Open();
            ((DescriptorProvider)DescriptorProvider.Instance).CacheInvalidate();
            FakeDatabase.Answer("FW_ENTITY_DEFINITION",
                new object[] { "BizName", "EntityName", "CertainlyBizName", "IsRemoved:Boolean", "EmbeddedEntityType:Int32" },
                new object[] { "OrdineBiz", "Ordine", "OrdineBiz", false, (int)EmbeddedEntityTypeEnum.Transaction },
                new object[] { "OrdineBiz", "RigaOrdine", "OrdineBiz", false, (int)EmbeddedEntityTypeEnum.StaticData });
            if (!withFormats)
                return;
            FakeDatabase.Answer("FW_ENTITY_ELEMENT",
                new object[] { "EntityName", "PropertyName", "PropertyType", "IsEntityKey:Boolean", "NumOrder:Int32", "Mandatory:Boolean", "IsRemoved:Boolean", "IsDescription:Boolean", "MaxLength:Int32", "GEType:Int32" },
                new object[] { "Ordine", "Numero", "System.Decimal", true, 1, true, false, false, 10, (int)FormatTypeEnum.IsInteger },
                new object[] { "Ordine", "Cliente", "System.String", false, 2, true, false, true, 40, (int)FormatTypeEnum.IsSimpleText },
                new object[] { "Ordine", "Totale", "System.Decimal", false, 3, false, false, false, null, (int)FormatTypeEnum.IsMoney },
                new object[] { "RigaOrdine", "NumeroOrdine", "System.Decimal", true, 1, true, false, false, 10, (int)FormatTypeEnum.IsInteger },
                new object[] { "RigaOrdine", "Riga", "System.Int32", true, 2, true, false, false, 5, (int)FormatTypeEnum.IsInteger },
                new object[] { "RigaOrdine", "Articolo", "System.String", false, 3, false, false, true, 20, (int)FormatTypeEnum.IsSimpleText });
        }

        public void Dispose()
        {
            TestSession.Close();
        }
    }
}
