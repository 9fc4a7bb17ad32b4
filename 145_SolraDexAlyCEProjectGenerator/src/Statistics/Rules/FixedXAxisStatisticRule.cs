/*
 * Charts one value per test suite against the suite's position in the array instead of its date. A
 * subclass supplies the empty series and the Y selector, and CreateSeries turns each suite into
 * one point.
 */
using System;
using System.Collections.Generic;
using SolraDex.AlyCE.ProjectGenerator.Statistics.Entities;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Data;

namespace SolraDex.AlyCE.ProjectGenerator.Statistics.Rules
{
    public abstract class FixedXAxisStatisticRule<TY> : IStatisticsRule<int,TY> where TY : struct
    {
        #region IStatisticsRule<int,TY> Members

        protected abstract Series<int, TY> InitializeSerie();

        protected abstract System.Func<TestSuite,TY > YaxisSelector { get;}

        public IEnumerable<Series<int,TY>> CreateSeries(TestSuite[] testSuites)
        {
            int progressive = 0;
            Series<int, TY> series = InitializeSerie();
            series.XAxisMinValue = progressive;
            // Starting at -1 makes the maximum end on the last index: 3 suites give points 0, 1, 2
            // and a maximum of 2, while an empty array leaves -1.
            series.XAxisMaxValue = -1;
            foreach (TestSuite prevSuite in testSuites)
            {
                series.AddPoint(new GraphPoint<int, TY>(progressive++, YaxisSelector.Invoke(prevSuite)));
                //oss: Per il resize, con questo si evitano conversioni da int a datetime
                series.XAxisMaxValue++;
            }
            // As an iterator, nothing runs until enumeration, and each enumeration builds a new
            // series.
            yield return series;
        }

        #endregion
    }
}
