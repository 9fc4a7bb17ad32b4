using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.ProjectGenerator.Output;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Discovery;

namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting
{
    /// <summary>
    /// The test frameworks found in this assembly, asked together.
    /// </summary>
    internal class TestFrameworkAdapter
    {
        private readonly List<ITestExecutorDiscoverer> _discoverers;

        public TestFrameworkAdapter(IOutputManager outputManager)
        {
            _discoverers = TestExecutorDiscovererFactory.GetTestExecutorDiscoverer(outputManager).ToList();
        }

        internal IEnumerable<ITestExecutorDiscoverer> Discoverers
        {
            get { return _discoverers; }
        }

        /// <summary>
        /// True when one of the frameworks runs the project's tests.
        /// </summary>
        public bool IsValidTestProject(IProject project)
        {
            return _discoverers.Any(d => d.IsValidTestProject(project));
        }
    }
}
