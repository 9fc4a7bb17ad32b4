/*
 * Runs test suites and returns their results as a sequence.
 */
namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts
{
    using System.Collections.Generic;

    public interface ITestExecutor
    {
        IEnumerable<ITestSuiteResult> ExecuteTestSuites(IEnumerable<ITestSuite> suite);
    }
}
