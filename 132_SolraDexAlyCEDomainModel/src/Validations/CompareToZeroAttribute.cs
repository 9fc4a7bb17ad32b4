namespace SolraDex.AlyCE.DomainModel.Validations
{
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Messages;
    using System;
    using System.ComponentModel.DataAnnotations;

    /// <summary>
    /// Attributo di validazione che effettua il confronto tra il valore indicato e zero.
    /// </summary>
    public class CompareToZeroAttribute : AlyCEValidationAttribute
    {
        /// <summary>
        /// NotEqualZeroRequired also stays as the code for the None mode and for unknown modes.
        /// </summary>
        private MessageCodes errorCode = MessageCodes.NotEqualZeroRequired;

        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="SolraDex.AlyCE.DomainModel.Validations.CompareToZeroAttribute" />.
        /// </summary>
        /// <param name="compareMode">Modalità di comparazione.</param>
        public CompareToZeroAttribute(CompareToZeroEnum compareMode)
        {
            this.compareMode = compareMode;
            // The error code is fixed once at construction; changing compareMode later does not
            // update it.
            this.InitializeErrorCode();
        }

        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="SolraDex.AlyCE.DomainModel.Validations.CompareToZeroAttribute" />.
        /// </summary>
        /// <param name="errorMessage">Messaggio di errore da associare ad una validazione non riuscita.</param>
        /// <param name="compareMode">Modalità di comparazione.</param>
        public CompareToZeroAttribute(string errorMessage, CompareToZeroEnum compareMode)
            : base(errorMessage)
        {
            this.compareMode = compareMode;
            this.InitializeErrorCode();
        }

        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="SolraDex.AlyCE.DomainModel.Validations.CompareToZeroAttribute" />.
        /// </summary>
        /// <param name="errorMessageAccessor">Un metodo per l'accesso alla risorsa per il messaggio di errore da visualizzare,
        /// quando la validazione risulta falsa.</param>
        /// <param name="compareMode">Modalità di comparazione.</param>
        public CompareToZeroAttribute(Func<string> errorMessageAccessor, CompareToZeroEnum compareMode)
            : base(errorMessageAccessor)
        {
            this.compareMode = compareMode;
            this.InitializeErrorCode();
        }

        /// <summary>
        /// Ottiene o imposta la modalità di comparazione.
        /// </summary>
        protected CompareToZeroEnum compareMode { get; set; }

        /// <summary>
        /// Restituisce il codice di validazione associato all'attributo.
        /// </summary>
        public override MessageCodes ValidationCode
        {
            get
            {
                return this.errorCode;
            }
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
                // Null converts to 0, so null fails GreaterValue, LessValue and NotEqualsValue.
                double valueToCheck = Convert.ToDouble(value);

                switch (this.compareMode)
                {
                    case CompareToZeroEnum.None:
                        // None turns the attribute into a no-op.
                        return true;
                    case CompareToZeroEnum.GreaterOrEqualValue:
                        return valueToCheck >= 0;
                    case CompareToZeroEnum.GreaterValue:
                        return valueToCheck > 0;
                    case CompareToZeroEnum.LessOrEqualValue:
                        return valueToCheck <= 0;
                    case CompareToZeroEnum.LessValue:
                        return valueToCheck < 0;
                    case CompareToZeroEnum.NotEqualsValue:
                        return valueToCheck != 0;
                    default:
                        return true;
                }
            }
            catch (Exception)
            {

            }

            // Non riduce la validazione non sollevando problematiche di conversione.
            return true;
        }

        private void InitializeErrorCode()
        {
            switch (this.compareMode)
            {
                case CompareToZeroEnum.GreaterOrEqualValue:
                    this.errorCode = MessageCodes.GreaterThanOrEqualZeroRequired;
                    return;
                case CompareToZeroEnum.GreaterValue:
                    this.errorCode = MessageCodes.GreaterThanZeroRequired;
                    return;
                case CompareToZeroEnum.LessOrEqualValue:
                    this.errorCode = MessageCodes.LessThanOrEqualZeroRequired;
                    return;
                case CompareToZeroEnum.LessValue:
                    this.errorCode = MessageCodes.LessThanZeroRequired;
                    return;
                case CompareToZeroEnum.NotEqualsValue:
                    this.errorCode = MessageCodes.NotEqualZeroRequired;
                    return;
                default:
                    return;
            }
        }
    }
}
