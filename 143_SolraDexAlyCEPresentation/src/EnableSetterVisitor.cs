/*
 * Walks an enable tree depth-first and writes ValueToBeSet into the first leaf whose owner is the
 * target, returning whether a write happened.
 */
namespace SolraDex.AlyCE.Presentation
{
    public class EnableSetterVisitor : EnableVisitor<bool>, IEnableSetterVisitor<IEnableComponent>
    {
        public EnableValue ValueToBeSet { get; set; }

        protected object Target { get; set; }

        public EnableSetterVisitor(EnableValue valueToBeSet, object target)
        {
            InitializeProperties(valueToBeSet, target);
        }

        public EnableSetterVisitor(object target)
        {
            // ValueToBeSet starts null, so every leaf visit returns false until it is assigned.
            InitializeProperties(null, target);
        }

        private void InitializeProperties(EnableValue valueToBeSet, object target)
        {
            ValueToBeSet = valueToBeSet;
            Target = target;
        }

        #region visitor

        protected override bool Visit(IEnableLeaf leaf)
        {
            if (leaf.Owner == Target &&
                ValueToBeSet != null)
            {
                // The EnableValue instance itself is stored, so the leaf shares it with this
                // visitor.
                leaf.Value = ValueToBeSet;
                return true;
            }

            return false;
        }

        protected override bool Visit(IEnableComposite<IEnableComponent> composite)
        {
            foreach (var child in composite.Children)
            {
                // Stops at the first child that reports a write, so later leaves with the same
                // owner are left unchanged.
                if (child.Accept(this))
                    return true;
            }

            return false;
        }

        #endregion
    }
}
