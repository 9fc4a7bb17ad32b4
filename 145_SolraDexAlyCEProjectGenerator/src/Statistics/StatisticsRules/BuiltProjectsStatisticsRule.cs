using System;
using System.Linq;
using SolraDex.AlyCE.ProjectGenerator.Statistics.Entities;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Data;

namespace SolraDex.AlyCE.ProjectGenerator.Statistics.StatisticsRules
{
    /// <summary>
    /// Plots successfully built projects against the suite's total test cases, as a percentage. For
    /// example, 3 built projects and 60 cases give 5.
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
						int totalCases = s.Projects.SelectMany( p => p.TestCases ).Count();
						int totalCount = s.Projects.Select( p => p.BuildStatus ).Count( d => d.HasBuilt );
						// Returns 0 when there are no cases or nothing built, which avoids
						// dividing by zero. The value can exceed 100 when projects outnumber
						// cases.
						return totalCount != 0 && totalCases != 0 ? totalCount / Convert.ToDouble( totalCases ) * 100 : 0;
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
