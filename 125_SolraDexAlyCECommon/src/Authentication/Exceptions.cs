/*
 * Declares three exception families, for authentication, license and version failures. Each is a
 * public type deriving from Exception with an internal subclass whose name adds Check, so code
 * outside the assembly can catch the public type while the narrower type is visible only inside
 * the assembly. Each of the six provides the parameterless, message, message-with-inner and
 * serialization constructors, and every constructor passes its arguments straight to the base.
 */
using System;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Common.Authentication
{
    /// <summary>
    /// Catching this type also catches InvalidAuthCheckException, which derives from it.
    /// </summary>
    [Serializable()]
    public class InvalidAuthException : Exception
    {
        public InvalidAuthException()
            : base()
        {
        }

        public InvalidAuthException(string message)
            : base(message)
        {
        }

        public InvalidAuthException(string message, Exception innerException)
            : base(message, innerException)
        {
        }

        /// <summary>
        /// Used when the exception is deserialized; the type adds no fields, so only the base state
        /// is restored.
        /// </summary>
        protected InvalidAuthException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    /// <summary>
    /// Internal refinement of InvalidAuthException; code outside the assembly sees it only as its
    /// base type.
    /// </summary>
    [Serializable()]
    internal class InvalidAuthCheckException : InvalidAuthException
    {
        public InvalidAuthCheckException()
            : base()
        {
        }

        public InvalidAuthCheckException(string message)
            : base(message)
        {
        }

        public InvalidAuthCheckException(string message, Exception innerException)
            : base(message, innerException)
        {
        }

        protected InvalidAuthCheckException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    /// <summary>
    /// Base of InvalidLicenseCheckException, so a handler for this type covers both.
    /// </summary>
    [Serializable()]
    public class InvalidLicenseException : Exception
    {
        public InvalidLicenseException()
            : base()
        {
        }

        public InvalidLicenseException(string message)
            : base(message)
        {
        }

        public InvalidLicenseException(string message, Exception innerException)
            : base(message, innerException)
        {
        }

        protected InvalidLicenseException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    /// <summary>
    /// Internal subtype of InvalidLicenseException with no members beyond the forwarding
    /// constructors.
    /// </summary>
    internal class InvalidLicenseCheckException : InvalidLicenseException
    {
        public InvalidLicenseCheckException()
            : base()
        {
        }

        public InvalidLicenseCheckException(string message)
            : base(message)
        {
        }

        public InvalidLicenseCheckException(string message, Exception innerException)
            : base(message, innerException)
        {
        }

        protected InvalidLicenseCheckException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    /// <summary>
    /// Base of InvalidVersionCheckException; like the other public types, it adds no state to
    /// Exception.
    /// </summary>
    [Serializable()]
    public class InvalidVersionException : Exception
    {
        public InvalidVersionException()
            : base()
        {
        }

        public InvalidVersionException(string message)
            : base(message)
        {
        }

        public InvalidVersionException(string message, Exception innerException)
            : base(message, innerException)
        {
        }

        protected InvalidVersionException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    /// <summary>
    /// Internal subtype of InvalidVersionException; catching the public base handles either one.
    /// </summary>
    internal class InvalidVersionCheckException : InvalidVersionException
    {
        public InvalidVersionCheckException()
            : base()
        {
        }

        public InvalidVersionCheckException(string message)
            : base(message)
        {
        }

        public InvalidVersionCheckException(string message, Exception innerException)
            : base(message, innerException)
        {
        }

        protected InvalidVersionCheckException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }
}
