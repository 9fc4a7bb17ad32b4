// Written from the callers in this part (the original file is missing): errors of the model.
using System;
using System.Runtime.Serialization;

namespace Ox.Sys.ModelException
{
    [Serializable]
    public class OxSecurityException : OxTechnicalException
    {
        public OxSecurityException()
        {
        }

        public OxSecurityException(string message)
            : base(message)
        {
        }

        public OxSecurityException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected OxSecurityException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class OxSecurityServiceTypeException : OxSecurityException
    {
        public OxSecurityServiceTypeException()
        {
        }

        public OxSecurityServiceTypeException(string message)
            : base(message)
        {
        }

        public OxSecurityServiceTypeException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected OxSecurityServiceTypeException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class OxOverrideTypeException : OxTechnicalException
    {
        public OxOverrideTypeException()
        {
        }

        public OxOverrideTypeException(string message)
            : base(message)
        {
        }

        public OxOverrideTypeException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected OxOverrideTypeException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class OxInvalidCastException : OxTechnicalException
    {
        public OxInvalidCastException()
        {
        }

        public OxInvalidCastException(string message)
            : base(message)
        {
        }

        public OxInvalidCastException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected OxInvalidCastException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class OxCurrencyNotSupportedException : OxTechnicalException
    {
        public OxCurrencyNotSupportedException()
        {
        }

        public OxCurrencyNotSupportedException(string message)
            : base(message)
        {
        }

        public OxCurrencyNotSupportedException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected OxCurrencyNotSupportedException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class OxRemoteServiceUnauthorizedException : OxSecurityException
    {
        public OxRemoteServiceUnauthorizedException()
        {
        }

        public OxRemoteServiceUnauthorizedException(string message)
            : base(message)
        {
        }

        public OxRemoteServiceUnauthorizedException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected OxRemoteServiceUnauthorizedException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class OxNotRemoteServiceUnauthorizedException : OxSecurityException
    {
        public OxNotRemoteServiceUnauthorizedException()
        {
        }

        public OxNotRemoteServiceUnauthorizedException(string message)
            : base(message)
        {
        }

        public OxNotRemoteServiceUnauthorizedException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected OxNotRemoteServiceUnauthorizedException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class OxNotServiceComponentException : OxTechnicalException
    {
        public OxNotServiceComponentException()
        {
        }

        public OxNotServiceComponentException(string message)
            : base(message)
        {
        }

        public OxNotServiceComponentException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected OxNotServiceComponentException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }
}
