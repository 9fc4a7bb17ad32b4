using System;
using System.Linq;
using SolraDex.AlyCE.ProjectGenerator.Statistics.Entities;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Data;

namespace SolraDex.AlyCE.ProjectGenerator.Statistics.StatisticsRules
{
    /// <summary>
    /// Plots successfully built projects against the suite's total projects, as a percentage. For
    /// example, 3 built projects of 4 give 75.
    /// </summary>
    public class BuiltProjectsStatisticsRule : IStatisticsRule<DateTime,Double>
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
						int totalCount = s.Projects.Select( p => p.BuildStatus ).Count( d => d.HasBuilt );
						// Returns 0 when there are no projects or nothing built, which avoids
						// dividing by zero.
						return totalCount != 0 && totalProjects != 0 ? totalCount / Convert.ToDouble( totalProjects ) * 100 : 0;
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
			series.Description = "Built Succesfull";
			series.Color = System.Drawing.Color.Maroon;

			return series;
		}
		#endregion
    }
}
