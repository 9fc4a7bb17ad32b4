/*
 * Validation attribute that fails a string longer than the limit given at construction, reporting
 * InvalidMaxTextLength with the property name and limit as message arguments. Null and non-string
 * values pass.
 */
using System;
using System.ComponentModel.DataAnnotations;

using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.AlyCE.MetaData.Validations
{
    public class MaxTextLengthAttribute : DescriptorValidation
    {
	    /// <summary>
	    /// Every constructor sets this limit. It is compared with string.Length in UTF-16 code
	    /// units.
	    /// </summary>
	    protected int maxLength;

		public MaxTextLengthAttribute(int maxLength) : base()
		{
			this.maxLength = maxLength;
		}
		public MaxTextLengthAttribute(string errorMessage, int maxLength) 
			: base(errorMessage)
		{
			this.maxLength = maxLength;
		}

		public MaxTextLengthAttribute(Func<string> errorMessageAccessor, int maxLength)
			: base(errorMessageAccessor) 
		{
			this.maxLength = maxLength;
		}

        public override MessageCodes ValidationCode { get { return MessageCodes.InvalidMaxTextLength; } }

		protected override string[] ComposeMessageArguments(string propertyDescription)
		{
			// A limit of 50 on Name gives {"Name", "50"}.
			return new string[] { propertyDescription, Convert.ToString(maxLength) };
		}
		
        protected ValidationResult ImplementationRule(object value, ValidationContext validationContext)
        {
            if (value == null)
                return ValidationResult.Success;

            var str = value as string;
            // Controllo non NULL perche' la validazione non deve trovare errori: in tal caso si occupa l'attributo Required
            if (str != null && str.Length > maxLength)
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
