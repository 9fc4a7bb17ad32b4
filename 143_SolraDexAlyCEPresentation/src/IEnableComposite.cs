/*
 * Inner-node contract: an operator that combines the values of an ordered, replaceable child list.
 */
using System.Collections.Generic;

namespace SolraDex.AlyCE.Presentation
{
    public interface IEnableComposite<TEnableChildComponent> where TEnableChildComponent : IEnableComponent
    {
        EnableComponentOperator Operator { get; set; }
        IList<TEnableChildComponent> Children { get; set; }
    }
}
