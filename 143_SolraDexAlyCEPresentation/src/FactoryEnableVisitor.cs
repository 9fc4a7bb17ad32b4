/*
 * Creates enable visitors by reflection, matching the supplied arguments to a public constructor
 * of the requested visitor type. The TEnableComponent parameter serves only the constraints.
 */
using System;

namespace SolraDex.AlyCE.Presentation
{
    public class FactoryEnableVisitor : FactoryIEnableVisitor
    {
        public override TEnableGetterVisitor CreateEnableLogicalEvaluationVisitor<TEnableGetterVisitor, TEnableComponent>()
        {
            return Activator.CreateInstance(typeof(TEnableGetterVisitor), new object[] { }) as TEnableGetterVisitor;
        }

        public override TEnableSetterVisitor CreateEnableSetterVisitor<TEnableSetterVisitor, TEnableComponent>(EnableValue valueToBeSet, object target)
        {
            // For EnableSetterVisitor this reaches the constructor that takes both a value and a
            // target.
            return Activator.CreateInstance(typeof(TEnableSetterVisitor), new object[] { valueToBeSet, target }) as TEnableSetterVisitor;
        }

        public override TEnableSetterVisitor CreateEnableSetterVisitor<TEnableSetterVisitor, TEnableComponent>(object target)
        {
            // For EnableSetterVisitor this overload leaves ValueToBeSet null, so the returned
            // visitor writes nothing until that property is assigned.
            return Activator.CreateInstance(typeof(TEnableSetterVisitor), new object[] { target }) as TEnableSetterVisitor;
        }

        public override TFindOwnedEnableLeafsVisitor CreateFindOwnedEnableLeafsVisitorVisitor<TFindOwnedEnableLeafsVisitor, TEnableLeaf, TEnableComponent>(object target)
        {
            return Activator.CreateInstance(typeof(TFindOwnedEnableLeafsVisitor), new object[] { target }) as TFindOwnedEnableLeafsVisitor;
        }
    }
}
