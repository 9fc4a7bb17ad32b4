using System.Runtime.Serialization;
using SolraDex.AlyCE.UI.Common.Enums;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Mementos;

namespace SolraDex.AlyCE.UI.Common.Models
{
    [DataContract]
    public class LookupFilterInfoDTO : BaseLookupDTO
    {
        /// <summary>
        /// identificativo vocets costante.
        /// </summary>
        public override string IdVoceTS => "5010";

        /// <summary>
        /// identificativo della griglia lookup cui aggiungere il filtro.
        /// </summary>
        [DataMember]
        public string GridLayoutId { get; set; }

        /// <summary>
        /// alias esteso della colonna cui applicare il filtro.
        /// </summary>
        [DataMember]
        public string ColumnAlias { get; set; }
    }
}
