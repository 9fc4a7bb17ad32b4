/*
 * Base for validations that look at a property value together with its owning entity. The
 * inherited null check still runs first, and the validation step is handed unchanged to
 * IsPropertyValid, which each subclass must supply.
 */
using System.ComponentModel.DataAnnotations;

namespace SolraDex.AlyCE.DomainModel.Validations
{
    public abstract class AlyCEPropertyValidationAttribute : AlyCEValidationAttribute
    {
        public AlyCEPropertyValidationAttribute()
        {

        }

        public AlyCEPropertyValidationAttribute(string errorMessage)
            : base(errorMessage)
        {

        }

        public AlyCEPropertyValidationAttribute(System.Func<string> errorMessageAccessor)
            : base(errorMessageAccessor)
        {

        }

        protected override bool IsValidImplementation(object value, ValidationContext validationContext)
        {
            return IsPropertyValid(value, validationContext);
        }

        protected abstract bool IsPropertyValid(object value, ValidationContext validationContext);
    }
}
