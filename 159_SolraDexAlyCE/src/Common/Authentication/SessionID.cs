using System;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Common.Authentication
{
    /// <summary>
    /// The unique id of a user session.
    /// </summary>
    [DataContract(IsReference = true)]
    public class SessionID
    {
        public SessionID(string id)
        {
            Id = id;
        }

        [DataMember]
        public string Id { get; private set; }

        public override string ToString()
        {
            return Id;
        }
    }
}
