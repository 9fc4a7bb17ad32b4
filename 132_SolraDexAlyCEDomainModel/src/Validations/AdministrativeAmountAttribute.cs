using SolraDex.AlyCE.DomainModel.Divisa;

namespace SolraDex.AlyCE.DomainModel.Validations
{
    /// <summary>
    /// Questo attributo di validazione controlla che il campo di una entità abbia il numero di cifre decimali
    /// ammesse per l'ammontare amministrativo per la valuta preconfigurata con il <see cref="CurrencyTypeEnum"/>
    /// indicato.
    /// La validazione viene fatta richiamando <see cref="ICheckerCurrencyValues.CheckAdministrativeAmount"/> 
    /// di <see cref="DivisaConfiguration.CheckerCurrencyValues"/>
    /// </summary>
    public class AdministrativeAmountAttribute : CurrencyTypeAttribute
    {
        #region Constructors

        /// <summary>
        /// Costruttore
        /// </summary>
        public AdministrativeAmountAttribute() : base(CurrencyTypeEnum.Eur) { }

        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="currencyType">Valuta</param>
        public AdministrativeAmountAttribute(CurrencyTypeEnum currencyType) : base(currencyType) { }

        #endregion

        #region CurrencyTypeAttribute Implementation

        /// <summary>
        /// Precision rule for administrative amounts, delegated to the currency checker for the
        /// configured currency type.
        /// </summary>
        protected override bool ValidateWithCheckerCurrencyValuesPlugIn(ICheckerCurrencyValues checkerCurrencyValues, decimal value)
        {
            return checkerCurrencyValues.CheckAdministrativeAmount(value, currencyType);
        }

        /// <summary>
        /// Decimal digits allowed for administrative amounts, read from the currency information.
        /// </summary>
        protected override byte GetMaxDecimalLength(IInfoDivisa infoDivisa)
        {
            return infoDivisa.DecimalLen_Administrative_Amount;
        }

        #endregion
    }
}
