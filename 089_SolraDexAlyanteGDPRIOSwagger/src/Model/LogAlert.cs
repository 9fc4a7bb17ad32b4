// Missing generated code (swagger-codegen model), written from its callers (088): the alert about a tampered log.
using System.Runtime.Serialization;
using Newtonsoft.Json;

namespace SolraDex.Alyante.GDPR.IO.Swagger.Model
{
    /// <summary>
    /// LogAlert: refers to a submitted log by its uuid
    /// </summary>
    [DataContract]
    public partial class LogAlert
    {
        [DataMember(Name = "uuid", EmitDefaultValue = false)]
        [JsonProperty("uuid")]
        public string UUID { get; set; }

        [DataMember(Name = "message", EmitDefaultValue = false)]
        [JsonProperty("message")]
        public string Message { get; set; }
    }
}
