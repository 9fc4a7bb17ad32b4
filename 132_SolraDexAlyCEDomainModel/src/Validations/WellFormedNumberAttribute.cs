namespace SolraDex.AlyCE.DomainModel.Validations
{
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Messages;
    using System;
    using System.ComponentModel.DataAnnotations;
    using System.Globalization;

    /// <summary>
    /// Attributo di validazione che controlla la bontà formale di un
    /// numero decimale.
    /// </summary>
    public class WellFormedNumberAttribute : AlyCEValidationAttribute
    {
        /// <summary>
        /// Numero di cifre complessive da utilizzare.
        /// </summary>
        protected int precisionDigits;

        /// <summary>
        /// Numero di cifre decimali da utilizzare.
        /// </summary>
        protected int decimalPlaces;

        /// <summary>
        /// Inizializza una nuova istanza della classe 
        /// <see cref="SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute" />.
        /// </summary>
        /// <param name="precisionDigits">Numero massimo di caratteri dell'intero per la validazione.</param>
        /// <param name="decimalPlaces">Numero di cifre decimali da utilizzare per la validazione.</param>
        public WellFormedNumberAttribute(int precisionDigits, int decimalPlaces)
        {
            this.precisionDigits = precisionDigits;
            this.decimalPlaces = decimalPlaces;
        }

        /// <summary>
        /// Inizializza una nuova istanza della classe 
        /// <see cref="SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute" />.
        /// </summary>
        /// <param name="errorMessage">Messaggio di errore da associare ad una validazione non riuscita.</param>
        /// <param name="precisionDigits">Numero massimo di caratteri dell'intero per la validazione.</param>
        /// <param name="decimalPlaces">Numero di cifre decimali da utilizzare per la validazione.</param>
        public WellFormedNumberAttribute(string errorMessage, int precisionDigits, int decimalPlaces)
            : base(errorMessage)
        {
            this.precisionDigits = precisionDigits;
            this.decimalPlaces = decimalPlaces;
        }

        /// <summary>
        /// Inizializza una nuova istanza della classe 
        /// <see cref="SolraDex.AlyCE.DomainModel.Validations.WellFormedNumberAttribute" />.
        /// </summary>
        /// <param name="errorMessageAccessor">Un metodo per l'accesso alla risorsa per il messaggio di errore da visualizzare,
        /// quando la validazione risulta falsa.</param>
        /// <param name="precisionDigits">Numero massimo di caratteri dell'intero per la validazione.</param>
        /// <param name="decimalPlaces">Numero di cifre decimali da utilizzare per la validazione.</param>
        public WellFormedNumberAttribute(Func<string> errorMessageAccessor, int precisionDigits, int decimalPlaces)
            : base(errorMessageAccessor)
        {
            this.precisionDigits = precisionDigits;
            this.decimalPlaces = decimalPlaces;
        }

        /// <summary>
        /// For the named form: [WellFormedNumber(IntegerDigits = 8, DecimalDigits = 2)].
        /// </summary>
        public WellFormedNumberAttribute()
        {
        }

        /// <summary>
        /// The digits allowed before the decimal point: the precision less the decimal places.
        /// </summary>
        public int IntegerDigits
        {
            get { return this.precisionDigits - this.decimalPlaces; }
            set { this.precisionDigits = value + this.decimalPlaces; }
        }

        /// <summary>
        /// The decimal places allowed; the integer digits stay as they were.
        /// </summary>
        public int DecimalDigits
        {
            get { return this.decimalPlaces; }
            set
            {
                this.precisionDigits += value - this.decimalPlaces;
                this.decimalPlaces = value;
            }
        }

		/// <summary>
		/// Restituisce il codice di validazione associato all'attributo.
		/// </summary>
        public override MessageCodes ValidationCode
        {
            get
            {
                return MessageCodes.InvalidFormedNumber;
            }
        }

        /// <summary>
        /// Restituisce la lista di argomenti da utilizzare per la composizione del massaggio di errore.
        /// </summary>
        /// <param name="propertyDescription">La descrizione della proprietà da sostituire al posto del simbolo
        /// di placeholder.</param>
        /// <returns>Lista di parametri da utilizzare per comporre il messaggio di errore.</returns>
        protected override string[] GetMessageArguments(string propertyDescription)
        {
            return new string[] { propertyDescription, Convert.ToString(this.precisionDigits), Convert.ToString(decimalPlaces) };
        }

        /// <summary>
        /// Verifica il valore passato determinando la validità del valore stesso rispetto alla specifica
        /// della validazione effettuata.
        /// </summary>
        /// <param name="value">Valore da controllare.</param>
        /// <param name="validationContext">Contesto di validazione cui fa riferimento l'attributo di validazione.</param>
        /// <returns>True se la validazione va a buon fine, false altrimenti.</returns>
        protected override bool IsValidImplementation(object value, ValidationContext validationContext)
        {
            try
            {
                // Conversion errors are caught below and count as valid; null converts to 0 and is
                // skipped.
                decimal decValue = Convert.ToDecimal(value);

                // Elimina eventuale segno negativo per poter uniformare il controllo.
                decValue = Math.Abs(decValue);

                // Effettuo la validazione solo se il numero non è pari a 0.
                if (!decValue.Equals(0))
                {
                    // Splitter utilizzato per suddividere i componenti del numero da validare.
                    char splitter = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator[0];

                    // Spezzetta il numero da controllare nelle sue due parti: intero e decimale.
                    string[] valueSplitted = string.Format("{0:G}", decValue).Split(splitter);

                    // Prende il numero di caratteri complessivi del dato.
                    int totDigits = valueSplitted[0].Length;

                    // Prende il numero di caratteri dedicato ai decimali.
                    int placesDigits = 0;
                    if (valueSplitted.Length > 1)
                    {
                        totDigits += valueSplitted[1].TrimEnd('0').Length;
                        // Trailing zeros are not counted as decimals: 1.10 has one decimal place.
                        placesDigits = valueSplitted[1].TrimEnd('0').Length;
                    }

                    // Controlla che la composizione del numero rientri nei parametri indicati.
                    if (totDigits > this.precisionDigits || placesDigits > this.decimalPlaces)
                    {
                        return false;
                    }
                }
            }
            catch (Exception)
            {
            }

            return true;
        }
    }
}
