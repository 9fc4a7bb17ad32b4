/*
 * Component group metadata: GroupName is required with a MaxTextLength(50) attribute, while
 * Description and CustomizationLevel are data members with no validation attributes.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.MetaData.Validations;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    /// <summary>
    /// Gruppo di componenti cui appartiene l' entità.
    /// </summary>
    public class ComponentGroupDescriptor : IComponentGroupDescriptor
    {
        [DataMember]
        [Mandatory()]
        [MaxTextLength(50)]
        public string GroupName { get; set; }

        [DataMember]
        public string Description { get; set; }

        [DataMember]
        public byte CustomizationLevel
        {
            get;
            set;
        }
    } 
}
