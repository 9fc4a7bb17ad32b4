/*
 * A serializable record of one extensible interface, as read from FW_ExtensibleKnownInterfaces.
 * Because IsReference is true, an instance shared by several descriptors is serialized once and
 * then referenced.
 */
namespace SolraDex.AlyCE.Extension.MetaData
{
    using System.Runtime.Serialization;

    [DataContract(IsReference = true)]
    public class ExtensibleKnownInterfaces
    {
        [DataMember]
        public System.Guid Id { get; set; }

        [DataMember]
        public ExtensibleType ExtensibleObjectType { get; set; }

        [DataMember]
        public string InterfaceFullName { get; set; }

        [DataMember]
        public string TargetGroupCode { get; set; }

        /// <summary>
        /// Shows only InterfaceFullName, which is the key RegisterExtension uses to look a row up.
        /// </summary>
        public override string ToString()
        {
            return string.Format("InterfaceFullName: {0}", this.InterfaceFullName);
        }
    }
}
