using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Xml.Linq;
using SolraDex.AlyCE.ReverseEngineeringFromDB;
using SolraDex.AlyCE.ReverseEngineeringFromVB6;
using Domain.Tests;
using Xunit;

namespace DevTools.Tests
{
    /// <summary>
    /// 153 reads the mapping file of a schema and turns its columns into entity descriptions (the
    /// live column read and the import go to SQL Server); 154 writes the VB6-style form of an entity
    /// from the metadata (served by the fake SQL Server provider of Domain.Tests).
    /// </summary>
    [Collection("Session")]
    public class ReverseEngineeringTests
    {
        private static string WriteMapping(string text)
        {
            var file = Path.Combine(Path.GetTempPath(), "k6map_" + Guid.NewGuid().ToString("N") + ".txt");
            File.WriteAllText(file, text);
            return file;
        }

        [Fact]
        public void MappingFile_GivesTableEntityPairsAndRelations()
        {
            var file = WriteMapping(@"# ordini
%Global
GroupName=Vendite
Componente Ordini
CustomizationLevel=3
%Entity
ORD_TESTATA Ordine root
ORD_RIGHE RigaOrdine
ORD_NOTE NotaOrdine x NoteBiz iscustom
%InternalRelations
Righe 1:* ORD_TESTATA ORD_RIGHE ORD_NUMERO ORR_NUMERO
%ExternalRelations
Cliente 1:* CLIENTI ORD_TESTATA CLI_CODICE ORD_CLIENTE
");
            var tr = new TablesAndRelations();
            tr.Load(file);

            var pairs = tr.TableEntityPairs.ToList();
            Assert.Equal(new[] { "Ordine", "RigaOrdine", "NotaOrdine" }, pairs.Select(p => p.EntityName));
            Assert.True(pairs[0].IsRoot);
            Assert.Equal("OrdineBiz", pairs[0].CreateBizName());
            Assert.Equal("NoteBiz", pairs[2].CreateBizName());
            Assert.True(pairs[2].IsCustom);
            Assert.All(pairs, p => Assert.Equal("Ordini", p.Component));
            Assert.Equal((byte)3, pairs[1].CustomizationLevel);

            var righe = tr.SuggestedInternalRelations.Single();
            Assert.Equal("1", righe.ParentCardinality);
            Assert.Equal("*", righe.ChildCardinality);
            Assert.Equal(Tuple.Create("ORD_NUMERO", "ORR_NUMERO"), righe.ParentChildPairs.Single());
            Assert.Equal("CLIENTI", tr.SuggestedExternalRelations.Single().ParentTable);
        }

        [Fact]
        public void MappingFile_WithAnEmptyGlobalValueAndATableOnlyLine_NamesTheEntityAfterTheTable()
        {
            var file = WriteMapping("%Global\nGroupName=\n%Entity\nORD_TESTATA\n");
            var tr = new TablesAndRelations();
            tr.Load(file);

            Assert.Equal("", tr.Group);
            Assert.Equal("OrdTestata", tr.TableEntityPairs.Single().EntityName);
        }

        [Fact]
        public void MappingFile_WithBadRelationLine_NamesFileAndLine()
        {
            var file = WriteMapping("%InternalRelations\nRighe 1:* ORD_TESTATA ORD_RIGHE ORD_NUMERO\n");
            var ex = Assert.Throws<Exception>(() => new TablesAndRelations().Load(file));
            Assert.Contains("Riga 2", ex.Message);
        }

        [Fact]
        public void Columns_BecomeEntityElements_WithNamesTypesAndKeys()
        {
            var key = new EntityElementMapping("ORD_TESTATA", "ORD_NUMERO",
                new EntityElementMapping.FieldFeatures { DBTypeName = "int", Precision = 10, PrimaryKey = true });
            var note = new EntityElementMapping("ORD_TESTATA", "ORD_FLGNOTE_CLIENTE",
                new EntityElementMapping.FieldFeatures { DBTypeName = "varchar", MaxLength = 40, Nullable = true });

            var entity = new EntityDefinition("Ordine", new[]
            {
                new EntityElement(NamingConvention.BuildPropertyName(key.FieldName), key),
                new EntityElement(NamingConvention.BuildPropertyName(note.FieldName), note)
            });

            var numero = entity.Identity.Single();
            Assert.Equal("Numero", numero.PropertyName);
            Assert.Equal("System.Int32", numero.PropertyType);
            Assert.True(numero.Mandatory);
            var flag = entity.FindMappedElement("ORD_FLGNOTE_CLIENTE");
            Assert.Equal("FlgNoteCliente", flag.PropertyName);
            Assert.False(flag.Mandatory);
            Assert.Equal(40, flag.MaxLength);
            Assert.True(entity.IsTheMappedTable("ORD_TESTATA"));
        }

        [Fact]
        public void FakeUIInfo_DescribesTheEntityAsVB6Form()
        {
            using (new MetadataSession())
            {
                var generatorType = typeof(VB6PropertyObject).Assembly.GetType("SolraDex.AlyCE.ReverseEngineeringFromVB6.FakeUIInfoGenerator");
                var generator = Activator.CreateInstance(generatorType, true);
                var text = (string)generatorType.GetMethod("CreateFakeUIInfoFromEntity", new[] { typeof(string) }).Invoke(generator, new object[] { "Ordine" });

                var form = XElement.Parse(text);
                Assert.Equal("OrdineForm", (string)form.Attribute("name"));
                var components = form.Elements("COMPONENT").ToList();
                var numero = components.Single(c => (string)c.Attribute("name") == "Numero");
                Assert.Equal("ORD_NUMERO", Property(numero, "DbField"));
                Assert.Equal("-1", Property(numero, "IsLookup"));
                Assert.Equal("LBL_Numero", (string)components[0].Attribute("name"));
                // The rows relation (1:*) becomes a grid after the fields.
                Assert.Equal("TMS_QGRID.TMS_QGRIDWRAPPER", (string)components.Last().Attribute("type"));
            }
        }

        [Fact]
        public void FakeUIInfo_UnknownEntity_Throws()
        {
            using (new MetadataSession())
            {
                var generatorType = typeof(VB6PropertyObject).Assembly.GetType("SolraDex.AlyCE.ReverseEngineeringFromVB6.FakeUIInfoGenerator");
                var generator = Activator.CreateInstance(generatorType, true);
                var ex = Assert.Throws<TargetInvocationException>(() => generatorType.GetMethod("CreateFakeUIInfoFromEntity", new[] { typeof(string) }).Invoke(generator, new object[] { "Nessuna" }));
                Assert.IsType<ArgumentOutOfRangeException>(ex.InnerException);
            }
        }

        private static string Property(XElement component, string name)
        {
            return (string)component.Elements("PROPERTY").Single(p => (string)p.Attribute("name") == name).Attribute("value");
        }
    }
}
