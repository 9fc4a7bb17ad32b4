using System;
using System.Linq;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Services;
using Xunit;

namespace Domain.Tests
{
    /// <summary>
    /// The metadata API (142) reads the descriptors through the metadata data layer (129, loaded
    /// by its assembly name) from the metadata tables.
    /// </summary>
    [Collection("Session")]
    public class MetaDataTests : IDisposable
    {
        public MetaDataTests()
        {
            TestSession.Open();
            ((DescriptorProvider)FrameworkServices.DescriptorProvider).CacheInvalidate();
        }

        public void Dispose()
        {
            TestSession.Close();
        }

        [Fact]
        public void DescriptorProvider_ReadsBizEntitiesAndRelations_FromTheMetadataTables()
        {
            var biz = FrameworkServices.DescriptorProvider.FindDescriptorsFromBizName("OrdineBiz");

            // Activation follows the application's naming rule for component "Test".
            Assert.Equal("SolraDex.Alyante.Biz.Test.OrdineBiz", biz.TypeInfoDescriptor.Activation.FullClassName);
            Assert.Equal("SolraDex.Alyante.Biz.Test", biz.TypeInfoDescriptor.Activation.AssemblyName);
            Assert.Equal("SolraDex.Alyante.Biz.Test.OrdineBizDal", biz.DalDescriptor.TypeInfoDescriptor.Activation.FullClassName);

            var ordine = biz.EntityRoot;
            Assert.Equal("SolraDex.Alyante.Test.Ordine", ordine.TypeInfoDescriptor.Activation.FullClassName);
            var numero = ordine.Properties.Find("Numero");
            Assert.True(numero.IsKey);
            Assert.Equal("ORD_TESTATA", numero.PropertyDBMapDescriptor.TableName);
            Assert.Equal("ORD_NUMERO", numero.PropertyDBMapDescriptor.FieldName);
            Assert.Equal("Cliente", ordine.DescriptionProperty.PropertyName);

            var righe = ordine.InternalRelations.Single();
            Assert.Equal("Righe", righe.PrincipalNavigationPropertyName);
            Assert.Equal("RigaOrdine", righe.DependentEntityDescriptor.EntityName);
            Assert.Equal("ORR_NUMERO", righe.DependentAssociationProperties.Single().PropertyDBMapDescriptor.FieldName);
            Assert.Equal("[Righe]", ordine.AvailableDeserializationLevels.Single(l => l.DeserializationName == "DL_OrdineConRighe").DeserializationLevel);

            // The provider asked for the biz by name, with the name as a parameter.
            Assert.Equal("OrdineBiz", FakeDatabase.CommandsOn("FW_META_BIZ").First().Parameter("bizName"));
            // Later lookups come from the provider's cache.
            var queries = FakeDatabase.Executed.Count;
            Assert.Same(ordine, FrameworkServices.DescriptorProvider.FindDescriptorsFromRootEntityName("Ordine"));
            Assert.Equal(queries, FakeDatabase.Executed.Count);
        }

        [Fact]
        public void PropertyDescriptor_IsReadOnly_WhenItsSetterIsNotPublic()
        {
            Assert.False(new PropertyDescriptor { SetModifier = Modifier.Public }.IsReadOnly);
            Assert.True(new PropertyDescriptor { SetModifier = Modifier.Private }.IsReadOnly);
        }

        [Fact]
        public void DescriptorProvider_ExternalRelationLevel_IsTheOneTheExternalEntityDeclares()
        {
            // Both entities declare a level named DL_Base; the relation from Ordine to RigaOrdine uses it.
            FakeDatabase.Answer("FW_ENTITY_EXTERNAL_RELATIONS",
                new object[] { "PrincipalEntityName", "ExternalEntityName", "ExternalRelationName", "Multiplicity", "PrincipalNavigationPropertyName", "IsRemoved:Boolean", "IsTyped:Boolean", "IsFreeExtension:Boolean", "DeserializationName" },
                new object[] { "Ordine", "RigaOrdine", "OrdineUltimaRiga", "0..1", "UltimaRiga", false, false, false, "DL_Base" });
            FakeDatabase.Answer("FW_ENTITY_DLEVEL",
                new object[] { "EntityName", "DeserializationName", "DeserializationLevel", "IsRemoved:Boolean" },
                new object[] { "Ordine", "DL_Base", "[Righe]", false },
                new object[] { "RigaOrdine", "DL_Base", "{Articolo}", false });

            var ordine = FrameworkServices.DescriptorProvider.FindDescriptorsFromBizName("OrdineBiz").EntityRoot;

            var relation = ordine.ExternalRelations.Single();
            Assert.Equal("RigaOrdine", relation.DependentEntityDescriptor.EntityName);
            Assert.Equal("{Articolo}", relation.RelatedDLevel.DeserializationLevel);
        }
    }
}
