/*
 * Class shape with a base class and modifier flags; only IsNew and IsInterface are settable.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    public interface IClass : ITypeDefinition
    {
        string BaseClass { get; }
        bool IsPartial { get; }
        bool IsAbstract { get; }
        bool IsNew { get; set; }
        bool IsInterface { get; set; }
    }
}
