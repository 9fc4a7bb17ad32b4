/*
 * JSON body for a password login; properties serialize to lower-case and snake_case keys, and
 * grant_type defaults to "password".
 */
using Newtonsoft.Json;

namespace SolraDex.EasyCRM.EasyLink.DataModels.Authentication
{
    public class CredentialsRequest
    {
        [JsonProperty("username")]
        public string Username { get; set; }
        [JsonProperty("password")]
        public string Password { get; set; }
        [JsonProperty("grant_type")]
        public string GrantType { get; set; } = "password";
    }
}
