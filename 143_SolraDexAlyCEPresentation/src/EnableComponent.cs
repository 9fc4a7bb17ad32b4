/*
 * Base for enable-tree nodes; subclasses route visitors through Accept.
 */
namespace SolraDex.AlyCE.Presentation
{
    public abstract class EnableComponent : IEnableComponent
    {
        public abstract TReturn Accept<TReturn>(IEnableVisitor<TReturn, IEnableComponent> visitor);
    }
}
