using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.Shared.Validation;

namespace SolraDex.AlyCE.DomainModel.Validations
{
    /// <summary>
    /// Contiene il risultato di una validazione standard Alyce
    /// </summary>
    public class AlyCEValidationResult : System.ComponentModel.DataAnnotations.ValidationResult, IEntityValidationInfo
    {
        #region Constructors

        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="validationCode">Codice Messaggio</param>
        public AlyCEValidationResult(MessageCodes validationCode) : base(SessionMessageComposer.Current.GetDescriptionFromCode((long)validationCode))
        {
            // The message is composed with no arguments for this code.
            ValidationCode = validationCode;
        }

        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="validationCode">Codice Messaggio</param>
        /// <param name="memberNames">Campi a cui fa riferimento il messaggio</param>
        public AlyCEValidationResult(MessageCodes validationCode, IEnumerable<string> memberNames)
            : base(SessionMessageComposer.Current.GetDescriptionFromCode((long)validationCode), memberNames)
        {
            ValidationCode = validationCode;
        }

        /// <summary>
        /// Copies message and member names from an existing result while attaching a code.
        /// </summary>
        protected AlyCEValidationResult(MessageCodes validationCode, ValidationResult validationResult)
            : base(validationResult)
        {
            ValidationCode = validationCode;
        }

        internal AlyCEValidationResult(MessageCodes validationCode, bool isWarning, string propertyCode, string entityCode, string errorMessage, IEnumerable<string> memberNames)
            : base(errorMessage, memberNames)
        {
            ValidationCode = validationCode;
            IsWarning = isWarning;
            this.PropertyCode = propertyCode;
            this.EntityCode = entityCode;
        }

        /// <summary>
        /// Composes the message without arguments, member names, or property and entity codes.
        /// </summary>
        public AlyCEValidationResult(MessageCodes validationCode, bool isWarning)
            : this(validationCode, null, isWarning, string.Empty, string.Empty, null)
        {
        }

        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="validationCode">Codice Messaggio</param>
        /// <param name="args">Parametri per la composizione del messaggio</param>
        public AlyCEValidationResult(MessageCodes validationCode, string[] args) : this(validationCode, args, false, string.Empty, string.Empty, null)
        {
        }

        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="validationCode">Codice Messaggio</param>
        /// <param name="args">Parametri per la composizione del messaggio</param>
        /// /// <param name="isWarning">Indica se è un warning</param>
        public AlyCEValidationResult(MessageCodes validationCode, string[] args, bool isWarning) : this(validationCode, args, isWarning, string.Empty, string.Empty, null)
        {
        }

        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="validationCode">Codice Messaggio</param>
        /// <param name="args">Parametri per la composizione del messaggio</param>
        /// <param name="isWarning">Indica se è un warning</param>
        /// <param name="propertyCode">The code of the property that raised the error</param>
        /// <param name="entityCode">The code of the entity of the <see cref="AlyCEValidationResult.PropertyCode"/></param>
        /// <param name="memberNames">Nomi delle propertie che hanno generato l'eccezione (se ricorsiva contiene il percorso delle entità per la property)</param>
        public AlyCEValidationResult(MessageCodes validationCode, string[] args, bool isWarning, string propertyCode, string entityCode, IEnumerable<string> memberNames = null) : base(string.Empty, memberNames)
        {
            ValidationCode = validationCode;
            this.IsWarning = isWarning;
            this.PropertyCode = propertyCode;
            this.EntityCode = entityCode;
            // ErrorMessage is set after the base call because the base receives an empty text; the
            // message is composed with the given arguments.
            string msg = SessionMessageComposer.Current.GetDescriptionFromCode((long)validationCode, args);
            ErrorMessage = msg;
        }

        #endregion

        #region Implementation

        /// <summary>
        /// Codice validazione
        /// </summary>
        public MessageCodes ValidationCode { get; private set; }

        /// <summary>
        /// Settable so a result can be turned into a warning after creation.
        /// </summary>
        public bool IsWarning { get; set; }

        #endregion

        public string PropertyCode { get; set; }

        public string EntityCode { get; set; }
    }
}
