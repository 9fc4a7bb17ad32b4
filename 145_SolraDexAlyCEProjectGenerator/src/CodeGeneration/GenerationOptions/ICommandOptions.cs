/*
 * Read-only switches telling whether context generation and code generation should run.
 */
namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.GenerationOptions
{
    public interface ICommandOptions
    {
        bool GenerateContext { get; }
        bool GenerateCode { get; }
    }
}
