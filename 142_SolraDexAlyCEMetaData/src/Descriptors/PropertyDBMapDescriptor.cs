using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.MetaData.Validations;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    /// <summary>
    /// Reference-preserving contract, so property descriptors that share one DB map descriptor keep
    /// sharing it after a round trip.
    /// </summary>
    [DataContract(IsReference=true)]
    public class PropertyDBMapDescriptor : IPropertyDBMapDescriptor
    {
        #region Serializable Fields

        /// <summary>
        /// Il nome della tabella
        /// </summary>
        [DataMember]
        [Mandatory]
        [MaxLength(50)]
        public string TableName { get; set; }

        /// <summary>
        /// Il numele del campo
        /// </summary>
        [DataMember]
        [Mandatory]
        [MaxLength(50)]
        public string FieldName { get; set; }

        /// <summary>
        /// Chiave
        /// </summary>
        [DataMember]
        public bool IsDbKey { get; set; }

        /// <summary>
        /// IsNullable
        /// </summary>
        [DataMember]
        public bool AllowDBNull { get; set; }

        /// <summary>
        /// Nome della tipologia di dbae associata
        /// </summary>
        [DataMember]
        public string DbTypeName { get; set; }

        /// <summary>
        /// Tipologia di gestione del campo (standard, extra per Archetype)
        /// </summary>
        [DataMember]
        public FieldStoreType FieldStoreType { get; set; }

        #endregion

        #region Public Methods

        /// <summary>
        /// Descrive la proprieta'
        /// </summary>
        /// <returns>La descrizione serializzata.</returns>
        public override string ToString()
        {
            // DbTypeName and FieldStoreType are left out of this text.
            return string.Format(
                "TableName: {0}, FieldName: {1}, IsDbKey: {2}, AllowDBNull: {3}",
                TableName, FieldName, IsDbKey, AllowDBNull);
        }
        #endregion
    }
}
