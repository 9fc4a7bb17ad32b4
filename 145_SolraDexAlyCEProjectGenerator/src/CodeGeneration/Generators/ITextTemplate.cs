/*
 * Contract for a template that renders itself to a string.
 */
namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Generators
{
    public interface ITextTemplate
    {
        string TransformText();
    }
}
