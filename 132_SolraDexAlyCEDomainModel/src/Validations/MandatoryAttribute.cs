namespace SolraDex.AlyCE.DomainModel.Validations
{
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Messages;
    using System;
    using System.ComponentModel.DataAnnotations;

    /// <summary>
    /// Attributo di validazione per il controllo della forzatura di un valore ad una proprietà.
    /// </summary>
    public class MandatoryAttribute : AlyCEValidationAttribute
    {
        /// <summary>
        /// Restituisce il codice di validazione associato all'attributo.
        /// </summary>
        public override MessageCodes ValidationCode
        {
            get
            {
                return MessageCodes.MandatoryRequired;
            }
        }
        
        /// <summary>
        /// Permette la validazione del null.
        /// </summary>
        protected override bool AllowsNull
        {
            get
            {
                // Returning false makes null reach IsValidImplementation instead of being accepted
                // by the base class.
                return false;
            }
        }

        /// <summary>
        /// Verifica se il valore passato è nullo oppure è una DBNull oppure è una stringa vuota.
        /// </summary>
        /// <param name="value">Valore da controllare.</param>
        /// <returns>Esito del controllo.</returns>
        private static bool IsNullOrEmpty(object value)
        {
            // Controllo su DBNull.
            if (System.DBNull.Value.Equals(value))
            {
                // DBNull counts as missing, like null.
                return true;
            }

            // Controllo sulle stringhe.
            if (value is string)
            {
                // An empty string is missing, but a whitespace-only string counts as present.
                return string.IsNullOrEmpty((string)value);
            }
            
            // In questo caso nessun controllo può venire eseguito, in quanto non può essere che uno
            // struct, quindi un valore di tipo primitivo o una data.
            if (value is ValueType)
            {
                // Boxed value types always count as present, so 0 or a default date passes this
                // check.
                return false;
            }
            
            // Controllo su 'null'.
            if (value != null)
            {
                return (value == null);
            }
            else
            {
                if (value == null)
                {
                    return true;
                }
            }
            
            return false;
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
            // Restituisce true se il valore indicato non è nullo.
            return !IsNullOrEmpty(value);
        }
    }
}
