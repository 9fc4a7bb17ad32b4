namespace SolraDex.AlyCE.Presentation
{
    // Non posso usare le tipizzazioni del generale sul contract stesso.
    // Noi possiamo decidere il contract della Create per i vari figli.
    public abstract class FactoryIEnableComponent<TEnableComponent> where TEnableComponent : IEnableComponent
    {
        /// <summary>
        /// TEnableComposite must be a class deriving from the factory's component type and must
        /// also be a composite of TEnableCompositeChild.
        /// </summary>
        public abstract TEnableComposite CreateEnableComposite<TEnableComposite, TEnableCompositeChild>(EnableComponentOperator op)
            where TEnableComposite : class, TEnableComponent, IEnableComposite<TEnableCompositeChild>
            where TEnableCompositeChild : IEnableComponent;

        /// <summary>
        /// Leaf factories require a reference type that is both a component of this factory and an
        /// IEnableLeaf.
        /// </summary>
        public abstract TEnableLeaf CreateEnableLeaf<TEnableLeaf>(EnableValue value, object owner)
            where TEnableLeaf : class, TEnableComponent, IEnableLeaf;

        /// <summary>
        /// The owner is left for the leaf's own constructor to choose.
        /// </summary>
        public abstract TEnableLeaf CreateEnableLeafWithDefaultOwner<TEnableLeaf>(EnableValue value)
            where TEnableLeaf : class, TEnableComponent, IEnableLeaf;
    }
}
