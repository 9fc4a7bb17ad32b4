/*
 * Test output holding a message and exception text.
 */
namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts
{
    public interface ITestOutput
    {
        string Message { get; }
        string Exception { get; }
    }
}
