/*
 * Data contract for a lookup DTO that adds no members and only pins IdVoceTS to a fixed string.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.UI.Common.Enums;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Mementos;
using SolraDex.AlyCE.Protocol;

namespace SolraDex.AlyCE.UI.Common.Models
{
    [DataContract]
    public class QueryBuilderInfoDTO : BaseLookupDTO
    {
        /// <summary>
        /// identificativo vocets costante.
        /// </summary>
        public override string IdVoceTS => "5013";
    }
}
