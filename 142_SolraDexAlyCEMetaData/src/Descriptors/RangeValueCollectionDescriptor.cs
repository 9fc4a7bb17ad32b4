using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.MetaData.Validations;
using SolraDex.AlyCE.Protocol;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    /// <summary>
    /// Without a DataContract attribute, the DataMember marks are ignored by
    /// DataContractSerializer, which serializes all public read/write properties instead.
    /// </summary>
    public class RangeValueCollectionDescriptor : IRangeValueCollectionDescriptor
    {
        #region IRangeValueCollectionDescriptor Members

        /// <summary>
        /// Il nome del range/collezione di valori.
        /// </summary>
        [DataMember]
        [ValidIdentifier]
        [Mandatory]
        [MaxTextLength(40)]
        public string RangeName { get; set; }

        /// <summary>
        /// Il nome del componente di dominio.
        /// </summary>
        [DataMember]
        [Mandatory]
        [MaxTextLength(50)]
        public string ComponentName { get; set; }

        /// <summary>
        /// Il tipo "di base" dei valori.
        /// </summary>
        [DataMember]
        [Mandatory]
        public RangeValueType RangeBaseType { get; set; }

        /// <summary>
        /// Indica se il range/collezione e /stata cancellata.
        /// </summary>
        [Mandatory]
        public bool IsRemoved { get; set; }

        /// <summary>
        /// I valori facenti parte della collezione.
        /// </summary>
        [DataMember]
        public RangeValueDescriptorCollection RangeValues { get; set; }

        IRangeValueDescriptorCollection IRangeValueCollectionDescriptor.RangeValues
        {
            get { return RangeValues; }
            // Only the concrete RangeValueDescriptorCollection or null is accepted.
            set { RangeValues = (RangeValueDescriptorCollection) value; }
        }

        #endregion
    }
}
