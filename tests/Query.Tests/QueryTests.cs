using System;
using System.IO;
using System.Linq;
using System.Runtime.Serialization;
using Domain.Tests;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Query.Helpers;
using SolraDex.AlyCE.Services;
using SolraDex.Alyante.Test;
using Xunit;

namespace Query.Tests
{
    /// <summary>
    /// A query descriptor built in code on the metadata (MetaDataInspector), run by the query manager
    /// in memory and translated to T-SQL by the SQL executor.
    /// </summary>
    [Collection("Session")]
    public class QueryTests : IDisposable
    {
        public QueryTests()
        {
            TestSession.Open();
        }

        public void Dispose()
        {
            TestSession.Close();
        }

        /// <summary>
        /// Numero and Cliente of the documents over 100 whose customer contains "ros", latest first.
        /// </summary>
        internal static QueryDescriptor DocumentiDiRossi()
        {
            var root = FrameworkServices.MetadataInspector.GetRoot("Documento");
            var query = new QueryDescriptor { Id = Guid.NewGuid(), Root = root };
            query.SelectList.Add(root.Childs.Find("Numero")).SetOrder(OrderTypes.Desc, 1);
            query.SelectList.Add(root.Childs.Find("Cliente"));
            query.ClauseRoot.AddCompareToValue(root.Childs.Find("Totale"), CompareOperators.GreaterThan, 100m);
            query.ClauseRoot.AddCompareToValue(root.Childs.Find("Cliente"), CompareOperators.Contains, "ros");
            return query;
        }

        internal static DocumentoRow Row(int azienda, int numero, string cliente, decimal? totale)
        {
            return new DocumentoRow { Azienda = azienda, Numero = numero, Cliente = cliente, Totale = totale };
        }

        [Fact]
        public void InMemoryQuery_ReturnsTheFilteredRowsSorted()
        {
            var query = DocumentiDiRossi();
            query.Data = new[]
            {
                Row(1, 3, "Rossi", 150m), Row(1, 5, "Verdi", 500m), Row(1, 7, "Rossini", 120m),
                Row(1, 9, "Rossi", 80m), Row(1, 11, "Rosa", null)
            };

            QueryResult result = FrameworkServices.QueryManager.Execute(query);

            Assert.Equal(new[] { 7, 3 }, result.Data.Select(r => (int)r["Numero"]));
            Assert.Equal(new[] { "Documento_Numero", "Documento_Cliente" }, result.Columns.Select(c => c.Alias));
            Assert.Equal(typeof(int), result.Columns[0].Type);
            Assert.Equal(2, FrameworkServices.QueryManager.ExecuteCount(query));
        }

        [Fact]
        public void InMemoryQuery_NegatesAGroupOfOneCondition_AndFoldsAGroupLeftWithOne()
        {
            var rows = new[] { Row(1, 3, "Rossi", 150m), Row(1, 7, "Rossini", 120m), Row(1, 9, "Rosa", 130m) };
            var query = DocumentiDiRossi();
            query.ClauseRoot.AddGroup(LogicalOperators.NotAnd).AddCompareToValue(query.Root.Childs.Find("Numero"), CompareOperators.EqualTo, 3);
            query.Data = rows;
            Assert.Equal(new[] { 9, 7 }, FrameworkServices.QueryManager.Execute(query).Data.Select(r => (int)r["Numero"]));

            query = DocumentiDiRossi();
            var or = query.ClauseRoot.AddGroup(LogicalOperators.Or);
            or.AddCompareToValue(query.Root.Childs.Find("Numero"), CompareOperators.EqualTo, 7);
            or.AddGroup(LogicalOperators.And);
            query.Data = rows;
            Assert.Equal(new[] { 7 }, FrameworkServices.QueryManager.Execute(query).Data.Select(r => (int)r["Numero"]));
        }

        [Fact]
        public void SqlExecutor_BuildsTheTSql_WithTheValuesAsParameters()
        {
            var query = DocumentiDiRossi();
            var righe = query.Root.Childs.Find("Righe");
            FrameworkServices.MetadataInspector.PopulateChilds(righe);
            query.ClauseRoot.AddCompareToValue(righe.Childs.Find("Articolo"), CompareOperators.In, new[] { "A1", "B2" });
            QuerySqlParamsValues values;

            var sql = QueryManager.Instance.CreateDalExecutor().BuildSql(query, new QueryDescriptorParams(), false, out values);

            Assert.Equal(
                "SELECT [Documento].[DOC_NUMERO] AS [Documento_Numero], [Documento].[DOC_CLIENTE] AS [Documento_Cliente]"
                + " FROM [DOC_TESTATA] AS [Documento]"
                + " LEFT OUTER JOIN [DOC_RIGHE] AS [Documento_Righe]  ON ( [Documento_Righe].[DOR_AZIENDA] = [Documento].[DOC_AZIENDA] AND [Documento_Righe].[DOR_NUMERO] = [Documento].[DOC_NUMERO] )"
                + " WHERE ([Documento].[DOC_TOTALE] > @v_1 AND [Documento].[DOC_CLIENTE] LIKE @v_2 AND [Documento_Righe].[DOR_ARTICOLO] IN (@v_3_0, @v_3_1))"
                + " ORDER BY [Documento_Numero]  DESC",
                sql);
            Assert.Equal(100m, values["v_1"]);
            Assert.Equal("%ros%", values["v_2"]);
            Assert.Equal("B2", values["v_3_1"]);
        }

        [Fact]
        public void DefaultLookupQuery_SearchesTheText_InTheKeysAndTheDescription()
        {
            var query = QueryDescriptorHelper.CreateDefaultQueryDescriptor("Documento");
            // The lookup managers add the search as a group of its own.
            var search = new SearchGroup();
            search.AddSearch(QueryDescriptorHelper.CreateSearchTextFilter(query, "ros"));
            QueryDescriptorHelper.AddFilters(query.ClauseRoot, search, FilterType.User);
            // The server's major version decides the paging form.
            FakeDatabase.Answer("serverproperty", new object[] { "Version" }, new object[] { "13" });
            FakeDatabase.Answer("DOC_TESTATA", new object[]
                {
                    "Documento_Azienda:Int32", "Documento_Numero:Int32", "Documento_Cliente", "Documento_Totale:Decimal", "Documento_Righe_Articolo",
                    "Documento_Righe_Azienda:Int32", "Documento_Righe_NumeroDocumento:Int32", "Documento_Righe_Riga:Int32"
                },
                new object[] { 1, 7, "Rossini", null, "A1", 1, 7, 1 });

            var result = FrameworkServices.QueryManager.Execute(query);

            Assert.Equal("Rossini", result.Data.Single()["Documento_Cliente"]);
            // The text is searched in the visible keys and the description; the company filter stays in AND.
            Assert.EndsWith(" WHERE (([Documento].[DOC_NUMERO] LIKE @v_1 OR [Documento].[DOC_AZIENDA] LIKE @v_2 OR [Documento].[DOC_CLIENTE] LIKE @v_3)"
                + " AND [Documento].[DOC_AZIENDA] = @AziendaCorrenteQueryDescriptorPolicy)"
                + "  ORDER BY [Documento_Numero]  DESC, [Documento_Azienda]  DESC OFFSET 0 ROWS FETCH NEXT 50 ROWS ONLY",
                FakeDatabase.CommandsOn("FROM [DOC_TESTATA]").Single().CommandText);
        }

        [Fact]
        public void CleanUnused_DropsTheNodesThatNoColumnClauseOrPolicyUses()
        {
            var query = DocumentiDiRossi();

            FrameworkServices.MetadataInspector.CleanUnused(query);

            // Azienda stays for the company policy; the relation Righe, with no columns, goes.
            Assert.Equal(new[] { "Azienda", "Numero", "Cliente", "Totale" }, query.Root.Childs.Select(n => n.PropertyName));
        }

        [Fact]
        public void SqlQuery_RunsOnTheSessionConnection_WithTheCompanyFilterAsAParameter()
        {
            FakeDatabase.Answer("DOC_TESTATA", new object[] { "Documento_Numero:Int32", "Documento_Cliente" },
                new object[] { 7, "Rossini" }, new object[] { 3, "Rossi" });

            var result = FrameworkServices.QueryManager.Execute(DocumentiDiRossi());

            Assert.Equal(new object[] { 7, 3 }, result.Data.Select(r => r["Documento_Numero"]));
            var command = FakeDatabase.CommandsOn("FROM [DOC_TESTATA]").Single();
            Assert.Contains("AND [Documento].[DOC_AZIENDA] = @AziendaCorrenteQueryDescriptorPolicy)", command.CommandText);
            Assert.Equal("1", command.Parameter("AziendaCorrenteQueryDescriptorPolicy"));
            Assert.Equal("%ros%", command.Parameter("v_2"));
        }

        [Fact]
        public void SavedQuery_IsReadBackAsTheSameQuery()
        {
            var query = DocumentiDiRossi();
            query.Descriptions["it"] = "Documenti di Rossi";
            query.ClauseRoot.AddCompareToParameter(query.Root.Childs.Find("Numero"), CompareOperators.NotEqualTo, new QueryDescriptorParameter { Id = "escluso", Value = 3 });

            FrameworkServices.QueryManager.Save(query);
            var saved = FakeDatabase.CommandsOn("INSERT INTO [FW_QUERY_DESCRIPTORS]").Single();
            Assert.Equal("Documenti di Rossi", saved.Parameter("desc"));
            FakeDatabase.Answer("FW_QUERY_DESCRIPTORS", new object[] { "Id:Guid", "Description", "Xml" },
                new object[] { query.Id, saved.Parameter("desc"), saved.Parameter("xml") });
            var loaded = FrameworkServices.QueryManager.GetQueryDescriptor(query.Id);

            var executor = QueryManager.Instance.CreateDalExecutor();
            QuerySqlParamsValues values, loadedValues;
            Assert.Equal(executor.BuildSql(query, new QueryDescriptorParams(), false, out values),
                executor.BuildSql(loaded, new QueryDescriptorParams(), false, out loadedValues));
            Assert.Equal(new object[] { 100m, "%ros%", 3 }, new[] { loadedValues["v_1"], loadedValues["v_2"], loadedValues["escluso"] });
        }

        [Fact]
        public void Copy_KeepsThePageNumber()
        {
            var query = DocumentiDiRossi();
            query.PageSize = 10;
            query.PageNumber = 2;

            Assert.Equal(2, query.Copy().PageNumber);
        }

        [Fact]
        public void ResultColumn_TypedInAnotherAssembly_KeepsItsTypeThroughTheDataContract()
        {
            var serializer = new DataContractSerializer(typeof(QueryIdentifierColumn));
            var stream = new MemoryStream();
            serializer.WriteObject(stream, new QueryIdentifierColumn("Documento_Ordine", "Ordine", typeof(OrderTypes), null));
            stream.Position = 0;

            var column = (QueryIdentifierColumn)serializer.ReadObject(stream);

            Assert.Equal(typeof(OrderTypes), column.Type);
        }
    }
}
