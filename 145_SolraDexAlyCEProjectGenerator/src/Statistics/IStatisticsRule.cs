/*
 * Rule that turns an array of test suites into series whose X and Y values are value types.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Statistics
{
    using System.Collections.Generic;
    using SolraDex.AlyCE.ProjectGenerator.Statistics.Entities;
    using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Data;

    public interface IStatisticsRule<TX,TY> where TX:struct where TY:struct
    {
        IEnumerable<Series<TX, TY>> CreateSeries(TestSuite[] testSuites);
    }
}
