/*
 * Carries a serializable query item: an Id, a description, an XML payload and a byte customization
 * level, with equality and hashing based on the Id alone.
 */
using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.MetaData.Validations;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    /// <summary>
    /// IsReference makes the data contract serializer keep object identity, so an instance shared
    /// within one graph is written once and then referenced.
    /// </summary>
    [DataContract(IsReference = true)]
    public class QueryDescriptorItemDescriptor : IQueryDescriptorItemDescriptor
    {
        [DataMember]
        [Mandatory]
        public Guid Id { get; set; }

        [DataMember]
        public string Description { get; set; }

        [DataMember]
        [Mandatory]
        public string Xml { get; set; }

        [DataMember]
        [Mandatory]
        public byte CustomizationLevel {
            get;
            set;
        }

        public override string ToString()
        {
             return $"Id: {Id}" ;
        }
        #region Equals Stuff

        /// <summary>
        /// Descriptors with the same Id are equal even if their Xml, Description or
        /// CustomizationLevel differ.
        /// </summary>
        protected bool Equals(QueryDescriptorItemDescriptor other)
        {
            return Id.Equals(other.Id);
        }

        public override bool Equals(object obj)
        {
            if (ReferenceEquals(null, obj)) return false;
            if (ReferenceEquals(this, obj)) return true;
            // Requiring the exact same runtime type keeps a subclass instance unequal to a base
            // instance with the same Id, so equality stays symmetric.
            if (obj.GetType() != this.GetType()) return false;
            return Equals((QueryDescriptorItemDescriptor)obj);
        }

        public override int GetHashCode()
        {
            // Hashing only the Id keeps this consistent with Equals, but changing Id while the
            // object is a dictionary key or set member makes it unfindable.
            return Id.GetHashCode();
        }

        #endregion Equals Stuff

    }
}
