using System;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;
using Newtonsoft.Json.Serialization;
using SolraDex.AlyCE.UI.Common.Messages;

namespace SolraDex.AlyCE.UI.Common.Serializers
{
    /// <summary>
    /// Risolutore del contratto dati per serializzazioni dinamiche.
    /// </summary>
    internal class DynamicContractResolver : DefaultContractResolver
    {
        /// <summary>
        /// One converter instance is shared by every contract this resolver creates.
        /// </summary>
        private readonly CustomSerializer _customConverter;
        private readonly StringEnumConverter _enumConverter;
        private readonly Type _proteoMessageType;

        /// <summary>
        /// Inizializza una nuova istanza della classe.
        /// </summary>
        /// <param name="partSerializer">Il serializzatore di parti del messaggio.</param>
        public DynamicContractResolver(IPartSerializer partSerializer)
        {
            if (partSerializer == null)
            {
                throw new ArgumentNullException("partSerializer");
            }

            this._customConverter = new CustomSerializer(partSerializer);
            this._enumConverter = new StringEnumConverter();
            this._proteoMessageType = typeof(SolraDex.AlyCE.UI.Shared.Messages.ProteoMessage);
        }

        /// <summary>
        /// Fornisce il serializzatore adeguato per il tipo di oggetto passato in input.
        /// </summary>
        /// <param name="objectType">Il tipo di oggetto da serializzare.</param>
        /// <returns>Il serializzatore da utilizzare, altrimenti null.</returns>
        protected override JsonConverter ResolveContractConverter(Type objectType)
        {
            if (objectType == null)
            {
                // Null is passed straight to the base implementation.
                return base.ResolveContractConverter(null);
            }

            // Every enum is written by name rather than by number; ReadJson accepts both forms.
            if (objectType.IsEnum)
            {
                return this._enumConverter;
            }

            // Matches ProteoMessage and its subclasses, not its base types such as object.
            if (this._proteoMessageType.IsAssignableFrom(objectType))
            {
                return this._customConverter;
            }

            return base.ResolveContractConverter(objectType);
        }
    }
}
