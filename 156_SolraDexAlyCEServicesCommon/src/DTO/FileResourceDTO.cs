/*
 * Carries a file's bytes together with its HTTP-style metadata (content type, length, entity tag
 * and last-modified text) as a data contract with an empty XML namespace; the nested constants
 * name those same five members as strings.
 */
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Services.Common.DTO
{
    [DataContract(Namespace = "")]
    public class FileResourceDTO : BaseDTO
    {
        /// <summary>
        /// The value of each constant is the name of the property it is listed with.
        /// </summary>
        public static class Informations
        {
            public const string Content = "Content";
            public const string ContentType = "ContentType";
            public const string ContentLength = "ContentLength";
            public const string ETag = "ETag";
            public const string LastModified = "LastModified";
        }

        [DataMember]
        public byte[] Content { get; set; }

        [DataMember]
        public string ContentType { get; set; }

        [DataMember]
        public long ContentLength { get; set; }

        [DataMember]
        public string ETag { get; set; }

        [DataMember]
        public string LastModified { get; set; }
    }
}
