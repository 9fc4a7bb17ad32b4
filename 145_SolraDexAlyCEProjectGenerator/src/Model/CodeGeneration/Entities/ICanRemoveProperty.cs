/*
 * Exposes the property an implementer removes, as a PropertyBase.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    public interface ICanRemoveProperty
    {
        PropertyBase RemovedProperty { get; }
    }
}
