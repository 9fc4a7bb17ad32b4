/*
 * Component metadata record: four data members, with validation attributes on all but Description,
 * which has only a 500-character limit.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.MetaData.Validations;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    /// <summary>
    /// Componente di appartenenza.
    /// </summary>
    public class ComponentDescriptor : IComponentDescriptor
    {
        [DataMember]
        [Mandatory()]
        [MaxTextLength(50)]
        public string ComponentName { get; set; }

        [DataMember]
        [MaxTextLength(500)]
        public string Description { get; set; }

        /// <summary>
        /// Required like ComponentName, with the same MaxTextLength(50) attribute.
        /// </summary>
        [DataMember]
        [Mandatory()]
        [MaxTextLength(50)]
        public string GroupName
        {
            get;
            set;
        }
        [DataMember]
        [MaxTextLength(50)]
        public byte CustomizationLevel
        {
            get;
            set;
        }
    } 
}
