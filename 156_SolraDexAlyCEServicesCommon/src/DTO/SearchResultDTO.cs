/*
 * Wraps a list of typed DTO results; the constructor starts Data empty, so a new result has zero
 * items rather than null.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Services.Common.DTO
{
    [DataContract(Namespace = "")]
    public class SearchResultDTO<TDTO> : BaseDTO
        where TDTO : class, IDTO, new()
    {
        public SearchResultDTO()
        {
            Data = new List<TDTO>();
        }

        [DataMember]
        public List<TDTO> Data { get; set; }
    }
}
