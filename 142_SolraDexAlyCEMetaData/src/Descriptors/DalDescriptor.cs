/*
 * DAL descriptor holding name, type info and embedded kind; IsReference makes the serializer keep
 * shared instances as references.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    [DataContract(IsReference = true)]
    public class DalDescriptor : IDalDescriptor
    {
        [DataMember]
        public string DalName { get; set; }

        [DataMember]
        public TypeInfoDescriptor TypeInfoDescriptor { get; set; }

        [DataMember]
        public EmbeddedDalTypeEnum EmbeddedDalType { get; set; }

        ITypeInfoDescriptor IDalDescriptor.TypeInfoDescriptor
        {
            get
            {
                return TypeInfoDescriptor;
            }
            set
            {
                // The cast throws InvalidCastException for any other ITypeInfoDescriptor
                // implementation; null is stored as null.
                TypeInfoDescriptor = (TypeInfoDescriptor)value;
            }
        }
    }
} 
