/*
 * Enable-tree node contract: accepts a visitor and returns its result.
 */
namespace SolraDex.AlyCE.Presentation
{
    public interface IEnableComponent
    {
        TReturn Accept<TReturn>(IEnableVisitor<TReturn, IEnableComponent> visitor);
    }
}
