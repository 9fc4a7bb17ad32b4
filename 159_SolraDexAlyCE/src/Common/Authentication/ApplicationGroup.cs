using System;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Common.Authentication
{
    /// <summary>
    /// A user group (FW06_GROUPUSR). Empty stands for "no group".
    /// </summary>
    [DataContract(IsReference = true)]
    public class ApplicationGroup : IApplicationGroup
    {
        public static readonly ApplicationGroup Empty = new ApplicationGroup(0);

        private ApplicationGroup()
        {
        }

        public ApplicationGroup(Int32 id)
        {
            Id = id;
        }

        [DataMember]
        public Int32 Id { get; private set; }

        [DataMember]
        public string Code { get; set; }

        [DataMember]
        public string Description { get; set; }

        public override string ToString()
        {
            return string.Format("{0} - {1}", Id, Code);
        }
    }
}
