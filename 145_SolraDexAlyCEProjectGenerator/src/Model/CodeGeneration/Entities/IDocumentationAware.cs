/*
 * Exposes the documentation object attached to its implementer.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    public interface IDocumentationAware
    {
        IDocumentation Documentation { get; }
    }
}
