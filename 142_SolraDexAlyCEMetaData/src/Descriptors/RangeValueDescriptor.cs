using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.MetaData.Validations;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    /// <summary>
    /// One entry of a value list: RangeCode identifies it within RangeName, and RangeValue is what
    /// gets stored in the database.
    /// </summary>
    public class RangeValueDescriptor : IRangeValueDescriptor
    {
        /// <summary>
        /// Il nome del range/collezione.
        /// </summary>
        [DataMember]
        [Mandatory]
        [MaxTextLength(40)]
        public string RangeName { get; set; }

        /// <summary>
        /// Il codice del valore all'interno del range.
        /// </summary>
        [DataMember]
        [Mandatory]
        [MaxTextLength(60)]
        public string RangeCode { get; set; }

        /// <summary>
        /// Il valore da mappare nel database.
        /// </summary>
        [DataMember]
        [MaxTextLength(10)]
        public string RangeValue { get; set; }

        /// <summary>
        /// Ordine numerico del valore nell'ambito della collezione.
        /// </summary>
        [DataMember]
        [Mandatory]
        public int NumOrder { get; set; }

        /// <summary>
        /// Identifica il valore di default.
        /// </summary>
        [DataMember]
        [Mandatory]
        public bool IsDefault { get; set; }

        /// <summary>
        /// Indica se il valore è stato cancellato e non va più mostrato.
        /// </summary>
        [Mandatory]
        public bool IsRemoved { get; set; }

        /// <summary>
        /// La descrizione.
        /// </summary>
        [DataMember]
        [Mandatory]
        [MaxTextLength(255)]
        public string Description { get; set; }

        /// <summary>
        /// Descrive la proprieta'
        /// </summary>
        /// <returns>La descrizione serializzata.</returns>
        public override string ToString()
        {
            // Code and order are not included, so two entries can print the same text.
            return string.Format(
                "RangeName: {0}, RangeValue: {1}, Description: {2}",
                RangeName, RangeValue, Description);
        }
    }
}
