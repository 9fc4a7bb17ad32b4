using System;
using System.Globalization;
using System.Windows.Controls;
using SolraDex.AlyCE.UI.Common.Binders.Rules;

namespace SolraDex.AlyCE.UI.Components
{
    internal class SkipInitialValueValidationRule : ValidationRule, ICanIgnoreSubsequentValidationRules
    {
        private readonly EnhQueryFilter _filter;

        public SkipInitialValueValidationRule(EnhQueryFilter filter)
        {
            if (filter == null)
            {
                throw new ArgumentNullException("filter");
            }

            _filter = filter;
        }

        public override ValidationResult Validate(object value, CultureInfo cultureInfo)
        {
            return ValidationResult.ValidResult;
        }

        /// <summary>
        /// Later rules are skipped only while the value is null and the user has not yet modified
        /// the filter.
        /// </summary>
        public bool IgnoreSubsequentValidationRules(object value)
        {
            return (value == null) && (!_filter.ValueModified); // Inizialmente NULL
        }
    }
}
