/*
 * Holds small JSON-shaped types for the authentication exchange and an Error type that turns a
 * failed REST response into an Exception. The auth types are a nonce, a token pair with its type,
 * an auth payload and a correlation/request id pair. Error.GetExeption reads the response body
 * first. If the body has any text, that text is deserialized as an Error and flattened by
 * GetCompleteErrorMessage into one message. Only when the body is empty does it fall back to the
 * transport-level exception or error message that RestSharp recorded.
 */
using System;
using BELRAVEX.Serialization;
using RestSharp;
using System.Collections.Generic;
using ICSharpCode.SharpZipLib.GZip;
using System.Text;
using System.IO;
using Newtonsoft.Json.Linq;

/// <summary>
/// Authnonce object
/// </summary>
public class NonceObject
{
    public string nonce { get; set; }
}
/// <summary>
/// Authtoken object
/// </summary>
public class TokenObject
{
    public string refreshToken { get; set; }
    public string accessToken { get; set; }
    public string tokenType { get; set; }
}
/// <summary>
/// Auth object
/// </summary>
public class AuthObject
{
    public string id { get; set; }
    public string securityToken { get; set; }
    public string appName { get; set; }
    public string albenixId { get; set; }
}
/// <summary>
/// Request identifier
/// </summary>
public class ReqObject
{
    public string idCorrelation { get; set; }
    public string idRequest { get; set; }
}

namespace BELRAVEX
{
    /// <summary>
    /// Error type
    /// </summary>
    internal class Error
    {
        public string code = null;
        public string message = null;
        public string timestamp = null;
        public List<SubError> subErrors = null;

        internal static Error FromJson(string json)
        {
            ISerializer<Error> serializer = SerializerFactory<Error>.Create(SerializerType.Json);
            return serializer.Deserialize(json);
        }

        /// <summary>
        /// Create information about error
        /// </summary>
        /// <returns></returns>
        public string GetCompleteErrorMessage()
        {
            StringBuilder stringBuilder = new StringBuilder();

            // The first line is always the top-level code and message; for example code "E1" with
            // message "bad input" gives "E1 - bad input", and a null part joins as empty text.
            stringBuilder.AppendLine(code + " - " + message);

            // A null subErrors list leaves only the header line; each sub-error adds one line of
            // field, rejected value and message.
            if (subErrors != null)
            {
                foreach (SubError subError in subErrors)
                {
                    stringBuilder.AppendLine(subError.field + " - " + subError.rejectedValue + " - " + subError.message);
                }
            }

            return stringBuilder.ToString();
        }

        /// <summary>
        /// Create exeption object
        /// </summary>
        /// <param name="response"></param>
        /// <returns></returns>
        internal static Exception GetExeption(IRestResponse response)
        {
            // This stays null, and is returned as null, when the body is empty and RestSharp set
            // neither ErrorException nor ErrorMessage.
            Exception ex = null;

            // A non-empty body takes priority, so the server's error payload is reported even if
            // RestSharp also set ErrorException.
            if (!string.IsNullOrEmpty(response.Content))
            {
                //error wiht json
                Error error = Error.FromJson(response.Content);

                ex = new Exception(error.GetCompleteErrorMessage());
            }
            else
            {
                if (response.ErrorException != null)
                {
                    ex = response.ErrorException;
                }
                else if (response.ErrorMessage != null)
                {
                    ex = new Exception(response.ErrorMessage);
                }
            }

            return ex;
        }

        /// <summary>
        /// SubError type
        /// </summary>
        public class SubError
        {
            public string field = null;
            public string rejectedValue = null;
            public string message = null;
        }
    }
}
