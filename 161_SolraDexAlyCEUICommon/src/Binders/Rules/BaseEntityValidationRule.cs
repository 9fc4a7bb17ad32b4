/*
 * Entity rule base: null and empty string are accepted, since no entity is selected. Every other
 * value returns a non-valid result, which subclasses read as "a lookup is still needed", not as a
 * real error.
 */
using System.Globalization;
using System.Windows.Controls;

namespace SolraDex.AlyCE.UI.Common.Binders.Rules
{
    public abstract class BaseEntityValidationRule : BaseMarkAsDirtyValidationRule
    {
        public override ValidationResult Validate(object value, CultureInfo culture)
        {
            if (value == null)
            {
                if (Logger.IsDebugEnabled())
                    Logger.Debug("value null => VALID");
                return ValidationResult.ValidResult;
            }

            if (Equals(string.Empty, value))
            {
                if (Logger.IsDebugEnabled())
                    Logger.Debug("value empty => VALID");
                return ValidationResult.ValidResult;
            }

            // The "ignore" text never reaches the user through BaseEntityValueValidationRule,
            // which moves on to its own checks when it sees this result.
            return new ValidationResult(false, "ignore");
        }
    }
}
