using System.Runtime.Serialization;
using SolraDex.AlyCE.UI.Common.Enums;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Mementos;

namespace SolraDex.AlyCE.UI.Common.Models
{
    [DataContract]
    public class LookupInfoDTO : BaseLookupDTO
    {
        /// <summary>
        /// identificativo vocets costante.
        /// </summary>
        public override string IdVoceTS => "5009";

        /// <summary>
        /// array di campi da restituire quando il lookup è chiuso. 
        /// </summary>
        [DataMember]
        public string[] ValueExtractor { get; set; }
    }
}
