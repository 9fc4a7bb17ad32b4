namespace SolraDex.AlyCE.DomainModel.Validations
{
    /// <summary>
    /// Interfaccia da implementarsi negli step di configurazione dell'utenza quando
    /// si voglio modificare i parametri di validazione dell'importo.
    /// </summary>
    public interface ICheckerCurrencyValues
    {
        /// <summary>
        /// Controlla un importo amministrativo.
        /// </summary>
        /// <param name="amount">Il valore dell'importo amministrativo da controllare.</param>
        /// <param name="currencyType">Il tipo di valuta utilizzata.</param>
        /// <returns>True se il valore dell'importo è valido, false altrimenti.</returns>
        bool CheckAdministrativeAmount(decimal amount, CurrencyTypeEnum currencyType);

        /// <summary>
        /// Controlla il prezzo di un importo.
        /// </summary>
        /// <param name="amount">L'importo sul quale effettuare la validazione.</param>
        /// <param name="currencyType">Il tipo di valuta utilizzata.</param>
        /// <returns>True se il valore dell'importo è valido, false altrimenti.</returns>
        bool CheckPriceAmount(decimal amount, CurrencyTypeEnum currencyType);

        /// <summary>
        /// Controlla un importo commerciale.
        /// </summary>
        /// <param name="amount">Il valore dell'importo commerciale da controllare.</param>
        /// <param name="currencyType">Il tipo di valuta utilizzata.</param>
        /// <returns>True se il valore dell'importo è valido, false altrimenti.</returns>
        bool CheckTradeAmount(decimal amount, CurrencyTypeEnum currencyType);

        /// <summary>
        /// Controlla il valore di una quantità.
        /// </summary>
        /// <param name="amount">Il valore della quantità da controllare.</param>
        /// <param name="currencyType">Il tipo di valuta utilizzata.</param>
        /// <returns>True se il valore dell'importo è valido, false altrimenti.</returns>
        bool CheckQuantityValue(decimal amount, CurrencyTypeEnum currencyType);
    }
}
