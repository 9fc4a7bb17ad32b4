/*
 * Abstract factory for the three kinds of enable visitor. Each method is generic over the concrete
 * visitor and the component type, and the constraints tie each visitor to its result type:
 * EnableValue for evaluation, bool for setting and a leaf for finding.
 */
namespace SolraDex.AlyCE.Presentation
{
    public abstract class FactoryIEnableVisitor
    {
        public abstract TEnableGetterVisitor CreateEnableLogicalEvaluationVisitor<TEnableGetterVisitor, TEnableComponent>()
            where TEnableGetterVisitor : class, IEnableLogicalEvaluationVisitor<TEnableComponent>
            where TEnableComponent : IEnableComponent;

        public abstract TEnableSetterVisitor CreateEnableSetterVisitor<TEnableSetterVisitor, TEnableComponent>(EnableValue valueToBeSet, object target)
            where TEnableSetterVisitor : class, IEnableSetterVisitor<TEnableComponent>
            where TEnableComponent : IEnableComponent;

        public abstract TEnableSetterVisitor CreateEnableSetterVisitor<TEnableSetterVisitor, TEnableComponent>(object target)
            where TEnableSetterVisitor : class, IEnableSetterVisitor<TEnableComponent>
            where TEnableComponent : IEnableComponent;

        /// <summary>
        /// The leaf type argument must be exactly the leaf type the visitor returns, because the
        /// constraint requires IFindOwnedEnableLeafsVisitor of that exact pair.
        /// </summary>
        public abstract TFindOwnedEnableLeafsVisitor CreateFindOwnedEnableLeafsVisitorVisitor<TFindOwnedEnableLeafsVisitor, TEnableLeaf, TEnableComponent>(object target)
            where TFindOwnedEnableLeafsVisitor : class, IFindOwnedEnableLeafsVisitor<TEnableLeaf, TEnableComponent>
            where TEnableLeaf : IEnableLeaf
            where TEnableComponent : IEnableComponent;
    }
}
