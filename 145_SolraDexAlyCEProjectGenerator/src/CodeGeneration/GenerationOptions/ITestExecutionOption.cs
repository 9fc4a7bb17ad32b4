/*
 * A single settable switch telling whether unit tests are executed.
 */
namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.GenerationOptions
{
    public interface ITestExecutionOption
    {
        bool ExecuteUnitTests { get; set; }
    }
}
