/*
 * Rule that selects X and Y values and a tag from each test suite and creates a series; both axis
 * types are value types.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Statistics.StatisticsRules
{
    using System;
    using SolraDex.AlyCE.ProjectGenerator.Statistics.Entities;
    using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Data;

    public interface IStatisticsRule<TX, TY> where TX:struct where TY:struct
    {
        Func<TestSuite, TX> XaxisSelector { get; }
        Func<TestSuite, TY> YaxisSelector { get; }
        Func<TestSuite, object> TagSelector { get; }
        Series<TX, TY> CreateSerie();
    }
}
