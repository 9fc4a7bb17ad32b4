/*
 * Describes one component settings item that extends the search descriptor with a numeric Id, an
 * item name and a serialized data payload, all exposed as data contract members. Identity is the
 * Id alone: Equals and GetHashCode both use only Id. The name, the payload and the inherited
 * search fields play no part in comparison.
 */
using System;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    [DataContract(IsReference = true)]
    public class ComponentSettingsItemDescriptor : ComponentSettingsSearchDescriptor, IComponentSettingsItemDescriptor
    {
        /// <summary>
        /// A default instance gets Id 0, so every descriptor made this way compares equal to the
        /// others.
        /// </summary>
        public ComponentSettingsItemDescriptor() : this(0) { }
        public ComponentSettingsItemDescriptor(int id)
        {
            Id = id;
        }

        [DataMember]
        public int Id { get; private set; }
        [DataMember]
        public string ItemName { get; set; }
        [DataMember]
        public string SerializedData { get; set; }

        public override string ToString()
        {
            // The format arguments are reordered, so Id 5 gives "Id: 5, <base text>, ItemName:
            // <name>".
            return string.Format("Id: {1}, {0}, ItemName: {2}", base.ToString(), Id, ItemName);
        }

        protected bool Equals(ComponentSettingsItemDescriptor other)
        {
            // Only Id is compared, so two items with the same Id but different names or data are
            // equal.
            return Id.Equals(other.Id);
        }

        public override bool Equals(object obj)
        {
            if(obj == null)
            {
                return false;
            }
            if(object.ReferenceEquals(this, obj))
            {
                return true;
            }
            // The exact runtime type must match, so a subclass instance never equals a base
            // instance with the same Id.
            if (obj.GetType() != this.GetType())
            {
                return false;
            }
            return Equals((ComponentSettingsItemDescriptor) obj);
        }

        public override int GetHashCode()
        {
            return Id.GetHashCode();
        }
    }
}
