/*
 * Convenience methods over one shared FactoryEnableComponent that build EnableLeaf nodes and
 * one-level EnableComposite nodes typed with IEnableComponent children.
 */
namespace SolraDex.AlyCE.Presentation
{
    /// <summary>
    /// Centralizes the creation of a any IEnableComponent
    /// The creations depends on the specific implementaion of the Component
    /// </summary>
    public static class FactoryWellKnownEnableComponents
    {
        static FactoryEnableComponent factory = new FactoryEnableComponent();

        public static EnableLeaf CreateSimpleLeaf(EnableValue value)
        {
            return factory.CreateEnableLeafWithDefaultOwner<EnableLeaf>(value);
        }

        public static EnableLeaf CreateSimpleLeaf(EnableValue value, object owner)
        {
            return factory.CreateEnableLeaf<EnableLeaf>(value, owner);
        }

        /// <summary>
        /// Children are added in argument order, and the visitors evaluate them in that order. With
        /// no children the composite stays empty, and the logical evaluation visitor throws on it.
        /// </summary>
        public static EnableComposite<IEnableComponent> CreateOneLevelComposite(EnableComponentOperator op, params IEnableComponent[] children)
        {
            var composite = factory.CreateEnableComposite<EnableComposite<IEnableComponent>, IEnableComponent>(op);

            foreach (var child in children)
            {
                composite.Children.Add(child);
            }

            return composite;
        }
    }
}
