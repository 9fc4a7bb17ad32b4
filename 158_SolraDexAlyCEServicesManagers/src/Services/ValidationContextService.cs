using System;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.Services.Managers.Services {
    #region ValidationContextService
    /// <summary>
    /// punto iniziale di pubblicazione per tutte le validazioni
    /// </summary>
    internal interface IValidationContextService : IDisposable {
        /// <summary>
        /// assicura la correttezza del contesto rispetto a quanto ricavato dal DTO
        /// </summary>
        void ValidateContext(IEntityWithKey entity);
    }

    /// <summary>
    /// Checks that an edited entity still carries the key it had when this service was created.
    /// </summary>
    internal class ValidationContextService : IValidationContextService {
        #region << Construtor >>
        /// <summary>
        /// The key is cloned here so later changes to originalEntity's key object cannot alter the
        /// reference value. CurrentKey must implement ICloneable, otherwise the cast throws
        /// InvalidCastException.
        /// </summary>
        public ValidationContextService(IEntityWithKey originalEntity) {
            if (originalEntity == null) {
                throw new ArgumentNullException("originalEntity");
            }
            //
            // conservo una copia della chiave dell'entity originale
            //  per il successivo confronto
            //
            _clone = (IEntityKey)((ICloneable)originalEntity.CurrentKey).Clone();
        }
        #endregion

        #region << IValidationContextService >>
        public void ValidateContext(IEntityWithKey entity) {
            if (entity == null) {
                throw new ArgumentNullException("entity");
            }
            // The check relies on the key type's Equals override; with reference equality a clone
            // would never match.
            if (object.Equals(_clone, entity.CurrentKey)) {
                //
                // la chiave corrisponde a quella originale: il contesto è valido
                return;
            }
            //
            // se ci troviamo qui significa che 'entity' punta ad un record
            //  diverso da quello originale
            //
            //  sollevo un eccezione per "400"
            //
            var message = string.Format("Expected Entity '{0}' but was '{1}'", _clone, entity.CurrentKey);

            if (Logger.IsErrorEnabled()) {
                Logger.Error(message);
            }

            // A changed key is rejected as a 400 error rather than updating another record.
            throw new BadRequestException(message);
        }
        public void Dispose() {
        }
        #endregion

        #region FIELDERS
        private readonly IEntityKey _clone;

        private static readonly ILogManager Logger = FrameworkServices.FwLogger;
        #endregion
    }
    #endregion
}
