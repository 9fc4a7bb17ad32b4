/*
 * Base shape for generated members: a name, an access modifier and a static flag.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    public interface ITypeDefinition
    {
        bool IsStatic { get; }
        AccessModifier AccessModifier { get;}
        string Name { get; }
    }
}
