using System;
using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.AlyCE.DomainModel.Validations
{
    /// <summary>
    /// Questo attributo di validazione controlla che il valore assegnato sia una percentuale-
    /// </summary>
    public class PercentageAttribute : AlyCEValidationAttribute
    {
        /// <summary>
        /// Implementazione di <see cref="AlyCEValidationAttribute"/>.ValidationCode
        /// </summary>
        public override MessageCodes ValidationCode
        {
            get { return MessageCodes.InvalidPercentage; }
        }

        /// <summary>
        /// Implementazione di <see cref="AlyCEValidationAttribute"/>.IsValidImplementation
        /// </summary>
        /// <param name="value">Valore da controllare</param>
        protected override bool IsValidImplementation(object value, System.ComponentModel.DataAnnotations.ValidationContext validationContext)
        {
            bool isValid = true;
            try
            {
                var percentage = Convert.ToDecimal(value);
                // Limits are inclusive: -100 and 100 pass, 100.01 fails.
                if (percentage < -100 || percentage > 100)
                {
                    isValid = false;
                }
            }
            catch (FormatException)
            {
                // Unconvertible or too large values become a validation failure rather than an
                // exception.
                isValid = false;
            }
            catch (InvalidCastException)
            {
                isValid = false;
            }
            catch (OverflowException)
            {
                isValid = false;
            }
            return isValid;
        }
    }
}
