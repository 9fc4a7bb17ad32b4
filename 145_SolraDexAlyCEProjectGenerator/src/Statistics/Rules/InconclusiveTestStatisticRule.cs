/*
 * Plots, for each test suite in array order, the percentage of all test cases across its projects
 * whose outcome is NotRunnable, as one black series on the base class's index-based X axis.
 */
using System;
using System.Linq;
using System.Drawing;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Data;
using SolraDex.AlyCE.ProjectGenerator.Statistics.Entities;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts;

namespace SolraDex.AlyCE.ProjectGenerator.Statistics.Rules
{
    class InconclusiveTestStatisticRule : FixedXAxisStatisticRule<double>
    {
        protected override Series<int, double> InitializeSerie()
        {
            return new Series<int, double>
            {
                Description = "Inconclusive Test",
                Color = Color.Black,
            };
        }

        protected override Func<TestSuite, double> YaxisSelector
        {
            get
            {
                return new Func<TestSuite, double>(s =>
                {
                    var alltest = s.Projects.SelectMany(p => p.TestCases).Count();
                    // The "inconclusive" share is counted from the NotRunnable outcome only.
                    var inconclusivetest = s.Projects.SelectMany(p => p.TestCases).Count(tc => tc.Outcome == TestOutcome.NotRunnable);
                    // A suite with no test cases returns 0 instead of dividing by zero; otherwise
                    // 1 NotRunnable case among 20 gives 0.05 * 100 = 5.
                    return (alltest != 0) ? (inconclusivetest / Convert.ToDouble(alltest)) * 100 : 0;
                });
            }
        }
    }
}
