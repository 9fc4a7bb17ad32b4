/*
 * Validation attribute that fails a string that CSharpCodeProvider rejects as an identifier, or
 * one that contains diacritical marks, reporting ValidIdentifier. Diacritics are found by
 * stripping them with RemoveDiacritics and comparing the result with the input. Non-string values
 * pass.
 */
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Common.Messages;
using Microsoft.CSharp;
using System.Text;
using System.Globalization;

namespace SolraDex.AlyCE.MetaData.Validations
{
    public class ValidIdentifierAttribute : DescriptorValidation
    {
        public override MessageCodes ValidationCode { get { return MessageCodes.ValidIdentifier; } }

        /// <summary>
        /// One provider is shared by all instances and calls.
        /// </summary>
        static CSharpCodeProvider CodeProvider = new CSharpCodeProvider ();

        protected ValidationResult ImplementationRule(object value, ValidationContext validationContext)
        {
            if (value != null && value is string)
            {
                string sValue = value as string;
                // "_name1" passes. "class" fails as a keyword. "città" is rejected because
                // stripping turns it into "citta", which differs.
                if (!CodeProvider.IsValidIdentifier (sValue) || RemoveDiacritics(sValue) != sValue)
                    return BuildDescriptorValidationResult(validationContext);
            }

            return ValidationResult.Success;
        }

        protected override ValidationResult IsValid(object value, ValidationContext validationContext)
        {
            return ImplementationRule(value, validationContext);
        }

        public static string RemoveDiacritics(string input)
        {
            // FormD splits "à" into "a" plus a combining grave accent, which has category
            // NonSpacingMark.
            string normalized = input.Normalize(NormalizationForm.FormD);
            int len = normalized.Length;
            StringBuilder sbReturn = new StringBuilder();

            for (int i = 0; i < len; i++)
            {
                // Combining marks are dropped and every other character is kept.
                if (CharUnicodeInfo.GetUnicodeCategory(normalized[i]) != UnicodeCategory.NonSpacingMark)
                    sbReturn.Append(normalized[i]);
            }

            // Recomposing to FormC makes unaccented input return equal to itself. Input already
            // written in decomposed form still differs after stripping.
            return (sbReturn.ToString().Normalize(NormalizationForm.FormC));
        }
    }
}
