/*
 * Plots, for each test suite in array order, the percentage of its projects whose build succeeded,
 * as one maroon series on the base class's index-based X axis.
 */
using System;
using System.Linq;
using System.Drawing;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Data;
using SolraDex.AlyCE.ProjectGenerator.Statistics.Entities;

namespace SolraDex.AlyCE.ProjectGenerator.Statistics.Rules
{
    class BuiltProjectsStatisticsRule :FixedXAxisStatisticRule<double>
    {
        protected override Series<int, double> InitializeSerie()
        {
            return new Series<int, double>
            {
                Description = "Built Successful",
                Color = Color.Maroon,
            };
        }

        protected override System.Func<UnitTesting.Data.TestSuite, double> YaxisSelector
        {
            get
            {
                return new Func<TestSuite, double>(s =>
                {
                    var everyProj = s.Projects.Count();
                    var buildPro = s.Projects.Count(p => p.BuildStatus.HasBuilt);
                    // The double conversion avoids integer division: 3 built of 4 gives 0.75 * 100
                    // = 75, and a suite with no projects returns 0 rather than NaN.
                    return (everyProj != 0) ? (buildPro / Convert.ToDouble(everyProj)) * 100 : 0;
                    });
            }
        }
    }
}
