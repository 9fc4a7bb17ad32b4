// Missing generated code (swagger-codegen model), written from its callers (088): the list of log rows of a submission.
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace SolraDex.Alyante.GDPR.IO.Swagger.Model
{
    /// <summary>
    /// LogPrivacy
    /// </summary>
    [DataContract]
    public partial class LogPrivacy : List<Data>
    {
    }
}
