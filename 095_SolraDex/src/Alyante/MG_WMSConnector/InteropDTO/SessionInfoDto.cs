using System.Runtime.Serialization;
using SolraDex.AlyCE.Common.Authentication;

namespace SolraDex.Alyante.MG_WMSConnector.InteropDTO
{
    /// <summary>
    /// Informazioni di sessione, informazioni utente e installazione
    /// </summary>
    [DataContract(IsReference = true)]
    public class SessionInfoDto
    {
        /// <summary>
        /// account utente
        /// </summary>
        [DataMember()]
        public UserAccount UserAccountInfo { get; set; }

        /// <summary>
        /// Configurazione utente
        /// </summary>
        [DataMember()]
        public UserConfiguration UserConfigurationInfo { get; set; }
    }

}
