namespace SolraDex.AlyCE.DomainModel.Validations
{
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Messages;
    using System;
    using System.ComponentModel.DataAnnotations;

    /// <summary>
    /// Attributo di validazione per controllare la presenza di 
    /// padding su una stringa per raggiungere la lunghezza richiesta.
    /// </summary>
    public class PaddingAttribute : AlyCEValidationAttribute
    {
        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="SolraDex.AlyCE.DomainModel.Validations.PaddingAttribute" />.
        /// </summary>
        /// <param name="stringLength">Lunghezza minima della stringa.</param>
        public PaddingAttribute(int stringLength)
        {
            // Used only as a message argument; no length check is done here.
            this.StringLength = stringLength;
        }

        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="SolraDex.AlyCE.DomainModel.Validations.PaddingAttribute" />.
        /// </summary>
        /// <param name="errorMessage">Messaggio di errore da associare ad una validazione non riuscita.</param>
        /// <param name="stringLength">Lunghezza minima della stringa.</param>
        public PaddingAttribute(string errorMessage, int stringLength)
            : base(errorMessage)
        {
            this.StringLength = stringLength;
        }

        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="SolraDex.AlyCE.DomainModel.Validations.PaddingAttribute" />.
        /// </summary>
        /// <param name="errorMessageAccessor">Un metodo per l'accesso alla risorsa per il messaggio di errore da visualizzare,
        /// quando la validazione risulta falsa.</param>
        /// <param name="stringLength">Lunghezza minima della stringa.</param>
        public PaddingAttribute(Func<string> errorMessageAccessor, int stringLength)
            : base(errorMessageAccessor)
        {
            this.StringLength = stringLength;
        }

        /// <summary>
        /// Ottiene o imposta il carattere che effettua il padding sulla stringa.
        /// </summary>
        public char PaddingChar { get; set; }

        /// <summary>
        /// Ottiene o imposta la lunghezza totale della stringa.
        /// </summary>
        protected int StringLength { get; set; }

        /// <summary>
        /// Restituisce il codice di validazione associato all'attributo.
        /// </summary>
        public override MessageCodes ValidationCode
        {
            get
            {
                // Padding is never enforced, so this code is attached to the message but never
                // produces a failure.
                return MessageCodes.PaddingRequired;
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
            // Restituisce sempre true in quanto la validazione di questo attributo non è bloccante.
            return true;
        }

        /// <summary>
        /// Restituisce la lista di argomenti da utilizzare per la composizione del massaggio di errore.
        /// </summary>
        /// <param name="propertyDescription">La descrizione della proprietà da sostituire al posto del simbolo
        /// di placeholder.</param>
        /// <returns>Lista di parametri da utilizzare per comporre il messaggio di errore.</returns>
        protected override string[] GetMessageArguments(string propertyDescription)
        {
            // The message gets two arguments: the property description, then the required length.
            return new string[] { propertyDescription, Convert.ToString(this.StringLength) };
        }
    }
}
