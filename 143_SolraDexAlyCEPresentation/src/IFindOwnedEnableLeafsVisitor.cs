/*
 * Marker for visitors that return the leaf they find, typed as TEnableLeaf.
 */
namespace SolraDex.AlyCE.Presentation
{
    public interface IFindOwnedEnableLeafsVisitor<TEnableLeaf, TEnableComponent> : IEnableVisitor<TEnableLeaf, TEnableComponent>
        where TEnableLeaf : IEnableLeaf
        where TEnableComponent : IEnableComponent
    {
    }
}
