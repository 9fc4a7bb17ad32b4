using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.DomainModel.Divisa;

namespace SolraDex.AlyCE.DomainModel.Validations
{
    /// <summary>
    /// Questo attributo di validazione controlla che il campo di una entità abbia il numero di cifre decimali
    /// ammesse per la quantità per la valuta preconfigurata con il <see cref="CurrencyTypeEnum"/>
    /// indicato.
    /// La validazione viene fatta richiamando <see cref="ICheckerCurrencyValues.CheckQuantityValue"/> 
    /// di <see cref="DivisaConfiguration.CheckerCurrencyValues"/>
    /// </summary>
    public class QuantityTypeAttribute : AlyCEValidationAttribute
    {
        /// <summary>
        /// Questa property imposta il tipo di currency per controllare la precisione
        /// </summary>
        public CurrencyTypeEnum CurrencyType { get; set; }

        public override MessageCodes ValidationCode
        {
            get { return MessageCodes.InvalidQuantityType; }
        }

        protected override bool IsValidImplementation(object value, System.ComponentModel.DataAnnotations.ValidationContext validationContext)
        {
            var isValid = true;
            // Without a registered currency checker plugin every quantity is accepted.
            var plugin = PluginsSettings.FindPlugInsWithInterface<ICheckerCurrencyValues>();
            if (plugin != null)
            {
                // A value not convertible to decimal throws here instead of failing the
                // validation.
                var quantity = System.Convert.ToDecimal(value);
                isValid = plugin.CheckQuantityValue(quantity, this.CurrencyType);
            }
            return isValid;
        }
    }
}
