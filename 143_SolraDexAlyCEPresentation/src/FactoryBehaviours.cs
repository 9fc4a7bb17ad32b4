namespace SolraDex.AlyCE.Presentation
{
    /// <summary>
    /// Entry point for the creation of the behaviours.
    /// </summary>
    public static class FactoryBehaviours
    {
        public static readonly FactoryEnableBehaviour Enable = new FactoryEnableBehaviour();
    }

    /// <summary>
    /// Creates an EnableBehaviour over a root component, with its visitors built by FactoryEnableVisitor.
    /// </summary>
    public class FactoryEnableBehaviour
    {
        public EnableBehaviour<TEnableLeaf, TEnableComponent, TFindOwnedEnableLeafsVisitor, TEnableLogicalEvaluationVisitor, TEnableSetterVisitor>
            Create<TEnableLeaf, TEnableComponent, TFindOwnedEnableLeafsVisitor, TEnableLogicalEvaluationVisitor, TEnableSetterVisitor>(TEnableComponent enableComponent)
            where TEnableLeaf : IEnableLeaf
            where TEnableComponent : IEnableComponent
            where TFindOwnedEnableLeafsVisitor : class, IFindOwnedEnableLeafsVisitor<TEnableLeaf, TEnableComponent>
            where TEnableLogicalEvaluationVisitor : class, IEnableLogicalEvaluationVisitor<TEnableComponent>
            where TEnableSetterVisitor : class, IEnableSetterVisitor<TEnableComponent>
        {
            return new EnableBehaviour<TEnableLeaf, TEnableComponent, TFindOwnedEnableLeafsVisitor, TEnableLogicalEvaluationVisitor, TEnableSetterVisitor>(enableComponent, new FactoryEnableVisitor());
        }
    }
}
