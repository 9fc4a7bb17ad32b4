/*
 * Access-token response; ExpiresIn stays 3600 when the JSON has no expires_in, because Json.NET
 * leaves absent properties untouched.
 */
using System;
using Newtonsoft.Json;

namespace SolraDex.EasyCRM.EasyLink.DataModels.Authentication
{
    public class TokenResponse
    {
        [JsonProperty("access_token")]
        public string AccessToken { get; set; }
        [JsonProperty("expires_in")]
        public Int32 ExpiresIn { get; set; } = 3600;
    }
}
