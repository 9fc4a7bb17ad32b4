/*
 * Exception types that carry the HTTP status of a failed call. BadResponseException builds its
 * message from that status and the inner exception's message.
 */
using System;
using System.Runtime.Serialization;

namespace Duo
{
    [Serializable]
    public class DuoException : Exception
    {
        /// <summary>
        /// Only code inside the class can set this, and the public constructor stores the status
        /// passed in.
        /// </summary>
        public int HttpStatus { get; private set; }

        public DuoException(int http_status, string message, Exception inner) :
            base(message, inner)
        {
            HttpStatus = http_status;
        }

        protected DuoException(SerializationInfo info, StreamingContext ctxt) :
            base(info, ctxt)
        {
        }
    }

    [Serializable]
    public class BadResponseException : DuoException
    {
        public BadResponseException(int http_status,
                                    Exception inner) :
            base(http_status, FormatMessage(http_status, inner), inner)
        {
        }

        protected BadResponseException(SerializationInfo info,
                                       StreamingContext ctxt) :
            base(info, ctxt)
        {
        }

        /// <summary>
        /// For example, status 502 with inner message timeout gives "Got error 'timeout' with HTTP
        /// Status 502". A null inner gives "Got error (null) with HTTP Status 502".
        /// </summary>
        private static string FormatMessage(int http_status, Exception inner)
        {
            var inner_message = "(null)";
            if (inner != null)
            {
                inner_message = $"'{inner.Message}'";
            }

            return $"Got error {inner_message} with HTTP Status {http_status}";
        }
    }
}
