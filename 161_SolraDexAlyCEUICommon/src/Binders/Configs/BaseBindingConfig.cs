/*
 * Root of the binding configurations: it holds the target dependency property and offers two hooks
 * that run around applying a binding to a component.
 */
using System;
using System.Windows;
using SolraDex.AlyCE.UI.Common.Components;

namespace SolraDex.AlyCE.UI.Common.Binders.Configs {
    public abstract class BaseBindingConfig {
        private readonly DependencyProperty _property;

        protected BaseBindingConfig(DependencyProperty property) {
            if (property == null) {
                throw new ArgumentNullException("property");
            }
            _property = property;
        }

        public DependencyProperty Property {
            get { return _property; }
        }

        public virtual void BeforeApply(BaseComponent component) {
        }
        /// <summary>
        /// By default the component validates itself once the binding is applied.
        /// BaseCommandPropertyBindingConfig keeps this step by calling the base before doing its
        /// own work.
        /// </summary>
        public virtual void AfterApply(BaseComponent component) {
            component.Validate();
        }
    }
}
