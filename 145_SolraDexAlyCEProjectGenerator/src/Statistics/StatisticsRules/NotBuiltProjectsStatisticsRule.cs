using System;
using System.Linq;
using SolraDex.AlyCE.ProjectGenerator.Statistics.Entities;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Data;

namespace SolraDex.AlyCE.ProjectGenerator.Statistics.StatisticsRules
{
	/// <summary>
	/// Plots projects that failed to build against the suite's total test cases, as a percentage.
	/// For example, 2 unbuilt projects and 50 cases give 4.
	/// </summary>
	public class NotBuiltProjectsStatisticsRule : IStatisticsRule<DateTime, Double>
	{
		#region Implementation of IStatisticsRule<DateTime,Double>

		public Func<TestSuite, DateTime> XaxisSelector
		{
			get { return s => s.Date; }
		}

		public Func<TestSuite, Double> YaxisSelector
		{
			get
			{
				return s =>
				{
					int totalCases = s.Projects.SelectMany(p => p.TestCases).Count();
					int totalCount = s.Projects.Select(p => p.BuildStatus).Count(d => d.HasBuilt == false);
					// Returns 0 when there are no cases, so a suite whose projects all failed
					// before producing cases shows 0 rather than a high value.
					return totalCount != 0 && totalCases != 0 ? totalCount / Convert.ToDouble(totalCases) * 100 : 0;
				};
			}
		}

		public Func<TestSuite, object> TagSelector
		{
			get { return s => s.Name; }
		}

		public Series<DateTime, Double> CreateSerie()
		{
			var series = new Series<DateTime, Double>();
			series.Description = "Built Unsuccesfull";
			series.Color = System.Drawing.Color.Orange;

			return series;
		}
		#endregion
	}
}
