/*
 * Checks whether a project is a valid test project, creates a test suite for it, and creates an
 * executor.
 */
namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts
{
    public interface ITestExecutorDiscoverer
    {
        bool IsValidTestProject(IProject project);
        ITestSuite CreateTestSuite(IProject project);
        ITestExecutor CreateExecutor();
    }
}
