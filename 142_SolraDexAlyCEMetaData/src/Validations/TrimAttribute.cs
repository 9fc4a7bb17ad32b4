/*
 * Validation attribute that fails a string starting or ending with a space, reporting
 * TrimRequired. Null and non-string values pass.
 */
using System;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.AlyCE.MetaData.Validations
{
	public class TrimAttribute : DescriptorValidation
	{

		public override MessageCodes ValidationCode {
			get { return MessageCodes.TrimRequired; }
		}
			
		/// <summary>
		/// Same single argument as the base default: the property name.
		/// </summary>
		protected override string[] ComposeMessageArguments(string propertyDescription)
		{
			return new string[] { propertyDescription };
		}

		protected override ValidationResult IsValid(object value, ValidationContext validationContext)
		{
			return ImplementationRule(value, validationContext);
		}

		private ValidationResult ImplementationRule(object value, ValidationContext validationContext)
		{
			if (value == null)
				return ValidationResult.Success;

			var str = value as string;
			// Controllo non NULL perche' la validazione non deve trovare errori: in tal caso si occupa l'attributo Required
			if (str != null)
			{
				// Only the ordinary space character is checked, so " a" and "a " fail. An empty
				// string passes.
				if (str.StartsWith(" ") || str.EndsWith(" "))
					return BuildDescriptorValidationResult(validationContext);
			}

			return ValidationResult.Success;
		}
	}
}
