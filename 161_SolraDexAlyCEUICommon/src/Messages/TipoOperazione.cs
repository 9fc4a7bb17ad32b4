/*
 * Operation codes run from 1 to 4, so zero matches no member.
 */
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Models;

namespace SolraDex.AlyCE.UI.Common.Messages
{
    public enum TipoOperazione
    {
        ShowViewer = 1,
        ShowLinks = 2,
        Publish = 3,
        LookupProtocol = 4,
        /// <summary>
        /// Aliases share values, so ToString may return either name for the same number.
        /// </summary>
        PubblicazioneDocumento = Publish,
        LookUpProtocollo = LookupProtocol,
        AccessoQB = ShowViewer,
        ConsultazioneCollegamenti = ShowLinks
    }
}
