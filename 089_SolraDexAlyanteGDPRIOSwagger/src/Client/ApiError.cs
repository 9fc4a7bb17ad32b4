// Missing generated code (swagger-codegen client), written from its callers (087, 088): the error of a failed API call.
using System;

namespace SolraDex.Alyante.GDPR.IO.Swagger.Client
{
    /// <summary>
    /// API Exception
    /// </summary>
    public class ApiException : Exception
    {
        /// <summary>Gets or sets the error code (HTTP status code)</summary>
        public int ErrorCode { get; set; }

        /// <summary>Gets or sets the error content (body json object)</summary>
        public object ErrorContent { get; private set; }

        public ApiException(int errorCode, string message) : base(message)
        {
            ErrorCode = errorCode;
        }

        public ApiException(int errorCode, string message, object errorContent) : base(message)
        {
            ErrorCode = errorCode;
            ErrorContent = errorContent;
        }
    }
}
