using System.Collections.Generic;
using System.Linq;
using System.Threading;
using SolraDex.AlyCE.ProjectGenerator.Output;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts;

namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting
{
    /// <summary>
    /// Runs the tests of the built test projects, each with the first framework that takes it.
    /// Projects that didn't build are skipped.
    /// </summary>
    internal static class TestExecutorAdapter
    {
        public static IEnumerable<ITestSuiteResult> ExecuteTests(IEnumerable<IProject> projects, IOutputManager outputManager, CancellationToken cancellationToken)
        {
            var results = new List<ITestSuiteResult>();
            if (projects == null)
                return results;
            var adapter = new TestFrameworkAdapter(outputManager);
            foreach (var discoverer in adapter.Discoverers)
            {
                var suites = new List<ITestSuite>();
                foreach (var project in projects.Where(p => p.BuildStatus == null || p.BuildStatus.HasBuilt))
                {
                    cancellationToken.ThrowIfCancellationRequested();
                    if (discoverer.IsValidTestProject(project))
                        suites.Add(discoverer.CreateTestSuite(project));
                }
                if (suites.Count == 0)
                    continue;
                results.AddRange(discoverer.CreateExecutor().ExecuteTestSuites(suites));
            }
            return results;
        }
    }
}
