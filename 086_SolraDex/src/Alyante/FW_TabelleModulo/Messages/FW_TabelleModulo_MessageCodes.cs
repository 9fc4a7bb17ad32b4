/*
 * Defines the message codes this module raises, as static readonly values cast from integers to
 * the shared MessageCodes enum: Polyedro publishing failures, missing parameters, an absent
 * configuration and a generic error.
 */
using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.Alyante.FW_TabelleModulo.Messages
{
   public static class FW_TabelleModulo_MessageCodes
    {
        /// <summary>
        /// These are fields, not constants, so they cannot serve as switch case labels.
        /// </summary>
        public static readonly SolraDex.AlyCE.Common.Messages.MessageCodes ErrorPublishingOnPolyedro = (SolraDex.AlyCE.Common.Messages.MessageCodes)81909;
        public static readonly SolraDex.AlyCE.Common.Messages.MessageCodes MissingParametersPublishingOnPolyedro = (SolraDex.AlyCE.Common.Messages.MessageCodes)43094;
        public static readonly SolraDex.AlyCE.Common.Messages.MessageCodes MissingParameters = (SolraDex.AlyCE.Common.Messages.MessageCodes)19875;
        public static readonly SolraDex.AlyCE.Common.Messages.MessageCodes NoConfigurationSet = (SolraDex.AlyCE.Common.Messages.MessageCodes)39165;
        public static readonly SolraDex.AlyCE.Common.Messages.MessageCodes GenericError = (SolraDex.AlyCE.Common.Messages.MessageCodes)8087;
    }
}
