/*
 * Charts, for each test suite, the percentage of its test cases across all projects whose outcome
 * is Passed. The value comes from the Y-axis selector given to the FixedXAxisStatisticRule base,
 * and the green series is labelled "Passed Test".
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
    internal class PassedTestStatisticRule : FixedXAxisStatisticRule<double>
    {
        protected override Series<int, double> InitializeSerie()
        {
            return new Series<int, double>
                   {
                       Description = "Passed Test",
                       Color = System.Drawing.Color.Green
                   };
        }

        protected override Func<TestSuite, double> YaxisSelector
        {
            get
            {
                return s =>
                       {
                           // The denominator includes test cases of every outcome, not only passed
                           // and failed ones.
                           int totalTestCase = s.Projects.SelectMany(p => p.TestCases).Count();

                           int totalPassedTestCase = s.Projects.SelectMany(p => p.TestCases)
                               .Count(tc => tc.Outcome == TestOutcome.Passed);

                           // normalized on 100%
                           if (totalTestCase != 0 && totalPassedTestCase != 0)
                           {
                               // Example: 30 passed out of 40 gives 30 / 40.0 * 100 = 75.0. The
                               // double conversion avoids integer division, which would give 0
                               // here.
                               return (totalPassedTestCase / Convert.ToDouble(totalTestCase)) * 100d;
                           }

                           // No test cases, or none passed, yields 0.
                           return 0;
                       };
            }
        }
    }
}
