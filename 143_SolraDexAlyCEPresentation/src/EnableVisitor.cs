/*
 * Base visitor that routes a general component to the composite overload or the leaf overload by a
 * runtime type test; the composite test runs first.
 */
using System;

namespace SolraDex.AlyCE.Presentation
{
    public abstract class EnableVisitor<TReturn> : IEnableVisitor<TReturn, IEnableComponent>
    {
        #region contract

        protected abstract TReturn Visit(IEnableComposite<IEnableComponent> composite);

        protected abstract TReturn Visit(IEnableLeaf leaf);

        #endregion

        public TReturn Visit(IEnableComponent component)
        {
            if (component is IEnableComposite<IEnableComponent>)
            {
                return Visit(component as IEnableComposite<IEnableComponent>);
            }
            else if (component is IEnableLeaf) 
            {
                return Visit(component as IEnableLeaf);
            }
            else
            {
                // Anything that is neither an IEnableComposite<IEnableComponent> nor an
                // IEnableLeaf is rejected here.
                throw new ArgumentException();
            }
        }
    }
}
