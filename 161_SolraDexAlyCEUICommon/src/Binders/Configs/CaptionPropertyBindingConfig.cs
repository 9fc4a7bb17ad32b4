/*
 * Binds BaseComponent.CaptionProperty to a source path, and the base class supplies a type
 * converter and validation rule. The overloads fill in one-way mode and the string type when those
 * are missing, so either one can be set alone.
 */
using System;
using System.Windows.Data;
using SolraDex.AlyCE.UI.Common.Components;

namespace SolraDex.AlyCE.UI.Common.Binders.Configs {
    public class CaptionPropertyBindingConfig : BasePropertyWithRuleBindingConfig {
        public CaptionPropertyBindingConfig(string bindingPath)
            : this(bindingPath, BindingMode.OneWay) {
        }
        public CaptionPropertyBindingConfig(string bindingPath, BindingMode bindingMode)
            : this(bindingPath, bindingMode, typeof(string)) {
        }
        public CaptionPropertyBindingConfig(string bindingPath, Type bindingType)
            : this(bindingPath, BindingMode.OneWay, bindingType) {
        }
        public CaptionPropertyBindingConfig(string bindingPath, BindingMode bindingMode, Type bindingType)
            : base(BaseComponent.CaptionProperty, bindingPath, bindingMode, bindingType) {
        }
    }
}
