/*
 * Carries one page of lookup results: the lookup name and resources, paging values, rows in Data,
 * per-column metadata in Meta, and a TotalCount held as a long.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Services.Common.DTO
{
    [DataContract(Namespace = "")]
    public class LookupDTO : BaseDTO
    {
        [DataMember]
        public string Name { get; set; }

        [DataMember]
        public string[] Resources { get; set; }

        [DataMember]
        public int PageNumber { get; set; }

        [DataMember]
        public int PageSize { get; set; }

        [DataMember]
        public List<LookupDataDTO> Data { get; set; }

        [DataMember]
        public List<LookupMetaDTO> Meta { get; set; }

        [DataMember]
        public long TotalCount { get; set; }

    }
}
