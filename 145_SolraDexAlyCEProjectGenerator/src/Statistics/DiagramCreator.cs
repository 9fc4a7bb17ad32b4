/*
 * Builds two chart descriptions plotted against build number: one gathers test-outcome and
 * project-build rules on a percentage axis, and the other holds a single elapsed-time rule
 * measured in seconds. Each call returns a new DiagramInformation, so callers never share or
 * change one another's rule lists.
 */
using SolraDex.AlyCE.ProjectGenerator.Statistics.Entities;
using SolraDex.AlyCE.ProjectGenerator.Statistics.Rules;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Data;

namespace SolraDex.AlyCE.ProjectGenerator.Statistics
{
	public static class DiagramCreator
	{
		/// <summary>
		/// Every series is a percentage: the test rules of the suite's cases, the build rules of
		/// its projects.
		/// </summary>
		public static DiagramInformation<int, double> GetTestTrendDiagramInfos()
		{
			// The titles set here label the chart and both of its axes.
			DiagramInformation<int,double> diagramInformation = new DiagramInformation<int, double>()
			{
				Title = "Unit test trend",
				XTitle = "Build Number",
				YTitle = "Percentage"
			};

			// Eight rules go into this one diagram; the two project rules count build statuses per
			// project, not test cases.
			diagramInformation.Rules.Add(new PassedTestStatisticRule());
            diagramInformation.Rules.Add(new FailedTestStatisticRule());
			diagramInformation.Rules.Add(new NotExecutedTestStatisticRule());
			diagramInformation.Rules.Add(new NotRunnableTestStatisticRule());
			diagramInformation.Rules.Add(new BuiltProjectsStatisticsRule());
			diagramInformation.Rules.Add(new NotBuiltProjectsStatisticsRule());
			diagramInformation.Rules.Add(new InconclusiveTestStatisticRule());
			diagramInformation.Rules.Add(new ErrorTestStatisticRule());

			return diagramInformation;
		}

		/// <summary>
		/// Only one rule is added, so this diagram carries a single timing series.
		/// </summary>
		public static DiagramInformation<int, double> GetPerformanceTestDiagramInfos()
		{
			DiagramInformation<int, double> diagramInformation = new DiagramInformation<int, double>()
			{
				Title = "Test Traits performances",
				XTitle = "Build Number",
				YTitle = "Time (sec)"
			};

			diagramInformation.Rules.Add(new TestElapsedRule());

			return diagramInformation;
		}
	}
}
