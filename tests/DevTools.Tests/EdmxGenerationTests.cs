using System;
using System.Data.Entity.Core.Mapping;
using System.Data.Entity.Core.Metadata.Edm;
using System.IO;
using System.Linq;
using System.Xml;
using System.Xml.Linq;
using Domain.Tests;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.EdmxGenerator;
using SolraDex.AlyCE.ProjectGenerator.CodeGeneration.GenerationOptions;
using SolraDex.AlyCE.ProjectGenerator.Workflows;
using SolraDex.AlyCE.Shared;
using Xunit;

namespace DevTools.Tests
{
    /// <summary>
    /// 145 builds the Entity Data Model of the metadata (the test module, with an order's shipment
    /// as a 1:0..1 relation) into 193's EDMX file, as its EDMX generation task does; Entity
    /// Framework's own loader reads the three parts of the saved file.
    /// </summary>
    [Collection("Session")]
    public class EdmxGenerationTests
    {
        private static void AnswerShipment()
        {
            FakeDatabase.Answer("FW_META_COMPONENT_GROUP", new object[] { "GroupName" }, new object[] { "Vendite" });
            FakeDatabase.Answer("FW_META_COMPONENT", new object[] { "ComponentName", "GroupName" }, new object[] { "Test", "Vendite" });
            FakeDatabase.Answer("FW_ENTITY_DEFINITION",
                new object[] { "BizName", "EntityName", "CertainlyBizName", "IsRemoved:Boolean", "EmbeddedEntityType:Int32" },
                new object[] { "OrdineBiz", "Ordine", "OrdineBiz", false, (int)EmbeddedEntityTypeEnum.Transaction },
                new object[] { "OrdineBiz", "Spedizione", "OrdineBiz", false, (int)EmbeddedEntityTypeEnum.StaticData });
            FakeDatabase.Answer("FW_ENTITY_ELEMENT",
                new object[] { "EntityName", "PropertyName", "PropertyType", "IsEntityKey:Boolean", "NumOrder:Int32", "Mandatory:Boolean", "IsRemoved:Boolean", "IsDescription:Boolean", "MaxLength:Int32", "GEType:Int32" },
                new object[] { "Ordine", "Numero", "System.Decimal", true, 1, true, false, false, 10, (int)FormatTypeEnum.IsInteger },
                new object[] { "Ordine", "Cliente", "System.String", false, 2, true, false, true, 40, (int)FormatTypeEnum.IsSimpleText },
                new object[] { "Spedizione", "NumeroOrdine", "System.Decimal", true, 1, true, false, false, 10, (int)FormatTypeEnum.IsInteger },
                new object[] { "Spedizione", "Vettore", "System.String", false, 2, false, false, true, 30, (int)FormatTypeEnum.Text });
            FakeDatabase.Answer("FW_ENTITY_MAP",
                new object[] { "EntityName", "PropertyName", "TableName", "FieldName", "PrimaryKey:Boolean", "IsRemoved:Boolean", "TypeName", "FieldStoreType:Int32" },
                new object[] { "Ordine", "Numero", "ORD_TESTATA", "ORD_NUMERO", true, false, "decimal", 0 },
                new object[] { "Ordine", "Cliente", "ORD_TESTATA", "ORD_CLIENTE", false, false, "varchar", 0 },
                new object[] { "Spedizione", "NumeroOrdine", "ORD_SPEDIZIONE", "OSP_NUMERO", true, false, "decimal", 0 },
                new object[] { "Spedizione", "Vettore", "ORD_SPEDIZIONE", "OSP_VETTORE", false, false, "varchar", 0 });
            FakeDatabase.Answer("FW_ENTITY_INTERNAL_RELATIONS",
                new object[] { "PrincipalEntityName", "DependentEntityName", "InternalRelationName", "PrincipalMultiplicity", "DependentMultiplicity", "PrincipalNavigationPropertyName", "IsRemoved:Boolean", "IsFreeExtension:Boolean" },
                new object[] { "Ordine", "Spedizione", "OrdineSpedizione", "1", "01", "Spedizione", false, false });
            FakeDatabase.Answer("FW_INTERNAL_RELATIONS_PROPS",
                new object[] { "PrincipalEntityName", "DependentEntityName", "InternalRelationName", "PrincipalPropertyName", "DependentPropertyName", "IsRemoved:Boolean" },
                new object[] { "Ordine", "Spedizione", "OrdineSpedizione", "Numero", "NumeroOrdine", false });
        }

        [Fact]
        public void Edmx_WithAOneToZeroOrOneRelation_LoadsInEntityFramework()
        {
            var file = Path.Combine(Path.GetTempPath(), "k6edmx_" + Guid.NewGuid().ToString("N") + ".edmx");
            using (new MetadataSession(true))
            using (GenerationContextScopeBuilder.CreateScope(new AggregateOptions { GenerateContext = true, DisableTfsIntegration = true }, new RecordingOutputManager()))
            {
                AnswerShipment();
                var task = Generator.Type("SolraDex.AlyCE.ProjectGenerator.Tasks.EdmxGenerationTask");
                var generator = Generator.New("SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Generators.EdmxGenerator", "dbo");
                var edmx = (EDMXFile)Generator.Call(generator.GetType(), "GenerateEmptyEdmx", Generator.Call(task, "GetEdmxInfo"));
                Generator.Call(generator, "GenerateEdmx", edmx);
                Generator.Call(generator, "SaveEdmx", edmx, file);
            }

            var runtime = XDocument.Load(file).Root.Elements().First(e => e.Name.LocalName == "Runtime");
            Func<string, XmlReader[]> part = name => new[] { runtime.Elements().First(e => e.Name.LocalName == name).Elements().Single().CreateReader() };
            var conceptual = new EdmItemCollection(part("ConceptualModels"));
            var store = new StoreItemCollection(part("StorageModels"));
            var mapping = new StorageMappingItemCollection(conceptual, store, part("Mappings"));

            var order = conceptual.GetItem<EntityType>("eNetModel.Ordine");
            var shipment = (NavigationProperty)order.NavigationProperties.Single();
            Assert.Equal(RelationshipMultiplicity.ZeroOrOne, shipment.ToEndMember.RelationshipMultiplicity);
            Assert.Equal("varchar", store.GetItem<EntityType>("eNetModel.Store.ORD_SPEDIZIONE").Properties["OSP_VETTORE"].TypeUsage.EdmType.Name);
            Assert.Single(mapping.GetItems<EntityContainerMapping>());
        }
    }
}
