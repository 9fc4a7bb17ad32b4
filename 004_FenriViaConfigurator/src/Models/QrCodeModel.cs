using Newtonsoft.Json;

namespace FenriVia.Configurator.Models
{
    /// <summary>
    /// Modello dati del qrcode
    /// </summary>
    [JsonObject(Title = "accessData", MemberSerialization = MemberSerialization.OptIn)]
    public class QrCodeModel
    {
        /// <summary>
        /// Indirizzo di rete della Web API
        /// </summary>
        [JsonProperty("url")]
        public string Url { get; set; }

        /// <summary>
        /// Porta di connessione
        /// </summary>
        [JsonProperty("port")]
        public string Port { get; set; }

        /// <summary>
        /// Tipo autenticazione
        /// </summary>
        [JsonProperty("authType")]
        public string AuthenticationType { get; set; }

        /// <summary>
        /// Username di accesso
        /// </summary>
        [JsonProperty("userId")]
        public string Username { get; set; }

        /// <summary>
        /// Password di accesso
        /// </summary>
        [JsonProperty("password")]
        public string Password { get; set; }

        /// <summary>
        /// Lingua
        /// </summary>
        [JsonProperty("lang")]
        public string Language { get; set; }
    }
}
