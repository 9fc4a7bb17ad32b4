/*
 * A test suite naming its assembly and the project that contains it.
 */
namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts
{
    public interface ITestSuite
    {
        string AssemblyName { get; }
        IProject ContainingProject { get; }
    }
}
