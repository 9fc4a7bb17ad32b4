/*
 * Wraps an operation's Guid so operations compare by value. Equality and hash code both follow
 * OperationId, so two separate instances holding the same Guid are equal and hash alike.
 */
using System;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.LongOperationEngine
{

    [DataContract(IsReference = true)]
    public class LongOperationId
    {
        [DataMember]
        public Guid OperationId { get; set; }

        public override bool Equals(object obj)
        {
            if (ReferenceEquals(this, obj)) return true;

            var other = obj as LongOperationId;

            return other != null && Equals(OperationId, other.OperationId);
        }

        public override int GetHashCode()
        {
            return OperationId.GetHashCode();
        }

        public override string ToString()
        {
            return string.Format("OperationId: {0}", OperationId);
        }
    }
}
