/*
 * Adds a query name to the inherited query item descriptor and exposes it as a data contract
 * member. Equality requires the inherited equality to hold and the names to match. The hash
 * combines the base hash with the name's hash, so the text form, the equality check and the hash
 * all include the name.
 */
using System;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    [DataContract(IsReference = true)]
    public class NamedQueryDescriptorItemDescriptor : QueryDescriptorItemDescriptor, INamedQueryDescriptorItemDescriptor
    {
        [DataMember]
        public string QueryName { get; set; }

        public override string ToString()
        {
            return string.Format("{0}, QueryName: {1}", base.ToString(), QueryName);
        }

        protected bool Equals(NamedQueryDescriptorItemDescriptor other)
        {
            // Static string.Equals treats two null names as equal and compares case-sensitively.
            return base.Equals(other) && string.Equals(QueryName, other.QueryName);
        }

        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }
            if (object.ReferenceEquals(this, obj))
            {
                return true;
            }
            // Exact type matching keeps the comparison symmetric between this class and its base.
            if (obj.GetType() != this.GetType())
            {
                return false;
            }
            return Equals((NamedQueryDescriptorItemDescriptor)obj);
        }

        public override int GetHashCode()
        {
            // Multiplication binds before XOR, so this computes (base * 397) ^ nameHash. For
            // example, base hash 2 with a null name gives 794.
            return base.GetHashCode() * 397 ^ (QueryName != null ? QueryName.GetHashCode() : 0);
        }
    }
}
