/*
 * Loads the most recent test suites from the test store and turns them into chart data by running
 * each registered rule over them. Construction copies the rules from the DiagramInformation, and
 * AddRule can add more before computing. ComputeSeries must run before GraphData or XAxisPoints
 * are read, or those throw. Each call opens a new store context, replaces the previous graph and
 * recomputes the X-axis names and range.
 */
using System;
using System.Collections.Generic;
using System.Data.Entity;
using System.Linq;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Services.Exceptions;
using SolraDex.AlyCE.ProjectGenerator.Statistics.Entities;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Data;
using SolraDex.AlyCE.ProjectGenerator.Utils;

namespace SolraDex.AlyCE.ProjectGenerator.Statistics.Providers
{
    public class StatisticsProvider<TX, TY> where TX : struct
        where TY : struct
    {
        private const int DEFAULT_HISTORY = 10;

        public StatisticsProvider(int history, DiagramInformation<TX, TY> information)
        {
            // Only the diagram information is checked for null; the history count is stored as
            // given.
            Check.NotNull(information, "information");

            History = history;
            _rules = new HashSet<IStatisticsRule<TX, TY>>();
            _graph = new GraphData<TX, TY>();
            _diagramInformation = information;

            // The rules go into a HashSet, so a rule equal to one already added is kept once.
            foreach (var rule in information.Rules)
            {
                AddRule(rule);
            }
        }

        public DiagramInformation<TX, TY> DiagramInformation
        {
            get { return _diagramInformation; }
        }

        public void AddRule(IStatisticsRule<TX, TY> rule)
        {
            _rules.Add(rule);
        }

        /// <summary>
        /// Returns true only if at least one rule produced at least one series; rules that yield
        /// nothing leave it false.
        /// </summary>
        public bool ComputeSeries()
        {
            bool computeRulesResult = false;

            if (_rules == null)
            {
                throw new InvalidOperationException("rules");
            }

            TestSuite[] testSuites;
            using (var context = TestStoreContext.CreateNewInstance())
            {
                // Takes the History newest suites by descending Id, loads the related projects,
                // test cases, details, traits and build status, then reorders the array ascending.
                // The oldest suite is therefore first, which is the order rules use for their X
                // positions.
                testSuites = context
                    .TestSuites
                    .OrderByDescending(ts => ts.Id)
                    .Take(History)
                    .Include("Projects.TestCases.Detail")
                    .Include("Projects.TestCases.Detail.Traits")
                    .Include("Projects.BuildStatus")
                    .ToArray().OrderBy(s => s.Id).ToArray();
            }

            _xAxisPoint = new HashSet<object>();
            foreach (var testSuite in testSuites)
            {
                // The set keeps one entry per distinct suite name, so two suites with the same
                // name give fewer points than suites.
                _xAxisPoint.Add(testSuite.Name);
            }

            // The range starts inverted and each series widens it. Example: with History 10,
            // series spanning [2,4] and [0,9] give min 0 and max 9. With no series, min stays at
            // History and max at 0.
            _xAxisMinValue = History;
            _xAxisMaxValue = 0;
            _graph = new GraphData<TX, TY>();
            foreach (var rule in _rules)
            {
                foreach (var serie in rule.CreateSeries(testSuites))
                {
                    computeRulesResult = true;
                    _graph.AddSerie(serie);

                    _xAxisMinValue = Math.Min(_xAxisMinValue, serie.XAxisMinValue);
                    _xAxisMaxValue = Math.Max(_xAxisMaxValue, serie.XAxisMaxValue);
                }
            }

            // Bug fix xaxis [1,1] when only a test is available 
            if (testSuites.Count() == 1) _xAxisMaxValue = 1;

            // GraphData and XAxisPoints stop throwing from this point on.
            _seriesComputed = true;
            return computeRulesResult;
        }

        /// <summary>
        /// XAxisMinValue and XAxisMaxValue have no readiness check and return 0 before the first
        /// ComputeSeries.
        /// </summary>
        public int XAxisMinValue
        {
            get
            {
                return _xAxisMinValue;
            }
        }

        public int XAxisMaxValue
        {
            get
            {
                return _xAxisMaxValue;
            }
        }

        public int History
        {
            get
            {
                // A stored value of 0 is treated as unset and becomes DEFAULT_HISTORY, so History
                // never reads as 0.
                if (_history == 0)
                {
                    _history = DEFAULT_HISTORY;
                }
                return _history;
            }
            set
            {
                _history = value;
            }
        }
        public GraphData<TX, TY> GraphData
        {
            get 
            {
                ThrowIfNotReady();
                return _graph; 
            }
        }

        private void ThrowIfNotReady()
        {
            if (!_seriesComputed)
            {
                throw new InvalidOperationException("Series not computed");
            }
        }

        public HashSet<object> XAxisPoints
        {
            get
            {
                ThrowIfNotReady();
                return _xAxisPoint;
            }
        }

        private GraphData<TX, TY> _graph;
        private readonly HashSet<IStatisticsRule<TX, TY>> _rules;
        private int _history;
        private bool _seriesComputed;
        private readonly DiagramInformation<TX, TY> _diagramInformation;
        private HashSet<object> _xAxisPoint;
        private int _xAxisMinValue;
        private int _xAxisMaxValue;
    }
}
