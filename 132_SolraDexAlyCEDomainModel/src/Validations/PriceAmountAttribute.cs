using SolraDex.AlyCE.DomainModel.Divisa;

namespace SolraDex.AlyCE.DomainModel.Validations
{
    /// <summary>
    /// Questo attributo di validazione controlla che il campo di una entità abbia il numero di cifre decimali
    /// ammesse per il prezzo per la valuta preconfigurata con il <see cref="CurrencyTypeEnum"/>
    /// indicato.
    /// La validazione viene fatta richiamando <see cref="ICheckerCurrencyValues.CheckPriceAmount"/> 
    /// di <see cref="DivisaConfiguration.CheckerCurrencyValues"/>
    /// </summary>
    public class PriceAmountAttribute : CurrencyTypeAttribute
    {
        #region Constructors

        /// <summary>
        /// Costruttore
        /// </summary>
        public PriceAmountAttribute() : base(CurrencyTypeEnum.Eur) { }

        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="currencyType">Valuta</param>
        public PriceAmountAttribute(CurrencyTypeEnum currencyType) : base(currencyType) { }

        #endregion

        #region Implementation

        /// <summary>
        /// Precision rule for prices, delegated to the currency checker for the configured
        /// currency.
        /// </summary>
        protected override bool ValidateWithCheckerCurrencyValuesPlugIn(ICheckerCurrencyValues checkerCurrencyValues, decimal value)
        {
            return checkerCurrencyValues.CheckPriceAmount(value, this.currencyType);
        }


        /// <summary>
        /// Decimal digits allowed for prices, read from the currency information.
        /// </summary>
        protected override byte GetMaxDecimalLength(IInfoDivisa infoDivisa)
        {
            return infoDivisa.DecimalLen_Price;
        }

        #endregion
    }
}
