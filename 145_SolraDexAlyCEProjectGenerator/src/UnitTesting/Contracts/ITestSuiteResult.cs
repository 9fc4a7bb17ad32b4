/*
 * Results of one suite's tests, together with the project that contains them.
 */
namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts
{
    using System.Collections.Generic;

    public interface ITestSuiteResult
    {
        IEnumerable<ITestResult> TestResults { get; }
        IProject ContainingProject { get; }
    }
}
