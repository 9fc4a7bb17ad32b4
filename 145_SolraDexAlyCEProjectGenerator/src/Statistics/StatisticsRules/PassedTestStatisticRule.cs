/*
 * Describes a green "Passed Test" series keyed by date rather than by position. It builds no
 * points itself: it hands out the suite's Date for the X axis, the percentage of passed test cases
 * for the Y axis, the suite's Name as a point tag, and an empty series to fill.
 */
using System;
using System.Linq;
using SolraDex.AlyCE.ProjectGenerator.Statistics.Entities;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts;
using System.Drawing;
namespace SolraDex.AlyCE.ProjectGenerator.Statistics.StatisticsRules
{
    public class PassedTestStatisticRule : IStatisticsRule<DateTime, double>
    {
        #region IStatisticsRule<DateTime,double> Members

        public System.Func<UnitTesting.Data.TestSuite, DateTime> XaxisSelector
        {
            // Each get creates a new delegate, so callers may read the property once and reuse the
            // result.
            get { return new System.Func<UnitTesting.Data.TestSuite, DateTime>(s => s.Date); }
        }

        public System.Func<UnitTesting.Data.TestSuite, double> YaxisSelector
        {
            get
            {
                return new System.Func<UnitTesting.Data.TestSuite, double>(s =>
                {
                    var allTestCases = s.Projects.SelectMany(p => p.TestCases).Count();
                    var outcomes = s.Projects.SelectMany(p => p.TestCases).Count(tc => tc.Outcome == TestOutcome.Passed);
                    // Returns 0 when the suite has no test cases or none of them passed; the
                    // second check changes no result, because zero passed would also compute to 0.
                    if (allTestCases != 0&& outcomes!=0)
                    {
                        // Double division keeps the fraction: 18 passed of 24 gives 0.75 * 100 =
                        // 75.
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
            return new Series<DateTime, double> { Description = "Passed Test", Color = Color.Green };
        }
        #endregion
    }
}
