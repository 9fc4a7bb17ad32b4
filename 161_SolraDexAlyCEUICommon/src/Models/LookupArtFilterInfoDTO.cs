/*
 * A lookup DTO whose IdVoceTS override always returns null and which adds a settable Cancel flag.
 */
using SolraDex.AlyCE.UI.Common.Enums;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Mementos;

namespace SolraDex.AlyCE.UI.Common.Models
{
    public class LookupArtFilterInfoDTO : BaseLookupDTO
    {
        /// <summary>
        /// identificativo vocets costante.
        /// </summary>
        public override string IdVoceTS => null;
        public bool Cancel { get; set; }
    }
}
