/*
 * Builds enable components by reflection, passing the arguments to a public constructor of the
 * requested type; the generic constraints limit which types qualify.
 */
using System;

namespace SolraDex.AlyCE.Presentation
{
    public class FactoryEnableComponent : FactoryIEnableComponent<EnableComponent>
    {
        #region contract

        public override TEnableComposite CreateEnableComposite<TEnableComposite, TEnableCompositeChild>(EnableComponentOperator op)
        {
            return Activator.CreateInstance(typeof(TEnableComposite), new object[] { op }) as TEnableComposite;
        }

        public override TEnableLeaf CreateEnableLeaf<TEnableLeaf>(EnableValue value, object owner)
        {
            return Activator.CreateInstance(typeof(TEnableLeaf), new object[] { value, owner }) as TEnableLeaf;
        }

        public override TEnableLeaf CreateEnableLeafWithDefaultOwner<TEnableLeaf>(EnableValue value)
        {
            // Calls the one-argument constructor, which for EnableLeaf makes the leaf its own
            // owner; a type without such a constructor makes Activator throw.
            return Activator.CreateInstance(typeof(TEnableLeaf), new object[] { value }) as TEnableLeaf;
        }

        #endregion
    }
}
