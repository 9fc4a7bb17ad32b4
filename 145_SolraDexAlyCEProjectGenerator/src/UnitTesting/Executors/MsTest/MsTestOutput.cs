/*
 * Holds the error message and stack trace text taken from one test result's ErrorInfo element.
 */
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts;

namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting.Executors.MsTest
{
    internal class MsTestOutput : ITestOutput
    {
        public string Message { get; internal set; }

        public string Exception { get; internal set; }
    }
}
