/*
 * Validation attribute that fails a string containing anything besides ASCII letters and digits,
 * reporting InvalidAlphaNumericType through the base result builder. Null and non-string values
 * pass.
 */
using System.ComponentModel.DataAnnotations;
using System.Text.RegularExpressions;

using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.AlyCE.MetaData.Validations
{
    public class AlphaNumericTypeAttribute : DescriptorValidation
    {
        /// <summary>
        /// The pattern is anchored and uses *, so "" and "abc123" match. "ab-1" and "città" don't.
        /// </summary>
        static Regex alphaNumericRegex = new Regex("^[a-zA-Z0-9]*$", RegexOptions.Compiled);

        public override MessageCodes ValidationCode { get { return MessageCodes.InvalidAlphaNumericType; } }

        protected ValidationResult ImplementationRule(object value, ValidationContext validationContext)
        {
            if (value == null)
                return ValidationResult.Success;

            var str = value as string;
            // Controllo non NULL perche' la validazione non deve trovare errori: in tal caso si occupa l'attributo Required
            if (str != null && !alphaNumericRegex.IsMatch(str))
                return BuildDescriptorValidationResult(validationContext);

            return ValidationResult.Success;
        }

        /// <summary>
        /// All checking is in ImplementationRule.
        /// </summary>
        protected override ValidationResult IsValid(object value, ValidationContext validationContext)
        {
            return ImplementationRule(value, validationContext);
        }
    }
}
