/*
 * Data contracts for thesaurus data: a ThesaurusDTO holds a Language string and a list of
 * ThesaurusDataDTO items, each carrying an IdVoceTS value and a map from Int64 keys to strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.AlyCE.Services.Managers
{

    #region DTOs

    [DataContract(Namespace = "")]
    public class ThesaurusDataDTO : BaseDTO 
    {
        [DataMember]
        public Int64 IdVoceTS { get; set; }

        [DataMember]
        public IDictionary<Int64, String> Data { get; set; } 
    }

    [DataContract(Namespace = "")]
    public class ThesaurusDTO : BaseDTO
    {
        [DataMember]
        public IList<ThesaurusDataDTO> Items { get; set; }

        [DataMember]
        public String Language { get; set; }
    }
    #endregion
}
