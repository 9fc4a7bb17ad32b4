using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.Alyante.MG_Documenti.Messages
{
    /// <summary>
    /// Module message codes, each cast from its number in the message table onto the shared
    /// MessageCodes type (the descriptions come from that table).
    /// </summary>
    public static class MG_Documenti_MessageCodes
    {
        /// <summary>The approval or decline of the document is not allowed in its current state.</summary>
        public static readonly MessageCodes ElaborazioneNonConsentita = (MessageCodes)85001;

        /// <summary>The stock of an item would fall below the blocked quantity.</summary>
        public static readonly MessageCodes GiacenzaInferioreAlBloccato = (MessageCodes)85002;

        /// <summary>Another document already has the same section, year and number.</summary>
        public static readonly MessageCodes NumeroDocumentoUtilizzato = (MessageCodes)85003;
    }
}
