/*
 * Binds a value that is resolved through a GenericEntityValueConverter, built from the filter info
 * and the entity root and property names. The validation rule gets its converters from the same
 * factory method.
 */
using System;
using System.Collections.Generic;
using System.Windows.Controls;
using System.Windows.Data;
using SolraDex.AlyCE.UI.Common.Binders.Converters;
using SolraDex.AlyCE.UI.Common.Binders.Rules;

namespace SolraDex.AlyCE.UI.Common.Binders.Configs {
    public class EntityValuePropertyBindingConfig : BaseEntityPropertyBindingConfig {
        public EntityValuePropertyBindingConfig(string bindingPath)
            : base(bindingPath) {
        }
        public EntityValuePropertyBindingConfig(string bindingPath, BindingMode bindingMode)
            : base(bindingPath, bindingMode) {
        }

        public override IValueConverter CreateConverter() {
            var ret=new GenericEntityValueConverter(FilterInfo, EntityRootName, PropertyName);
            // The converter is given the external handler name only when that name is non-empty,
            // and the debug log ties it to the binding path.
            if(!string.IsNullOrEmpty(ExternalBizHandlerName))
            {
                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("ExternalBizHandlerName '{0}' configured for EntityValuePropertyBindingConfig '{1}'"
                        , ExternalBizHandlerName, BindingPath);
                }
                ret.ExternalBizHandlerName = ExternalBizHandlerName;
            }
            return ret;
        }
        public override IEnumerable<ValidationRule> CreateValidationRules() {
            // Each converter the rule asks for is built new, using the config's properties as they
            // are at that moment.
            Func<IEntityValueConverter> converterProvider = () => (IEntityValueConverter)CreateConverter();
            return new[] { new EntityValueValidationRule(converterProvider) };
        }
    }
}
