/*
 * A named documentation piece whose name is fixed but whose value is settable.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    public interface IDocumentationFragment
    {
        string Name { get; }
        string Value { get; set; }
    }
}
