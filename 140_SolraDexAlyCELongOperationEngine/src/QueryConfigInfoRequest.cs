/*
 * Identifies by Guid the query an operation's request refers to.
 */
using System;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.LongOperationEngine
{
    [DataContract(IsReference = true)]
    public class QueryConfigInfoRequest : BaseStartInfo
    {
        [DataMember]
        public Guid QueryId { get; set; }
    }
}
