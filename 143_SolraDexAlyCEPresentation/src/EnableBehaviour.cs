namespace SolraDex.AlyCE.Presentation
{
    /// <summary>
    /// The enable state of a UI element as a tree of leaves (one per owner) joined by AND/OR
    /// composites: evaluates the tree, finds the leaf of an owner and sets its value through the
    /// visitors that the factory creates.
    /// </summary>
    public class EnableBehaviour<TEnableLeaf, TEnableComponent, TFindOwnedEnableLeafsVisitor, TEnableLogicalEvaluationVisitor, TEnableSetterVisitor>
        where TEnableLeaf : IEnableLeaf
        where TEnableComponent : IEnableComponent
        where TFindOwnedEnableLeafsVisitor : class, IFindOwnedEnableLeafsVisitor<TEnableLeaf, TEnableComponent>
        where TEnableLogicalEvaluationVisitor : class, IEnableLogicalEvaluationVisitor<TEnableComponent>
        where TEnableSetterVisitor : class, IEnableSetterVisitor<TEnableComponent>
    {
        protected DBCBehaviour DBCBehaviour { get; set; }

        protected FactoryIEnableVisitor VisitorFactory { get; set; }

        public TEnableComponent Root { get; protected set; }

        public EnableBehaviour(TEnableComponent enableComponent, FactoryIEnableVisitor visitorFactory)
        {
            DBCBehaviour = DBCBehaviour.Create();
            DBCBehaviour.EnsurePrecondition("Constructor arguments", () => enableComponent != null && visitorFactory != null);

            Root = enableComponent;
            VisitorFactory = visitorFactory;
        }

        /// <summary>
        /// The value of the whole tree.
        /// </summary>
        public EnableValue Evaluate()
        {
            return VisitorFactory.CreateEnableLogicalEvaluationVisitor<TEnableLogicalEvaluationVisitor, TEnableComponent>().Visit(Root);
        }

        public bool IsEnabled
        {
            get { return Evaluate().IsEnabled; }
        }

        /// <summary>
        /// The leaf owned by <paramref name="owner"/> (default when there is none).
        /// </summary>
        public TEnableLeaf FindLeaf(object owner)
        {
            return VisitorFactory.CreateFindOwnedEnableLeafsVisitorVisitor<TFindOwnedEnableLeafsVisitor, TEnableLeaf, TEnableComponent>(owner).Visit(Root);
        }

        /// <summary>
        /// Sets the value of the leaf owned by <paramref name="owner"/> and returns whether one was set.
        /// </summary>
        public bool SetValue(object owner, EnableValue value)
        {
            return VisitorFactory.CreateEnableSetterVisitor<TEnableSetterVisitor, TEnableComponent>(value, owner).Visit(Root);
        }
    }
}
