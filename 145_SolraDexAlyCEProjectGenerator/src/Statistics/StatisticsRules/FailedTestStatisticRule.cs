/*
 * Supplies a chart series for failed tests: each suite maps to its date on X, the share of its
 * test cases whose outcome is Failed on Y, and its name as the tag.
 */
using System;
using System.Linq;
using SolraDex.AlyCE.ProjectGenerator.Statistics.Entities;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Data;

namespace SolraDex.AlyCE.ProjectGenerator.Statistics.StatisticsRules
{
    public class FailedTestStatisticRule : IStatisticsRule<DateTime, Double>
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
					// Cases from all projects are flattened together, so a project with many cases
					// weighs more than one with few.
					int totalCases = s.Projects.SelectMany(p => p.TestCases).Count();
					int totalCount = s.Projects.SelectMany(p => p.TestCases).Count(tc => tc.Outcome == TestOutcome.Failed);
					return totalCount != 0 && totalCases != 0 ? totalCount / Convert.ToDouble(totalCases) * 100 : 0;
				};
			}
		}

		public Func<TestSuite, object> TagSelector
		{
			get { return s => s.Name; }
		}

		/// <summary>
		/// Each call returns a new, empty, red-coloured series; no points are added here.
		/// </summary>
		public Series<DateTime, Double> CreateSerie()
		{
			var series = new Series<DateTime, Double>();
			series.Description = "Failed Test";
			series.Color = System.Drawing.Color.Red;

			return series;
		}
		#endregion
    }
}
