/*
 * Pairs a child long operation with its OrderIndex position for serialization.
 */
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.LongOperationEngine
{
    [DataContract]
    public class LongOperationChild
    {
        [DataMember]
        public int OrderIndex { get; set; }

        [DataMember]
        public LongOperation Child { get; set; }
    }
}
