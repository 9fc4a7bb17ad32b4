using System;
using System.Linq;
using System.Xml.Linq;
using Domain.Tests;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Services;
using SolraDex.FenriVia.WFO.Common;
using SolraDex.FenriVia.WFO.Converters;
using Xunit;

namespace WfoServer.Tests
{
    /// <summary>
    /// 115's converters on a query descriptor built in code on the metadata of a document with its
    /// rows: the WFO structure XML, the XML of one record read through the SQL executor (the SQL
    /// Server provider answered in memory) and of a page of a list, and the federation catalogues.
    /// </summary>
    [Collection("Session")]
    public class ConverterTests : IDisposable
    {
        private static readonly object[] DocumentoColumns =
        {
            "Documento_Azienda:Int32", "Documento_Numero:Int32", "Documento_Cliente", "Documento_Totale:Decimal",
            "Documento_DataDoc:DateTime", "Documento_Sconto:Decimal", "Documento_Righe_Riga:Int32", "Documento_Righe_Articolo"
        };

        public ConverterTests()
        {
            WfoSession.Open();
        }

        public void Dispose()
        {
            WfoSession.Close();
        }

        /// <summary>The document query described as "DocumentoWFO", with the columns given as paths.</summary>
        private static QueryDescriptor Documenti(params string[] columns)
        {
            var root = FrameworkServices.MetadataInspector.GetRoot("Documento");
            var query = new QueryDescriptor { Id = Guid.NewGuid(), Root = root };
            query.Descriptions["it"] = "DocumentoWFO";
            foreach (var column in columns)
            {
                var node = root;
                foreach (var name in column.Split('.'))
                {
                    if (node != root) FrameworkServices.MetadataInspector.PopulateChilds(node);
                    node = node.Childs.Find(name);
                }
                query.SelectList.Add(node);
            }
            return query;
        }

        private static XElement Attribute(XElement section, string name)
        {
            return section.Elements().Single(a => (string)a.Element("NOME") == name);
        }

        [Fact]
        public void Structure_DescribesKeysValuesAndRows()
        {
            var query = Documenti("Numero", "Cliente", "Totale", "DataDoc", "Righe.Riga", "Righe.Articolo");

            var entita = new QueryDescriptorToEntityWFOStructureConverter().ConvertToStructure(query).Root;

            Assert.Equal("DocumentoWFO", (string)entita.Attribute("tipo"));
            Assert.Equal(new[] { "CHIAVE", "VALORI", "ROWS" }, entita.Elements().Select(e => e.Name.LocalName));
            var chiave = entita.Element("CHIAVE");
            Assert.Equal(new[] { "Documento_Azienda", "Documento_Numero" }, chiave.Elements().Select(a => (string)a.Element("NOME")));
            Assert.Equal("integer", (string)Attribute(chiave, "Documento_Numero").Element("TIPO"));
            Assert.Equal("9", (string)Attribute(chiave, "Documento_Numero").Element("DIMENSIONE"));

            // The keys come again, read-only, then the selected columns that are not keys.
            var valori = entita.Element("VALORI");
            Assert.Equal(new[] { "Documento_Azienda", "Documento_Numero", "Documento_Cliente", "Documento_Totale", "Documento_DataDoc" },
                valori.Elements().Select(a => (string)a.Element("NOME")));
            Assert.Equal("true", (string)Attribute(valori, "Documento_Numero").Element("READ_ONLY"));
            Assert.Equal("string", (string)Attribute(valori, "Documento_Cliente").Element("TIPO"));
            Assert.Equal("40", (string)Attribute(valori, "Documento_Cliente").Element("DIMENSIONE"));
            Assert.Equal("decimal", (string)Attribute(valori, "Documento_Totale").Element("TIPO"));
            Assert.Equal("18+4", (string)Attribute(valori, "Documento_Totale").Element("DIMENSIONE"));
            Assert.Equal("date", (string)Attribute(valori, "Documento_DataDoc").Element("TIPO"));
            Assert.True(Attribute(valori, "Documento_DataDoc").Element("DIMENSIONE").IsEmpty);
            Assert.Null(Attribute(valori, "Documento_Cliente").Element("READ_ONLY"));

            // The rows of the to-many relation: its name, then one ROW of columns.
            var rows = entita.Element("ROWS");
            Assert.Equal("Documento_Righe_Riga", (string)Attribute(rows, "NOME_ROWS").Element("VALORE"));
            Assert.Equal(new[] { "Documento_Righe_Riga", "Documento_Righe_Articolo" },
                rows.Element("ROW").Elements("COLUMN").Select(c => (string)c.Element("NOME")));
            Assert.Equal("20", (string)rows.Element("ROW").Elements("COLUMN").Last().Element("DIMENSIONE"));
        }

        [Fact]
        public void Structure_AddsTheRootPropertiesOfTheType_AndItsReadOnlyAliases()
        {
            var infos = new EntityWFOConvertionInformations();
            infos.AdditionalRootProperties.Add(new AdditionalRootProperty { Name = "Documento_Note", WFOType = "string", Dimensions = "0", Label = "Note" });
            infos.ReadOnlyAlias.Add("Documento_Cliente");
            infos.ReadOnlyAlias.Add("Documento_Note");

            var valori = new QueryDescriptorToEntityWFOStructureConverter().ConvertToStructure(Documenti("Cliente"), infos).Root.Element("VALORI");

            Assert.Equal("true", (string)Attribute(valori, "Documento_Cliente").Element("READ_ONLY"));
            var note = valori.Elements().Last();
            Assert.Equal("Documento_Note", (string)note.Element("NOME"));
            Assert.True(note.Element("DIMENSIONE").IsEmpty);
            Assert.Equal("true", (string)note.Element("READ_ONLY"));
        }

        [Fact]
        public void Structure_RefusesATypeThatWfoDoesNotKnow()
        {
            var query = Documenti("Cliente", "Sigla");

            var error = Assert.Throws<ArgumentOutOfRangeException>(() => new QueryDescriptorToEntityWFOStructureConverter().ConvertToStructure(query));
            Assert.Contains("System.Char", error.Message);
        }

        [Fact]
        public void Data_ReadsTheRecordOfTheKey_WithItsRows()
        {
            var query = Documenti("Numero", "Cliente", "Totale", "DataDoc", "Sconto", "Righe.Riga", "Righe.Articolo");
            FakeDatabase.Answer("DOC_TESTATA", DocumentoColumns,
                new object[] { 1, 7, "Rossini", 1234.5m, new DateTime(2024, 3, 5), null, 1, "A1" },
                new object[] { 1, 7, "Rossini", 1234.5m, new DateTime(2024, 3, 5), null, 2, "B2" });

            var entita = new QueryDescriptorToEntityWFODataConverter().ConvertToData(query, new DocumentoKey { Azienda = 1, Numero = 7 }).Root;

            // The key is the filter of the query, as parameters.
            var command = FakeDatabase.CommandsOn("FROM [DOC_TESTATA]").Single();
            Assert.Contains("WHERE ([Documento].[DOC_AZIENDA] = @v_1 AND [Documento].[DOC_NUMERO] = @v_2", command.CommandText);
            Assert.Equal(7, command.Parameters.Cast<System.Data.IDataParameter>().Single(p => p.ParameterName.TrimStart('@') == "v_2").Value);

            Assert.Equal("7", (string)entita.Element("CHIAVE").Element("Documento_Numero"));
            var valori = entita.Element("VALORI");
            Assert.Equal("Rossini", (string)valori.Element("Documento_Cliente"));
            // Numbers with the invariant decimal point, dates as yyyyMMdd, no value as an empty element.
            Assert.Equal("1234.5", (string)valori.Element("Documento_Totale"));
            Assert.Equal("20240305", (string)valori.Element("Documento_DataDoc"));
            Assert.True(valori.Element("Documento_Sconto").IsEmpty);
            Assert.Null(valori.Element("Documento_Righe_Articolo"));

            var rows = entita.Element("ROWS");
            Assert.Equal("Documento_Righe_Riga", (string)rows.Element("NOME_ROWS"));
            Assert.Equal(new[] { "A1", "B2" }, rows.Elements("ROW").Select(r => (string)r.Element("Documento_Righe_Articolo")));
        }

        [Fact]
        public void Data_WithoutTheRecord_GivesEmptyValues()
        {
            var infos = new EntityWFOConvertionInformations();
            infos.AdditionalRootProperties.Add(new AdditionalRootProperty { Name = "Documento_Note", WFOType = "string" });

            var entita = new QueryDescriptorToEntityWFODataConverter().ConvertToData(Documenti("Cliente"), new DocumentoKey { Azienda = 1, Numero = 8 }, infos).Root;

            Assert.Equal("8", (string)entita.Element("CHIAVE").Element("Documento_Numero"));
            Assert.False(entita.Element("VALORI").HasElements);
        }

        [Fact]
        public void DataList_FiltersOnTheDescription_AndPages()
        {
            // The server's major version decides the paging form.
            FakeDatabase.Answer("serverproperty", new object[] { "Version" }, new object[] { "13" });
            FakeDatabase.Answer("DOC_TESTATA", new object[] { "Documento_Azienda:Int32", "Documento_Numero:Int32", "Documento_Cliente" },
                new object[] { 1, 7, "Rossini" },
                new object[] { 1, 9, "Rosa" });

            var lista = new QueryDescriptorToEntityWFODataConverter().ConvertToDataList(Documenti("Numero", "Cliente"), "DocumentoElenco", "ros", 2, 10).Root;

            var command = FakeDatabase.CommandsOn("FROM [DOC_TESTATA]").Last();
            Assert.Contains("[Documento].[DOC_CLIENTE] LIKE @v_1", command.CommandText);
            Assert.Equal("ros%", (string)command.Parameters.Cast<System.Data.IDataParameter>().Single(p => p.ParameterName.TrimStart('@') == "v_1").Value);
            Assert.Contains("FETCH NEXT 10 ROWS ONLY", command.CommandText);

            Assert.Equal("DocumentoElenco", (string)lista.Attribute("tipo"));
            Assert.Equal(new[] { "CHIAVE", "VALORI", "CHIAVE", "VALORI" }, lista.Elements().Select(e => e.Name.LocalName));
            Assert.Equal("9", (string)lista.Elements("CHIAVE").Last().Element("Documento_Numero"));
            Assert.Equal(new[] { "Rossini", "Rosa" }, lista.Elements("VALORI").Select(v => (string)v));
        }

        [Fact]
        public void Catalogues_ListEventsAndServices()
        {
            IStructureConverter converter = new QueryDescriptorToEntityWFOStructureConverter();
            var events = converter.ConvertToApplicationEventsList(new[] { new ApplicationEvent(CommonEvents.Crea, "ArticoloWFO") }).Root;
            var services = converter.ConvertToApplicationServicesList(new[]
            {
                new ApplicationService("setstato", "noentity", "noentity/setstato", false, true,
                    new[] { new ServiceParameter("idstato", "int", true) }, new[] { new ServiceParameter("esito", "string") }),
                new ApplicationService("pubblicadms", "ClienteWFO", "ClienteWFO/pubblicadms", true, false),
            }).Root;

            Assert.Equal("crea", (string)events.Element("lista_eventi").Element("evento").Element("nome"));
            Assert.Equal("ArticoloWFO", (string)events.Element("lista_eventi").Element("evento").Element("entita"));

            var servizi = services.Element("servizi").Elements("servizio").ToArray();
            // A service of no entity names none; flags are written in lower case.
            Assert.Null(servizi[0].Element("entitaTipo"));
            Assert.Equal("ClienteWFO", (string)servizi[1].Element("entitaTipo"));
            Assert.Equal("false", (string)servizi[0].Element("batch"));
            Assert.Equal("true", (string)servizi[0].Element("inviaEvento"));
            var input = servizi[0].Element("parametri_input").Element("parametro");
            Assert.Equal("true", (string)input.Element("required"));
            Assert.Equal("input", (string)input.Element("verso"));
            var output = servizi[0].Element("parametri_output").Element("parametro");
            Assert.Null(output.Element("required"));
            Assert.Equal("output", (string)output.Element("verso"));
            Assert.False(servizi[1].Element("parametri_input").HasElements);
        }
    }

    /// <summary>The key of a document: its company and its number.</summary>
    public class DocumentoKey : BaseKey
    {
        public int Azienda { get; set; }
        public int Numero { get; set; }
    }
}
