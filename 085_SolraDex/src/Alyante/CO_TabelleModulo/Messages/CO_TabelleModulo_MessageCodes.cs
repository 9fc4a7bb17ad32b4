/*
 * Holds two static read-only message codes for this module, each built by casting a fixed integer
 * to the shared MessageCodes type.
 */
using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.Alyante.CO_TabelleModulo.Messages
{
    
    
    public static class CO_TabelleModulo_MessageCodes
    {
        
        public static readonly SolraDex.AlyCE.Common.Messages.MessageCodes WarnConfermaStoricizza = ((SolraDex.AlyCE.Common.Messages.MessageCodes)(84218));
        
        public static readonly SolraDex.AlyCE.Common.Messages.MessageCodes ErrStoricizFallita = ((SolraDex.AlyCE.Common.Messages.MessageCodes)(84217));
    }
}
