namespace SolraDex.AlyCE.Extension.MetaData
{
    using System;
    using System.Runtime.Serialization;
    using Common;

    /// <summary>
    /// One row of FW_ExtensionDetails: the class that extends a target type through one of the
    /// known extensible interfaces, with its priority (higher runs first).
    /// </summary>
    [DataContract(IsReference = true)]
    public class ExtensionDescriptor
    {
        [DataMember]
        public Guid Id { get; set; }

        [DataMember]
        public string ExtendedInterfaceFullName { get; set; }

        [DataMember]
        public string TargetType { get; set; }

        [DataMember]
        public ActivationInfo ActivationInfo { get; set; }

        [DataMember]
        public ExtensibleKnownInterfaces ExtensibleKnownInterface { get; set; }

        [DataMember]
        public short Priority { get; set; }

        [DataMember]
        public bool IsRemoved { get; set; }

        public override string ToString()
        {
            return string.Format("{0} => {1} ({2})", TargetType, ActivationInfo, ExtendedInterfaceFullName);
        }
    }
}
