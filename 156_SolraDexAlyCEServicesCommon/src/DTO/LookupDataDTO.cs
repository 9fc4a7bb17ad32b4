/*
 * One untyped row of lookup values, serialized as a collection; the second constructor copies an
 * existing sequence.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Services.Common.DTO
{
    [CollectionDataContract(Namespace = "")]
    public class LookupDataDTO : List<object>
    {
        public LookupDataDTO()
        {
        }

        public LookupDataDTO(IEnumerable<object> collection)
            : base(collection)
        {
        }
    }
}
