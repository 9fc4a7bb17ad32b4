/*
 * Plots, for each test suite in array order, the percentage of all test cases across its projects
 * whose outcome is Failed, as one red series on the base class's index-based X axis.
 */
using System;
using System.Linq;
using System.Drawing;
using SolraDex.AlyCE.ProjectGenerator.Statistics.Entities;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Data;

namespace SolraDex.AlyCE.ProjectGenerator.Statistics.Rules
{
    class FailedTestStatisticRule : FixedXAxisStatisticRule<double>
    {
        protected override Series<int, double> InitializeSerie()
        {
            return new Series<int, double>
            {
                Description = "Failed Test",
                Color = Color.Red,
            };
        }

        protected override Func<TestSuite, double> YaxisSelector
        {
            get
            {
                return new Func<TestSuite, double>(s =>
                {
                    var alltest = s.Projects.SelectMany(p => p.TestCases).Count();
                    // Only cases marked Failed count here; Error and other outcomes stay in the
                    // denominator.
                    var failedtest = s.Projects.SelectMany(p => p.TestCases).Count(tc => tc.Outcome == TestOutcome.Failed);
                    // A suite with no test cases returns 0; otherwise 6 failures among 24 cases
                    // gives 25.
                    return (alltest != 0) ? (failedtest / Convert.ToDouble(alltest)) * 100 : 0;
                });
            }
        }
    }
}
