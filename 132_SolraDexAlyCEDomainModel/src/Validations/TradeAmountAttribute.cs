using SolraDex.AlyCE.DomainModel.Divisa;

namespace SolraDex.AlyCE.DomainModel.Validations
{
    /// <summary>
    /// Questo attributo di validazione controlla che il campo di una entità abbia il numero di cifre decimali
    /// ammesse per l'ammontare commerciale per la valuta preconfigurata con il <see cref="CurrencyTypeEnum"/>
    /// indicato.
    /// La validazione viene fatta richiamando <see cref="ICheckerCurrencyValues.CheckTradeAmount"/> 
    /// di <see cref="DivisaConfiguration.CheckerCurrencyValues"/>
    /// </summary>
    public class TradeAmountAttribute : CurrencyTypeAttribute
    {
        #region Constructors

        /// <summary>
        /// Costruttore
        /// </summary>
        public TradeAmountAttribute() : base(CurrencyTypeEnum.Eur) { }

        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="currencyType">Valuta</param>
        public TradeAmountAttribute(CurrencyTypeEnum currencyType) : base(currencyType) { }

        #endregion

        #region CurrencyTypeAttribute Implementation

        protected override bool ValidateWithCheckerCurrencyValuesPlugIn(ICheckerCurrencyValues checkerCurrencyValues, decimal value)
        {
            return checkerCurrencyValues.CheckTradeAmount(value, this.currencyType);
        }

        protected override byte GetMaxDecimalLength(IInfoDivisa infoDivisa)
        {
            return infoDivisa.DecimalLen_Commercial_Amount;
        }

        #endregion
    }
}
