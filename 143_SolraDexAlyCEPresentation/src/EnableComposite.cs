/*
 * An inner node of the enable tree, holding an operator and a child list that starts empty. Accept
 * hands the node itself to the visitor, whose Visit then picks the composite branch by a runtime
 * type test.
 */
using System.Collections.Generic;

namespace SolraDex.AlyCE.Presentation
{
    public class EnableComposite<TEnableChildComponent> : EnableComponent, IEnableComposite<TEnableChildComponent> where TEnableChildComponent : IEnableComponent
    {
        public EnableComposite(EnableComponentOperator op)
        {
            InitializeProperties(op);
        }

        private void InitializeProperties(EnableComponentOperator op)
        {
            Children = new List<TEnableChildComponent>();
            Operator = op;
        }

        #region contract

        public EnableComponentOperator Operator { get; set; }

        /// <summary>
        /// Created empty in the constructor; callers fill it with children afterwards.
        /// </summary>
        public IList<TEnableChildComponent> Children { get; set; }

        #endregion

        #region visitor

        public override TReturn Accept<TReturn>(IEnableVisitor<TReturn, IEnableComponent> visitor)
        {
            return visitor.Visit(this);
        }

        #endregion
    }
}
