/*
 * Visitor contract: one Visit per component, returning a TReturn.
 */
namespace SolraDex.AlyCE.Presentation
{
    public interface IEnableVisitor<TReturn, TEnableComponent> where TEnableComponent : IEnableComponent
    {
        TReturn Visit(TEnableComponent component);
    }
}
