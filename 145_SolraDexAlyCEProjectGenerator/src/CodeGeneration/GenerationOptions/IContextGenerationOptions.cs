/*
 * A single settable switch controlling whether views are generated with the context.
 */
namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.GenerationOptions
{
    public interface IContextGenerationOptions
    {
        bool ShouldGenerateViews { get; set; }
    }
}
