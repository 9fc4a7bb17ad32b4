using System.Runtime.Serialization;
using SolraDex.AlyCE.MetaData.Validations;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    /// <summary>
    /// Descrittore di livello di deserializzazione.
    /// </summary>
    [DataContract(IsReference = true)]
    public class DeserializationLevelDescriptor : IDeserializationLevelDescriptor, IAvailableDeserializationLevel
    {
        /// <summary>
        /// Restituisce o imposta il nome dell' entità.
        /// </summary>
        [DataMember]
        [Mandatory()]
        [MaxTextLength(50)]
        public string EntityName { get; set; }

        /// <summary>
        /// Restituisce o imposta il nome del livello di deserializzazione.
        /// </summary>
        [DataMember]
        [Mandatory()]
        [MaxTextLength(50)]
        public string DeserializationName { get; set; }

        /// <summary>
        /// Restituisce o imposta il tipo di deserializzazione.
        /// </summary>
        [DataMember]
        [Mandatory()]
        public string DeserializationLevel { get; set; }
    }
}
