using System;
using System.Linq;
using SolraDex.AlyCE.ProjectGenerator.Statistics.Entities;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Data;

namespace SolraDex.AlyCE.ProjectGenerator.Statistics.StatisticsRules
{
	/// <summary>
	/// Plots projects that failed to build against the suite's total projects, as a percentage.
	/// For example, 2 unbuilt projects of 8 give 25.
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
					int totalProjects = s.Projects.Count();
					int totalCount = s.Projects.Select(p => p.BuildStatus).Count(d => d.HasBuilt == false);
					// Returns 0 when there are no projects, which avoids dividing by zero.
					return totalCount != 0 && totalProjects != 0 ? totalCount / Convert.ToDouble(totalProjects) * 100 : 0;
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
