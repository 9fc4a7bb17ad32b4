namespace SolraDex.AlyCE.DomainModel.Validations
{
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Messages;
    using System;
    using System.ComponentModel.DataAnnotations;

    /// <summary>
    /// Attributo di validazione per controllare che una stringa sia tutta lowercase.
    /// </summary>
    public class LowerCaseAttribute : AlyCEValidationAttribute
    {
        /// <summary>
        /// Restituisce il codice di validazione associato all'attributo.
        /// </summary>
        public override MessageCodes ValidationCode
        {
            get
            {
                return MessageCodes.LowerCaseRequired;
            }
        }
        
        /// <summary>
        /// Verifica che la stringa indicata sia tutta lowercase.
        /// </summary>
        /// <param name="value">Il dato da verificare.</param>
        /// <param name="validationContext">Contesto di validazione cui fa riferimento l'attributo di validazione.</param>
        /// <returns>True se la validazione va a buon fine, false altrimenti.</returns>
		protected override bool IsValidImplementation(object value, ValidationContext validationContext)
		{
			// Non-string values and null, empty or whitespace-only strings all pass; only mixed or
			// upper case text fails.
			var s = value as string;
			if (!String.IsNullOrWhiteSpace(s))
			{
				// Uses the current culture's lowercasing, so the result can depend on culture for
				// some letters.
				if (!s.ToLower().Equals(s))
					return false;
			}
			return true;
		}
    }
}
