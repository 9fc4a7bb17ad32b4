/*
 * Field shape that adds a type name and a read-only flag.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    public interface IField : ITypeDefinition
    {
        string Type { get; }
        bool IsReadOnly { get; }
    }
}
