using System;
using System.Linq;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.DomainModel;
using SolraDex.Alyante.Biz.Test;
using SolraDex.Alyante.Test;
using Xunit;

namespace Domain.Tests
{
    /// <summary>
    /// The generic DAL builds its T-SQL from the descriptors, with every value as a parameter; the
    /// statements go to the session's SQL Server connection (answered here by FakeDb.cs).
    /// </summary>
    [Collection("Session")]
    public class DalTests : IDisposable
    {
        private static readonly object[] OrdineColumns = { "Numero:Decimal", "Cliente", "Totale:Decimal" };
        private static readonly object[] RigaColumns = { "NumeroOrdine:Decimal", "Riga:Int32", "Articolo" };
        public DalTests()
        {
            TestSession.Open();
        }

        public void Dispose()
        {
            TestSession.Close();
        }

        /// <summary>The statement with its runs of blanks made one.</summary>
        internal static string Sql(FakeCommand command)
        {
            return System.Text.RegularExpressions.Regex.Replace(command.CommandText, @"\s+", " ").Trim();
        }

        [Fact]
        public void Read_ByKeyWithStoredLevel_SelectsTheRootAndItsRows()
        {
            FakeDatabase.Answer("ORD_TESTATA", OrdineColumns, new object[] { 7m, "ROSSI", 12.5m });
            FakeDatabase.Answer("ORD_RIGHE", RigaColumns, new object[] { 7m, 1, "VITE" }, new object[] { 7m, 2, "DADO" });

            var ordine = new OrdineBizDal().Read(new Ordine.OrdineKey { Numero = 7 }, new StoredDlevel("DL_OrdineConRighe"));

            Assert.Equal("ROSSI", ordine.Cliente);
            Assert.Equal(new[] { "VITE", "DADO" }, ordine.Righe.Select(r => r.Articolo));
            Assert.Same(ordine, ordine.Righe[0].ParentEntity);
            Assert.Equal(State.Unchanged, ordine.State);
            var select = FakeDatabase.CommandsOn("FROM [ORD_TESTATA]").Single();
            Assert.Equal("SELECT [ORD_NUMERO] AS [Numero], [ORD_CLIENTE] AS [Cliente], [ORD_TOTALE] AS [Totale] FROM [ORD_TESTATA] WHERE ( [ORD_NUMERO] = @0_ORD_NUMERO )", Sql(select));
            Assert.Equal(7m, select.Parameter("0_ORD_NUMERO"));
            var rows = FakeDatabase.CommandsOn("FROM [ORD_RIGHE]").Single();
            Assert.EndsWith("FROM [ORD_RIGHE] WHERE ( [ORR_NUMERO] = @0_ORR_NUMERO )", Sql(rows));
            Assert.Equal(7m, rows.Parameter("0_ORR_NUMERO"));
        }

        [Fact]
        public void Search_WithGroupOrderingAndPaging_PagesOverTheRowNumber()
        {
            FakeDatabase.Answer("ORD_TESTATA", OrdineColumns, new object[] { 9m, "ROSSI", 150m });
            var request = new SimpleSearchRequestInfo("OrdineSet", true, "Cliente") { Paging = new PagingInfo { PageSize = 10, CurrentPage = 1 } };
            request.OrderingProperties.Add("Totale", SearchResultOrderMode.Descending);
            request.AddSearch("Numero", SearchComparer.GreaterThan, 5m);
            var group = new SearchGroup { Operator = SearchLogicalOperators.And };
            group.AddSearch("Cliente", SearchComparer.BeginsWith, "RO");
            group.AddSearch(SearchLogicalOperators.Or, "Totale", SearchComparer.GreaterThan, 100m);
            request.AddSearch(group);

            var found = new OrdineBizDal().Search(request);

            Assert.Equal(9m, ((Ordine)found.Single()).Numero);
            var search = FakeDatabase.CommandsOn("FROM [ORD_TESTATA]").Single();
            Assert.Equal("SELECT * FROM (SELECT [ORD_NUMERO] AS [Numero], [ORD_CLIENTE] AS [Cliente], [ORD_TOTALE] AS [Totale], "
                + "ROW_NUMBER() OVER ( ORDER BY [ORD_CLIENTE] Asc, [ORD_TOTALE] DESC ) AS [__rownum__] FROM [ORD_TESTATA] "
                + "WHERE ( [ORD_NUMERO] > @0_ORD_NUMERO AND ( [ORD_CLIENTE] LIKE @1_ORD_CLIENTE OR [ORD_TOTALE] > @2_ORD_TOTALE ) )) d "
                + "WHERE d.[__rownum__] > 10 AND d.[__rownum__] <= 20", Sql(search));
            Assert.Equal(5m, search.Parameter("0_ORD_NUMERO"));
            Assert.Equal("RO%", search.Parameter("1_ORD_CLIENTE"));
            Assert.Equal(100m, search.Parameter("2_ORD_TOTALE"));
        }

        [Fact]
        public void Save_NewEntity_InsertsTheRootThenItsRows()
        {
            var ordine = new Ordine { Numero = 8, Cliente = "BIANCHI", Totale = 10m };
            ordine.Righe.Add(new RigaOrdine { NumeroOrdine = 8, Riga = 1, Articolo = "VITE" });

            new OrdineBizDal().Save(ordine);

            var inserts = FakeDatabase.CommandsOn("INSERT INTO").ToList();
            Assert.Equal(new[]
            {
                "INSERT INTO ORD_TESTATA(ORD_NUMERO, ORD_CLIENTE, ORD_TOTALE) VALUES (@ORD_NUMERO, @ORD_CLIENTE, @ORD_TOTALE)",
                "INSERT INTO ORD_RIGHE(ORR_NUMERO, ORR_RIGA, ORR_ARTICOLO) VALUES (@ORR_NUMERO, @ORR_RIGA, @ORR_ARTICOLO)"
            }, inserts.Select(Sql));
            Assert.Equal("BIANCHI", inserts[0].Parameter("ORD_CLIENTE"));
            Assert.Equal("VITE", inserts[1].Parameter("ORR_ARTICOLO"));
        }

        [Fact]
        public void Save_ChangedEntity_UpdatesOnlyItsRowByKey()
        {
            FakeDatabase.Answer("ORD_TESTATA", OrdineColumns, new object[] { 7m, "ROSSI", 12.5m });
            FakeDatabase.Answer("ORD_RIGHE", RigaColumns, new object[] { 7m, 1, "VITE" });
            var dal = new OrdineBizDal();
            var ordine = dal.Read(new Ordine.OrdineKey { Numero = 7 }, new StoredDlevel("DL_OrdineConRighe"));

            ordine.Cliente = "VERDI";
            dal.Save(ordine);

            var update = FakeDatabase.CommandsOn("UPDATE").Single();
            Assert.Equal("UPDATE ORD_TESTATA SET ORD_CLIENTE = @Cliente, ORD_TOTALE = @Totale WHERE ( [ORD_NUMERO] = @0_ORD_NUMERO )", Sql(update));
            Assert.Equal("VERDI", update.Parameter("Cliente"));
            Assert.Equal(7m, update.Parameter("0_ORD_NUMERO"));
            Assert.Empty(FakeDatabase.CommandsOn("ORD_RIGHE").Where(c => !c.CommandText.StartsWith("SELECT")));
        }

        [Fact]
        public void Delete_RemovesTheRowsThenTheRoot()
        {
            FakeDatabase.Answer("ORD_TESTATA", OrdineColumns, new object[] { 7m, "ROSSI", 12.5m });
            FakeDatabase.Answer("ORD_RIGHE", RigaColumns, new object[] { 7m, 1, "VITE" });
            var dal = new OrdineBizDal();
            var ordine = dal.Read(new Ordine.OrdineKey { Numero = 7 }, new StoredDlevel("DL_OrdineConRighe"));

            Assert.True(dal.Delete(ordine));

            var deletes = FakeDatabase.CommandsOn("DELETE").ToList();
            Assert.Equal(new[]
            {
                "DELETE FROM ORD_RIGHE WHERE ( [ORR_NUMERO] = @0_ORR_NUMERO AND [ORR_RIGA] = @1_ORR_RIGA )",
                "DELETE FROM ORD_TESTATA WHERE ( [ORD_NUMERO] = @0_ORD_NUMERO )"
            }, deletes.Select(Sql));
            Assert.Equal(1, deletes[0].Parameter("1_ORR_RIGA"));
            Assert.Equal(State.Deleted, ordine.State);
        }

        [Fact]
        public void Read_WithLevelNamingAnUnknownRelation_ReadsTheKnownOnes()
        {
            FakeDatabase.Answer("ORD_TESTATA", OrdineColumns, new object[] { 7m, "ROSSI", 12.5m });
            FakeDatabase.Answer("ORD_RIGHE", RigaColumns, new object[] { 7m, 1, "VITE" });

            var ordine = new OrdineBizDal().Read(new Ordine.OrdineKey { Numero = 7 }, new ExplicitDlevel("[Righe, Note]"));

            Assert.Equal(new[] { "VITE" }, ordine.Righe.Select(r => r.Articolo));
        }

        [Fact]
        public void Read_WithMalformedLevel_IsRefusedWithTheDalsMessage()
        {
            FakeDatabase.Answer("ORD_TESTATA", OrdineColumns, new object[] { 7m, "ROSSI", 12.5m });

            var error = Assert.Throws<ArgumentException>(() => new OrdineBizDal().Read(new Ordine.OrdineKey { Numero = 7 }, new ExplicitDlevel("[Righe")));

            Assert.Equal("The Deserialization Level [Righe is not a valid Deserialization Level.", error.Message);
        }
    }
}