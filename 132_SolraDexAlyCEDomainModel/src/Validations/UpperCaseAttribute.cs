using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.AlyCE.DomainModel.Validations
{
    /// <summary>
    /// Questo attributo di validazione controlla che il campo di una entità sia una stringa tutta maiuscola.
    /// </summary>
    public class UpperCaseAttribute : AlyCEValidationAttribute
    {
        public override MessageCodes ValidationCode
        {
            get { return MessageCodes.UpperCaseRequired; }
        }

        protected override bool IsValidImplementation(object value, System.ComponentModel.DataAnnotations.ValidationContext validationContext)
        {
            var stringToCheck = value as string;
            // Il null è ammesso per contratti con codice pari a null in caso
            // di intestazione StrutturaContrattuale
            if (!string.IsNullOrWhiteSpace(stringToCheck) && !stringToCheck.ToUpper().Equals(stringToCheck))
                return false;

            return true;
        }

    }
}
