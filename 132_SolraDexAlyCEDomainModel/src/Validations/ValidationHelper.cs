using System.Collections.Generic;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.DomainModel.Validations
{
    /// <summary>
    /// Classe per la gestione dei messaggi di validazione del passato al metodo <see cref="IBaseEntity"/>.Validate
    /// </summary>
    public static class ValidationHelper
    {
        /// <summary>
        /// Aggiunge i risultati di validazione come messaggi della sessione corrente
        /// </summary>
        /// <param name="validationResults"></param>
        public static void AddValidationErrorsToCurrentSession(this ICollection<System.ComponentModel.DataAnnotations.ValidationResult> validationResults)
        {
            // A null collection is ignored, so callers need not check before calling.
            if (validationResults != null)
            {
                foreach (var item in validationResults)
                {
                    BaseMessage merror;
                    // Only AlyCEValidationResult carries the warning flag; any other
                    // ValidationResult is always reported as an error.
                    var validationResult = item as AlyCEValidationResult;
                    if (validationResult != null)
                    {
                        if (validationResult.IsWarning) merror = new Warning(validationResult);
                        else merror = new Error(validationResult);
                    }
                    else
                    {
                        merror = new Error(item);
                    }

                    // Every result goes to the message bag of the current server session, so this
                    // must run where a session exists.
                    ServerSession.Current.MessageBag.AddMessage(merror);
                }
            }
        }
    }
}
