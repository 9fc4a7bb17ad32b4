namespace SolraDex.AlyCE.Presentation
{
    /// <summary>
    /// Centralizes the creation of a EnableBehaviour
    /// The creations depends on the specific implementaion of the generic components
    /// </summary>
    public static class FactoryWellKnownBehaviours
    {
        /// <summary>
        /// Fixes the generic arguments to the default leaf, component and visitor implementations,
        /// so callers supply only the root component.
        /// </summary>
        public static EnableBehaviour<IEnableLeaf, IEnableComponent, FindOwnedEnableLeafsVisitor, EnableLogicalEvaluationVisitor, EnableSetterVisitor> CreateEnableBehaviourWithSpecificTypes(IEnableComponent enableComponent)
        {
            return FactoryBehaviours.Enable.Create<IEnableLeaf, IEnableComponent, FindOwnedEnableLeafsVisitor, EnableLogicalEvaluationVisitor, EnableSetterVisitor>(enableComponent);
        }
    }
}
