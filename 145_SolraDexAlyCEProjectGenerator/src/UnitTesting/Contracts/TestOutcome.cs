/*
 * Test outcomes numbered in declared order from Error at 0 to Unknown at 14, with Passed at 10.
 */
namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts
{
    public enum TestOutcome
    {
        Error,
        Failed,
        Timeout,
        Aborted,
        Inconclusive,
        PassedButRunAborted,
        NotRunnable,
        NotExecuted,
        Disconnected,
        Warning,
        Passed,
        Completed,
        InProgress,
        Pending,
        Unknown
    }
}
