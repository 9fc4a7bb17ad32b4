/*
 * Plots, for each test suite in array order, the percentage of all test cases across its projects
 * whose outcome is NotExecuted, as one blue series on the base class's index-based X axis.
 */
using System;
using System.Linq;
using System.Drawing;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Data;
using SolraDex.AlyCE.ProjectGenerator.Statistics.Entities;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts;

namespace SolraDex.AlyCE.ProjectGenerator.Statistics.Rules
{
    class NotExecutedTestStatisticRule : FixedXAxisStatisticRule<double>
    {
        protected override Series<int, double> InitializeSerie()
        {
            return new Series<int, double>
            {
                Description = "NotExecuted Test",
                Color = Color.Blue,
            };
        }

        protected override Func<TestSuite, double> YaxisSelector
        {
            get
            {
                return new Func<TestSuite, double>(s =>
                {
                    var alltest = s.Projects.SelectMany(p => p.TestCases).Count();
                    // The count matches only the NotExecuted outcome; the variable name aside,
                    // failed cases are not included.
                    var failedtest = s.Projects.SelectMany(p => p.TestCases).Count(tc => tc.Outcome == TestOutcome.NotExecuted);
                    // A suite with no test cases returns 0; otherwise 3 not executed among 12
                    // cases gives 0.25 * 100 = 25.
                    return (alltest != 0) ? (failedtest / Convert.ToDouble(alltest)) * 100 : 0;
                });
            }
        }
    }
}
