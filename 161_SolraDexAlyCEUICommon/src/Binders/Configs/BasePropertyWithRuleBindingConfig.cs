/*
 * Adds type-based conversion and validation to a property binding. The binding type passed at
 * construction builds one ConvertibleValidationRule and one ValueConverter, and every call to the
 * factory methods returns those same instances.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using SolraDex.AlyCE.UI.Common.Binders.Converters;
using SolraDex.AlyCE.UI.Common.Binders.Rules;

namespace SolraDex.AlyCE.UI.Common.Binders.Configs {
    public abstract class BasePropertyWithRuleBindingConfig : BasePropertyBindingConfig {
        private readonly ConvertibleValidationRule _validator;
        private readonly ValueConverter            _converter;

        protected BasePropertyWithRuleBindingConfig(DependencyProperty property, string bindingPath, BindingMode bindingMode, Type bindingType)
            : base(property, bindingPath, bindingMode) {
            if (bindingType == null) {
                throw new ArgumentNullException("bindingType");
            }
            _validator = new ConvertibleValidationRule(bindingType);
            _converter = new ValueConverter(bindingType);
        }

        /// <summary>
        /// Because this single ValueConverter is handed out on each call, any binding that uses it
        /// shares the type it records in ConvertBack.
        /// </summary>
        public override IValueConverter CreateConverter() {
            return _converter;
        }

        public override IEnumerable<ValidationRule> CreateValidationRules() {
            yield return _validator;
        }
    }
}
