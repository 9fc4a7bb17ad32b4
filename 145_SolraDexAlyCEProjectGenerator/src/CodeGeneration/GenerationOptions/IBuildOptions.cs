/*
 * Build switches, where Debug alone is read-only and so is set by the implementer, not the caller.
 */
namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.GenerationOptions
{
    public interface IBuildOptions
    {
        bool Build { get; set; }
        bool IncludeTestProjectInBuild { get; set; }
        bool VerifyCircularDependency { get; set; }
        bool Debug { get; }
    }
}
