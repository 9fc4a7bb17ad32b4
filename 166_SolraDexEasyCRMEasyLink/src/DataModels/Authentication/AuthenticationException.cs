/*
 * Carries the HTTP status code and response body along with the message; because it derives from
 * InvalidOperationException, existing catches of that type also catch it.
 */
using System;
using System.Net;

namespace SolraDex.EasyCRM.EasyLink.DataModels.Authentication 
{
    public class AuthenticationException : InvalidOperationException
    {
        public HttpStatusCode StatusCode { get; }
        public string Content { get; }

        public AuthenticationException(string message, HttpStatusCode statusCode, string content) : base(message)
        {
            StatusCode = statusCode;
            Content = content;
        }
    }
}
