using System;
using System.ComponentModel.DataAnnotations;
using System.Linq;
using System.Reflection;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Converters;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.Services.Managers.Services {
    #region ValidationPropertiesService
    interface IValidationPropertiesService : IDisposable {
        /// <summary>
        /// applica il predicate fornito contro ogni ITEM
        /// (l'item corrisponde ad uno childs dell'entità corrente)
        ///
        /// il predicato utilizza come parametri l'entità corrente individuata dalle launda expressions e 
        ///  la corrispondente proprietà dell'entità
        ///
        /// la logica di queste validazioni risiede nel chiamante
        /// </summary>
        bool Apply(Func<BaseEntity, PropertyInfo, bool> predicate);
    }
    /// <summary>
    /// Converts the incoming DTO values, writes them onto the entity graph under rootEntity, then
    /// runs the caller's predicate on every mapped property.
    /// </summary>
    internal class ValidationPropertiesService<TDTO> : IValidationPropertiesService where TDTO : class, IDTO, new() {
        #region << Construtor >>
        public ValidationPropertiesService(ValidatePropertiesParams @params, BaseEntity rootEntity) {
            if (@params == null) {
                throw new ArgumentNullException("params");
            }
            if (rootEntity == null) {
                throw new ArgumentNullException("rootEntity");
            }
            _params = @params;
            _rootEntity = rootEntity;
        }
        #endregion

        #region << IValidationPropertiesService >>
        public bool Apply(Func<BaseEntity, PropertyInfo, bool> predicate) {
            if (predicate == null) {
                throw new ArgumentNullException("predicate");
            }
            //
            // dalla collezione di properties fornita dal DTO, ne estrapolo
            // una mappatura rispetto alla configurazione di AuturMapper relativa a TDto
            //
            var mappings = MappingDataService.Map<TDTO>(_params.Properties);
            //
            // prima di procedere a tutti gli effetti con la validazione del DTO
            //  cerco di eseguire il casting dei dati qualora questo risultasse possibile
            //
            foreach (IMappingData mapping in mappings) {
                // First pass: every value is converted and written before any predicate runs, so
                // predicates see the entity with all incoming values applied. Properties reached
                // through a null relation are neither written nor validated.
                mapping.Apply(_rootEntity, (entity, info) => {
                    //
                    // converto il 'value' originario a quello prescelto (se necessiterà di farlo)
                    //
                    IValueConverter converter = new ValueConverter(info);
                    //
                    // se non è possibile effettuare il casting del valore in quello
                    //  previsto dalla proprietà, lancio un'eccezione per "400"
                    //
                    if (!converter.CanConvert()) {
                        string message = string.Format("BaseManager.ValidateProperties => detected a NOT-CONVERTIBLE type: '{0}'", 
                            info.PropertyType.Name);

                        if (Logger.IsErrorEnabled()) {
                            Logger.Error(message);
                        }

                        // The first value that cannot be converted aborts the whole call; values
                        // written before it stay on the entity.
                        throw new BadRequestException(message);
                    }
                    //
                    // una volta ottenuto il valore verosimilmente convertibile,
                    //  effettuo il casting esplicito (in ogni caso sarebbe necessario)
                    //
                    object value = converter.Convert(mapping.Value);
                    entity.SetPropertyValue(info.Name, value);
                    return true;
                });
            }
            //
            // eseguo le validazioni per, potenzialmente, tutti gli elementi
            //  contenuti all'interno di 'mapping'
            //
            bool retVal = true;
            // Second pass: the loop does not stop at the first failure, so every property is
            // checked and logged. The result is true only if no predicate returned false.
            foreach (IMappingData mapping in mappings) {
                MappingDataResult mappingResult = mapping.Apply(_rootEntity, predicate);

                if (mappingResult.Ignored && Logger.IsDebugEnabled()) {
                    Logger.Debug("BaseManager.ValidateProperties => entityProperty '{0}' from dtoProperty '{1}' ignored", 
                        mapping.SourcePropertyName, mappingResult.IgnoredProperty);
                }

                if (!mappingResult.RetVal) {
                    if (Logger.IsDebugEnabled()) {
                        Logger.Debug("BaseManager.ValidateProperties => ValidateProperty '{0}' failed", 
                            mapping.Property.Name);
                    }

                    retVal = false;
                }
            }
            return retVal;
        }
        public void Dispose() {
        }
        #endregion

        #region << Fielders >>
        private readonly ValidatePropertiesParams _params;
        private readonly BaseEntity _rootEntity;

        private static readonly ILogManager Logger = FrameworkServices.FwLogger;

        #endregion
    }
    #endregion
}
