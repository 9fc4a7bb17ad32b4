using System;
using System.Linq;
using Domain.Tests;
using SolraDex.AlyCE.Extension;
using SolraDex.AlyCE.Extension.MetaData;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Query.Extension;
using SolraDex.AlyCE.Query.Policies;
using SolraDex.AlyCE.Services;
using Xunit;

namespace Query.Tests
{
    /// <summary>
    /// The query manager's policies around a run: the current company's filter, and the query
    /// plug-ins registered in the extension tables.
    /// </summary>
    [Collection("Session")]
    public class PolicyTests : IDisposable
    {
        private static readonly object[] ExtensionColumns =
        {
            "Id:Guid", "ExtendedInterfaceFullName", "TargetType", "AssemblyName", "FullClassName", "ExtensibleKnownInterfaceId:Guid",
            "Priority:Int16", "IsRemoved:Boolean", "EkiId:Guid", "ObjectTypeId:Int32", "InterfaceFullName", "TargetGroupCode"
        };

        public PolicyTests()
        {
            TestSession.Open();
        }

        public void Dispose()
        {
            TestSession.Close();
        }

        private static QueryDescriptor QueryOnTwoCompanies()
        {
            var query = QueryTests.DocumentiDiRossi();
            query.Data = new[] { QueryTests.Row(1, 3, "Rossi", 150m), QueryTests.Row(2, 4, "Rossi", 150m), QueryTests.Row(1, 12, "Rossi", 150m) };
            return query;
        }

        private static int[] Numbers(QueryResult result)
        {
            return result.Data.Select(r => (int)r["Numero"]).ToArray();
        }

        [Fact]
        public void CompanyPolicy_RefusesTheRowsOfTheOtherCompanies_UnlessTheQueryIgnoresIt()
        {
            var query = QueryOnTwoCompanies();

            // The session's company is 1.
            Assert.Equal(new[] { 12, 3 }, Numbers(FrameworkServices.QueryManager.Execute(query)));
            // The policy's filter is not kept: a second run gives the same rows.
            Assert.Equal(new[] { 12, 3 }, Numbers(FrameworkServices.QueryManager.Execute(query)));
            Assert.DoesNotContain(QueryDescriptorClauseGroup.ToXml(query.ClauseRoot).Descendants("ClauseElement"),
                e => (string)e.Attribute("LeftNodeAlias") == "Documento_Azienda");

            query.PoliciesToIgnore.Add(PolicyCode.AziendaCorrenteQueryDescriptorPolicy);
            Assert.Equal(new[] { 12, 4, 3 }, Numbers(FrameworkServices.QueryManager.Execute(query)));
        }

        [Fact]
        public void RegisteredPlugin_ChangesTheQueryBeforeItRuns_AndAFailingOneStopsIt()
        {
            var query = QueryOnTwoCompanies();
            query.Extenders = new[] { Register(typeof(SoloNumeriBassi)) };

            Assert.Equal(new[] { 3 }, Numbers(FrameworkServices.QueryManager.Execute(query)));

            query.Extenders = new[] { Register(typeof(QueryRifiutata)) };
            Assert.Throws<UnauthorizedAccessException>(() => FrameworkServices.QueryManager.Execute(query));
        }

        private static Guid Register(Type extender)
        {
            var id = Guid.NewGuid();
            FakeDatabase.Answer("FW_ExtensionDetails", ExtensionColumns, new object[]
            {
                id, typeof(IQueryDescriptorPreExecuteExtender).FullName, typeof(QueryDescriptor).FullName, extender.Assembly.GetName().Name,
                extender.FullName, Guid.NewGuid(), (short)1, false, Guid.NewGuid(), 0, typeof(IQueryDescriptorPreExecuteExtender).FullName,
                WellKnownExtensionGroups.PreExecute
            });
            return id;
        }
    }

    /// <summary>A plug-in that keeps only the documents numbered below 10.</summary>
    public class SoloNumeriBassi : IQueryDescriptorPreExecuteExtender
    {
        public void Apply(QueryDescriptor query)
        {
            query.ClauseRoot.AddCompareToValue(query.Root.Childs.Find("Numero"), CompareOperators.LessThan, 10);
        }
    }

    /// <summary>A plug-in that refuses the query.</summary>
    public class QueryRifiutata : IQueryDescriptorPreExecuteExtender
    {
        public void Apply(QueryDescriptor query)
        {
            throw new UnauthorizedAccessException("query non consentita");
        }
    }
}
