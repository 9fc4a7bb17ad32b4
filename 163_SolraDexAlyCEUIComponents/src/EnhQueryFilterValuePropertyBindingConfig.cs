using System;
using System.Collections.Generic;
using System.Windows.Controls;
using SolraDex.AlyCE.UI.Common.Binders;
using SolraDex.AlyCE.UI.Common.Binders.Configs;

namespace SolraDex.AlyCE.UI.Components
{
    internal class EnhQueryFilterValuePropertyBindingConfig : ValuePropertyBindingConfig
    {
        private readonly EnhQueryFilter _filter;

        public EnhQueryFilterValuePropertyBindingConfig(string bindingPath, EnhQueryFilter filter) : 
            base(bindingPath, filter.Type)
        {
            _filter = filter;
        }

        public override IEnumerable<ValidationRule> CreateValidationRules()
        {
            // Must be first so it can stop the following rules from running on an untouched null
            // value.
            yield return new SkipInitialValueValidationRule(_filter);

            foreach (ValidationRule rule in base.CreateValidationRules())
            {
                yield return rule;
            }
        }
    }
}
