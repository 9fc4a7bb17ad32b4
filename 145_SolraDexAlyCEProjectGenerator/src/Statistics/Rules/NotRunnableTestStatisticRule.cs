/*
 * Charts, for each test suite, the percentage of its test cases across all projects whose outcome
 * is NotRunnable. The value comes from the Y-axis selector given to the FixedXAxisStatisticRule
 * base, and the violet series is labelled "Not Runnable Test".
 */
using System;
using System.Drawing;
using System.Linq;
using SolraDex.AlyCE.ProjectGenerator.Statistics.Entities;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Data;
using SolraDex.AlyCE.ProjectGenerator.Utils;

namespace SolraDex.AlyCE.ProjectGenerator.Statistics.Rules
{
    internal class NotRunnableTestStatisticRule : FixedXAxisStatisticRule<double>
    {
        protected override Series<int, double> InitializeSerie()
        {
            return new Series<int, double>
                   {
                       Description = "Not Runnable Test",
                       Color = System.Drawing.Color.Violet
                   };
        }

        protected override Func<TestSuite, double> YaxisSelector
        {
            get
            {
                return s =>
                       {
                           // Counts every test case across all projects of the suite; this is the
                           // denominator of the percentage.
                           int totalTestCase = s.Projects.SelectMany(p => p.TestCases).Count();

                           int totalPassedTestCase = s.Projects.SelectMany(p => p.TestCases)
                               .Count(tc => tc.Outcome == TestOutcome.NotRunnable);

                           // normalized on 100%
                           if (totalTestCase != 0 && totalPassedTestCase != 0)
                           {
                               // Example: 6 NotRunnable out of 40 test cases gives 6 / 40.0 * 100
                               // = 15.0. The double conversion keeps the fraction from being
                               // truncated by integer division.
                               return (totalPassedTestCase / Convert.ToDouble(totalTestCase)) * 100d;
                           }

                           // A suite with no test cases gives 0 instead of dividing by zero.
                           return 0;
                       };
            }
        }
    }
}
