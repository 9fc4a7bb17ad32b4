/*
 * Code generation settings that pair a ProjectType, which is a flags enum, with a component name.
 */
namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.GenerationOptions
{
    using SolraDex.AlyCE.ProjectGenerator.Model;

    public interface ICodeGenerationOptions
    {
        ProjectType ProjectType { get; set; }
        string ComponentName { get; set; }
    }
}
