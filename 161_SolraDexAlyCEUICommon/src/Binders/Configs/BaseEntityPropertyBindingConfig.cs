/*
 * Shared base for entity-backed value bindings. It carries the entity root name, the property name
 * and the external handler name, plus the filter info that the entity converters are built from.
 * BeforeApply takes the filter info from the component itself, so the component must implement
 * IHasFilterInfo.
 */
using System;
using System.Windows.Data;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Binders.Configs {
    public abstract class BaseEntityPropertyBindingConfig : ValuePropertyBindingConfig {
        public IHasFilterInfo FilterInfo { get; set; }

        public string EntityRootName { get; set; }
        public string PropertyName { get; set; }
        public string ExternalBizHandlerName { get; set; }

        protected BaseEntityPropertyBindingConfig(string bindingPath)
            : this(bindingPath, BindingMode.TwoWay) {
        }
        protected BaseEntityPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
            : base(bindingPath, bindingMode) {
        }

        /// <summary>
        /// Copies the filter info and validation path from another config, but only when both
        /// configs name the same entity root, property and external handler. The comparison is
        /// ordinal, and null matches null. Any mismatch throws ArgumentException with both values.
        /// </summary>
        protected void CopyFrom(BaseEntityPropertyBindingConfig other) {
            if (other == null) {
                throw new ArgumentNullException("other");
            }
            if (!string.Equals(other.EntityRootName, EntityRootName)) {
                throw new ArgumentException(string.Format("EntityRootName '{0}': expected '{1}'", other.EntityRootName, EntityRootName));
            }
            if (!string.Equals(other.PropertyName, PropertyName)) {
                throw new ArgumentException(string.Format("PropertyName '{0}': expected '{1}'",   other.PropertyName,   PropertyName));
            }
            if (!string.Equals(other.ExternalBizHandlerName, ExternalBizHandlerName)) {
                throw new ArgumentException(string.Format("ExternalBizHandlerName '{0}': expected '{1}'",   other.ExternalBizHandlerName,   ExternalBizHandlerName));
            }
            FilterInfo     = other.FilterInfo;
            ValidationPath = other.ValidationPath;
        }
        public override void BeforeApply(BaseComponent component) {
            //Questa deve stare PRIMA del cast
            base.BeforeApply(component);
            // A component that does not implement IHasFilterInfo makes this cast throw
            // InvalidCastException.
            FilterInfo = (IHasFilterInfo)component;
        }
    }
}
