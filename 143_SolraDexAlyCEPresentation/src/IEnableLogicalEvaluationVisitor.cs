/*
 * Marker for visitors that reduce a tree to one EnableValue.
 */
namespace SolraDex.AlyCE.Presentation
{
    public interface IEnableLogicalEvaluationVisitor<TEnableComponent>
        : IEnableVisitor<EnableValue, TEnableComponent>
        where TEnableComponent : IEnableComponent
    {
    }
}
