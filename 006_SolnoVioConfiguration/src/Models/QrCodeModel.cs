/*
 * Plain data holder serialized by Json.NET: six string properties, each backed by a private field,
 * map to short JSON keys.
 */
using Newtonsoft.Json;

namespace SolnoVio.Configuration.Models
{
    /// <summary>
    /// OptIn means only members marked JsonProperty are serialized, so the private backing fields
    /// never appear in the JSON.
    /// </summary>
    [JsonObject(MemberSerialization.OptIn, Title = "accessData")]
    public class QrCodeModel
    {
        private string _url;
        [JsonProperty("url")]
        public string Url
        {
            get { return _url; }
            set { _url = value; }
        }


        private string _port;
        /// <summary>
        /// Port is a string, so it is written as a JSON string such as "8080", not as a number.
        /// </summary>
        [JsonProperty("port")]
        public string Port
        {
            get { return _port; }
            set { _port = value; }
        }

        private string _authenticationType;
        [JsonProperty("authType")]
        public string AuthenticationType
        {
            get { return _authenticationType; }
            set { _authenticationType = value; }
        }

        private string _username;
        /// <summary>
        /// The JSON key is userId although the property is named Username; payloads must use the
        /// key names given here.
        /// </summary>
        [JsonProperty("userId")]
        public string Username
        {
            get
            {
                return _username;
            }
            set
            {
                _username = value;
            }
        }

        private string _password;
        [JsonProperty("password")]
        public string Password
        {
            get
            {
                return _password;
            }
            set
            {
                _password = value;
            }
        }

        private string _language;
        [JsonProperty("lang")]
        public string Language
        {
            get
            {
                return _language;
            }
            set
            {
                _language = value;
            }
        }
    }
}
