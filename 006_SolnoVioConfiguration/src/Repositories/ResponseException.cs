/*
 * Wraps a failed RestSharp response in an exception so callers can read a message and HTTP status
 * from it. Message prefers the response body, then the transport error message, then a fallback
 * naming the status code.
 */
using System;
using System.Net;
using System.Runtime.Serialization;
using RestSharp;

namespace FenriVia.Configurator.Repositories
{
    [Serializable]
    class ResponseException : Exception
    {
        readonly IRestResponse _response;

        public ResponseException(IRestResponse response)
        {
            // Rejecting null here lets Message and StatusCode read _response without checks.
            if (response == null)
            {
                throw new ArgumentNullException("response");
            }
            _response = response;
        }

        public override string Message
        {
            get
            {
                var value = _response.Content;
                if (!string.IsNullOrEmpty(value))
                {
                    return value;
                }

                value = _response.ErrorMessage;
                if (!string.IsNullOrEmpty(value))
                {
                    return value;
                }

                // When both are empty, for example a 404 with no body, this yields "Errore:
                // NotFound".
                value = $"Errore: {_response.StatusCode}";
                return value;
            }
        }

        public HttpStatusCode StatusCode
        {
            get { return _response.StatusCode; }
        }

        #region [ Serialization ]

        protected ResponseException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }

        #endregion
    }
}
