/*
 * Gives a property's class, name and type, its pre-get, pre-set and post-set partial method names,
 * an informations property name and an automation flag.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    public interface IPartialMethodAware
    {
        string PreGetMethodName { get; }
        string PreSetMethodName { get; }
        string PostSetMethodName { get; }
        string ClassName { get; }
        string PropName { get; }
        string Type { get; }
        string InformationsPropertyName { get; }
        bool IsAutomatedEntityOrDerived { get; }
    }
}
