/*
 * Marker for visitors that report with a bool whether they wrote.
 */
namespace SolraDex.AlyCE.Presentation
{
    public interface IEnableSetterVisitor<TEnableComponent> : IEnableVisitor<bool, TEnableComponent>
        where TEnableComponent : IEnableComponent
    {
    }
}
