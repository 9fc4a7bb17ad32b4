/*
 * An enable-tree leaf that pairs an EnableValue with an owner object; the setter and finder
 * visitors compare that owner by reference to locate the leaf.
 */
namespace SolraDex.AlyCE.Presentation
{
    public class EnableLeaf : EnableComponent, IEnableLeaf
    {
        public EnableLeaf(EnableValue value, object owner)
        {
            InitializeProperties(value, owner);
        }

        public EnableLeaf(EnableValue value)
        {
            // Without an explicit owner the leaf owns itself, so only a lookup that uses the leaf
            // itself as the target can match it.
            InitializeProperties(value, this);
        }

        #region initialization

        private void InitializeProperties(EnableValue value, object owner)
        {
            Value = value;
            Owner = owner;
        }

        #endregion

        #region contract

        public EnableValue Value { get; set; }

        public object Owner { get; set; }

        #endregion

        #region visitor

        public override TReturn Accept<TReturn>(IEnableVisitor<TReturn, IEnableComponent> visitor)
        {
            return visitor.Visit(this);
        }

        #endregion
    }
}
