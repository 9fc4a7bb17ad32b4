/*
 * Property shape that adds a type name plus virtual and override flags.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    public interface IProperty : ITypeDefinition
    {
        string Type { get; }
        bool IsVirtual { get; }
        bool IsOverride { get; }
    }
}
