/*
 * Project with an output name, a test-project flag and a settable build status.
 */
namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts
{
    public interface IProject
    {
        string OutputName { get; }
        bool IsTestProject { get; set; }
        IProjectBuildInfo BuildStatus { get; set; }
    }
}
