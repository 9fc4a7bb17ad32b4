// Missing generated code (swagger-codegen model), written from its callers (088): the answer to a submission.
using System.Runtime.Serialization;
using Newtonsoft.Json;

namespace SolraDex.Alyante.GDPR.IO.Swagger.Model
{
    /// <summary>
    /// Success: the identifier the service gives to the accepted document
    /// </summary>
    [DataContract]
    public partial class Success
    {
        [DataMember(Name = "uuid", EmitDefaultValue = false)]
        [JsonProperty("uuid")]
        public string Uuid { get; set; }
    }
}
