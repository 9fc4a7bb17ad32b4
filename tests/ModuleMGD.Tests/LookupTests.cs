using System;
using System.Linq;
using System.Reflection;
using ModuleCO.Tests;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Query.Helpers;
using SolraDex.AlyCE.Query.Policies;
using SolraDex.FenriVia.MG_Documenti.Managers;
using Xunit;

namespace ModuleMGD.Tests
{
    /// <summary>
    /// The approval lookups: each takes the query of the documents under approval from the query
    /// repository, lets it span all companies and replaces its select with the one of the current
    /// user's documents (to approve, approved, declined).
    /// </summary>
    [Collection("Session")]
    public class LookupTests : IDisposable
    {
        private readonly CoSession _session = MgdSession.Documenti(statoAttuale: true);

        public void Dispose()
        {
            _session.Dispose();
        }

        /// <summary>The repository holds the query under its name (its descriptor as XML).</summary>
        private static void Repository()
        {
            var query = QueryDescriptorHelper.CreateDefaultQueryDescriptor("DocumentoTestataMG");
            FakeSql.Answer("FW_QUERY_DESCRIPTORS", new object[] { "Id:Guid", "Description", "Xml", "CustomizationLevel:Byte" },
                new object[] { query.Id, "Documenti in approvazione", query.ToXml().ToString(), (byte)0 });
        }

        private static QueryDescriptor Descriptor(object manager)
        {
            var method = manager.GetType().GetMethod("GetQueryDescriptor", BindingFlags.Instance | BindingFlags.NonPublic);
            try
            {
                return (QueryDescriptor)method.Invoke(manager, null);
            }
            catch (TargetInvocationException ex)
            {
                throw ex.InnerException;
            }
        }

        [Fact]
        public void DocumentiDaApprovare_AreTheCurrentUsersOnesOfEveryCompany()
        {
            Repository();

            var descriptor = Descriptor(new DocumentoDaApprovareLookupManager());

            Assert.Equal("DocumentoApprovativoNonFiltrato", FakeSql.CommandsOn("FW_QUERY_DESCRIPTORS").Single().Parameter("queryName"));
            Assert.True(descriptor.IsCustomQuery);
            Assert.Contains(PolicyCode.AziendaCorrenteQueryDescriptorPolicy, descriptor.PoliciesToIgnore);
            var sql = descriptor.SqlSelect.ToString();
            Assert.Contains("FROM [DO11_DOCTESTATA] AS [DocumentoTestataMG]", sql);
            Assert.Contains("v.[CO4R_IDUTENTE_FW07] = 12", sql);
        }

        [Fact]
        public void DocumentsToApprove_SelectTheColumnsOfTheQuery()
        {
            Repository();

            var descriptor = Descriptor(new DocumentToApproveDOLookupManager());

            var sql = descriptor.SqlSelect.ToString();
            Assert.StartsWith("SELECT DISTINCT ", sql);
            Assert.Contains("FROM VDO11_APPROVO", sql);
            Assert.Contains("CO4R_IDUTENTE_FW07 = 12", sql);
            foreach (var column in descriptor.SelectList) Assert.Contains(column.Alias, sql);
        }

        [Fact]
        public void ApprovedAndDeclinedDocuments_AreThoseOfTheLastTenDays()
        {
            foreach (var manager in new object[] { new DocumentoApprovatoLookupManager(), new DocumentApprovedDOLookupManager(), new DocumentNotApprovedDOLookupManager() })
            {
                Repository();

                var clause = Descriptor(manager).ClauseRoot.Single();

                Assert.Equal("Datavalidita", clause.LeftNode.Name);
                Assert.Equal(CompareOperators.GreaterThanOrEqual, clause.CompareOperator);
                Assert.Equal(DateTime.Today.AddDays(-10), ((QueryDescriptorWhereElementValue)clause.RigthElement).Value);
            }
        }

        [Fact]
        public void Lookup_WithoutItsQueryInTheRepository_IsAConfigurationError()
        {
            var error = Assert.Throws<ArgumentException>(() => Descriptor(new DocumentoNonApprovatoLookupManager()));

            Assert.Contains("DocumentoApprovativoNonFiltrato", error.Message);
        }
    }
}
