/*
 * Describes a blue "Skipped Test" series keyed by date. It builds no points itself: it hands out
 * the suite's Date for the X axis, the percentage of test cases counted as skipped for the Y axis,
 * the suite's Name as a point tag, and an empty series to fill.
 */
using System;
using System.Linq;
using SolraDex.AlyCE.ProjectGenerator.Statistics.Entities;
using System.Drawing;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts;
namespace SolraDex.AlyCE.ProjectGenerator.Statistics.StatisticsRules
{
    public class SkippedTestStatisticRule : IStatisticsRule<DateTime, double>
    {
        #region IStatisticsRule<DateTime,double> Members

        public System.Func<UnitTesting.Data.TestSuite, DateTime> XaxisSelector
        {
            get { return new System.Func<UnitTesting.Data.TestSuite, DateTime>(s => s.Date); }
        }

        public System.Func<UnitTesting.Data.TestSuite, double> YaxisSelector
        {
            get
            {
                return new System.Func<UnitTesting.Data.TestSuite, double>(s =>
                {
                    var allTestCases = s.Projects.SelectMany(p => p.TestCases).Count();
                    // Skipped here means the NotExecuted outcome, the same one the index-based
                    // NotExecuted rule counts, so both give equal values for the same suite.
                    var outcomes = s.Projects.SelectMany(p => p.TestCases).Count(tc => tc.Outcome == TestOutcome.NotExecuted);
                    // Returns 0 when the suite has no test cases or none were skipped; the second
                    // check changes no result, since zero skipped computes to 0 anyway.
                    if (allTestCases != 0&& outcomes!=0)
                    {
                        // 4 skipped of 16 gives 0.25 * 100 = 25.
                        return (outcomes / Convert.ToDouble(allTestCases))*100;
                    }

                    return 0d;
                });
            }
        }

        public System.Func<UnitTesting.Data.TestSuite, object> TagSelector
        {
            get { return new System.Func<UnitTesting.Data.TestSuite, object>(s=>s.Name); }
        }

        public Series<DateTime, double> CreateSerie()
        {
            return new Series<DateTime, double> { Description = "Skipped Test", Color = Color.Blue };
        }
        #endregion
    }
}
