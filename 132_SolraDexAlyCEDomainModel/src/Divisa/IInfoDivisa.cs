namespace SolraDex.AlyCE.DomainModel.Divisa
{
    /// <summary>
    /// Configurazione dell'applicazione riguardante l'utilizzo valuta.
    /// </summary>
    public interface IInfoDivisa
    {
        /// <summary>
        /// Ottiene o imposta il codice della divisa utilizzata all'interno della compagnia.
        /// </summary>
        string DivisaCode { get; set; }
        
        /// <summary>
        /// Ottiene o imposta la modalità di arrotondamento da utilizzare in ambito di IVA.
        /// </summary>
        DivisaRoundingMode RoundModeVat { get; set; }

        /// <summary>
        /// Ottiene o imposta il carattere che specifica la divisione intera rispetto ai decimali.
        /// </summary>
        string DecimalSeparator { get; set; }

        /// <summary>
        /// Ottiene o imposta il numero di decimali da utilizzare per gli importi amministrativi.
        /// </summary>
        byte DecimalLen_Administrative_Amount { get; set; }

        /// <summary>
        /// Ottiene o imposta il numero di decimali da utilizzare per gli importi commerciali.
        /// </summary>
        byte DecimalLen_Commercial_Amount { get; set; }

        /// <summary>
        /// Ottiene o imposta il numero di decimali da utilizzare per i prezzi.
        /// </summary>
        byte DecimalLen_Price { get; set; }
    }
}
