/*
 * Plots, for each test suite in array order, the percentage of its projects whose build did not
 * succeed, as one orange series on the base class's index-based X axis.
 */
using System;
using System.Linq;
using System.Drawing;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Data;
using SolraDex.AlyCE.ProjectGenerator.Statistics.Entities;

namespace SolraDex.AlyCE.ProjectGenerator.Statistics.Rules
{
    class NotBuiltProjectsStatisticsRule : FixedXAxisStatisticRule<double>
    {
        protected override Series<int, double> InitializeSerie()
        {
            return new Series<int, double>
            {
                Description = "Built Unsuccessful",
                Color = Color.Orange,
            };
        }

        protected override Func<TestSuite, double> YaxisSelector
        {
            get
            {
                return new Func<TestSuite, double>(s =>
                {
                    var allpro = s.Projects.Count();
                    // This is the exact complement of the built rule, so for a suite with projects
                    // the two values add up to 100.
                    var notbuild = s.Projects.Count(p => !p.BuildStatus.HasBuilt);
                    // A suite with no projects returns 0; otherwise 1 failed build of 5 gives 20.
                    return (allpro != 0) ? (notbuild / Convert.ToDouble(allpro)) * 100 : 0;
                });
            }
        }
    }
}
