/*
 * Bundles the parsed results of one run with the project they came from; both are fixed at
 * construction and stored as given, with no null check.
 */
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts;
using System.Collections.Generic;

namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting.Executors.MsTest
{
    internal class MsTestSuiteResult : ITestSuiteResult
    {
        public MsTestSuiteResult(IProject containingProject, IEnumerable<ITestResult> testResults)
        {
            ContainingProject = containingProject;
            TestResults = testResults;
        }

        public IEnumerable<ITestResult> TestResults { get; private set; }

        public IProject ContainingProject { get; private set; }
    }
}
