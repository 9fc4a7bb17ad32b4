/*
 * Validation attribute reporting MandatoryRequired when the value is null, DBNull, an empty string
 * or an empty ICollection. Any value type passes, including zero.
 */
using System;
using System.Collections;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.AlyCE.MetaData.Validations
{
    public class MandatoryAttribute : DescriptorValidation
    {
        public override MessageCodes ValidationCode { get { return MessageCodes.MandatoryRequired; } }

        protected ValidationResult ImplementationRule(object value, ValidationContext validationContext)
        {
            if (IsNullOrEmpty(value))
            {
            	return BuildDescriptorValidationResult(validationContext);
            }

		    return ValidationResult.Success;
        }

        private static bool IsNullOrEmpty(object value)
        {
            // DBNull is tested first, so database nulls count as missing.
            if (Convert.IsDBNull(value)) return true;

            if (value is string) return string.IsNullOrEmpty((string)value);

            // Value types are never empty, so 0 and false pass.
            if (value is ValueType) return false;

            // A List with no items fails. Enumerables that aren't ICollection are treated as
            // present.
            if (value is ICollection) return ((ICollection)value).Count == 0;

            // Any other non-null object counts as present.
            if (value != null) return (value == null);

            if (value == null) return true;

            return false;
        }
        protected override ValidationResult IsValid(object value, ValidationContext validationContext)
        {
            return ImplementationRule(value, validationContext);
        }
    }
}
