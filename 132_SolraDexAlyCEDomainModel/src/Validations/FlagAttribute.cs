using System;
using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.AlyCE.DomainModel.Validations
{
    /// <summary>
    /// Implementa un attributo di validazione che controlla che il valore della proprietà su
    /// cui viene applicato abbia un valore variabile tra 0 e 1.
    /// </summary>
    /// <remarks>
    /// Il valore 0 di default è mappato come false, quindi il valore verrà convertito in <see cref="Boolean"/> prima della
    /// scrittura sul database relazionale eseguita dal repository.
    /// </remarks>
    public class FlagAttribute : AlyCEValidationAttribute
    {
        /// <summary>
        /// Implementazione di <see cref="AlyCEValidationAttribute"/>.ValidationCode
        /// </summary>
        public override MessageCodes ValidationCode
        {
            get { return MessageCodes.InvalidFlagAttribute; }
        }

        /// <summary>
        /// Implementazione di <see cref="AlyCEValidationAttribute"/>.IsValidImplementation
        /// </summary>
        /// <param name="value">Valore da controllare</param>
        protected override bool IsValidImplementation(object value, System.ComponentModel.DataAnnotations.ValidationContext validationContext)
        {
            // Booleans pass directly; other values must convert to the FlagValue false or true
            // integers.
            if (value is bool)
            { return true; }

            // A value that cannot be converted to an integer throws here rather than returning
            // false.
            var testedValue = Convert.ToInt32(value);

            if (testedValue != (int)FlagValue.False && testedValue != (int)FlagValue.True)
            {
                return false;
            }
            return true;
        }
    }
}
