/*
 * Plots, for each test suite in array order, the percentage of all test cases across its projects
 * whose outcome is Error, as one khaki series on the base class's index-based X axis.
 */
using System;
using System.Linq;
using System.Drawing;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Data;
using SolraDex.AlyCE.ProjectGenerator.Statistics.Entities;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts;

namespace SolraDex.AlyCE.ProjectGenerator.Statistics.Rules
{
    class ErrorTestStatisticRule : FixedXAxisStatisticRule<double>
    {
        protected override Series<int, double> InitializeSerie()
        {
            return new Series<int, double>
            {
                Description = "Error Test",
                Color = Color.Khaki,
            };
        }

        protected override Func<TestSuite, double> YaxisSelector
        {
            get
            {
                return new Func<TestSuite, double>(s =>
                {
                    var alltest = s.Projects.SelectMany(p => p.TestCases).Count();
             
                    // The test cases are flattened a second time for the filtered count, so each
                    // suite's projects are enumerated twice.
                    var errortest = s.Projects.SelectMany(p => p.TestCases).Count(tc => tc.Outcome == TestOutcome.Error);
                    // A suite with no test cases returns 0; otherwise 2 errors among 40 cases
                    // gives 5.
                    return (alltest != 0) ? (errortest / Convert.ToDouble(alltest)) * 100 : 0;
                });
            }
        }
    }
}
