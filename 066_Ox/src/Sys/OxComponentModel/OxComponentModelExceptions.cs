// Written from the callers in this part (the original file is missing): the errors of the application-domain framework.
using System;
using System.Runtime.Serialization;

namespace Ox.Sys.OxComponentModel
{
    [Serializable]
    public class OxReadOnlyPropertyException : Ox.Sys.ModelException.OxTechnicalException
    {
        public OxReadOnlyPropertyException()
        {
        }

        public OxReadOnlyPropertyException(string message)
            : base(message)
        {
        }

        public OxReadOnlyPropertyException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected OxReadOnlyPropertyException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class LoaderException : Ox.Sys.ModelException.OxTechnicalException
    {
        public LoaderException()
        {
        }

        public LoaderException(string message)
            : base(message)
        {
        }

        public LoaderException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected LoaderException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class LoaderFinalizationException : LoaderException
    {
        public LoaderFinalizationException()
        {
        }

        public LoaderFinalizationException(string message)
            : base(message)
        {
        }

        public LoaderFinalizationException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected LoaderFinalizationException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class NotUserMessageTypeException : Ox.Sys.ModelException.OxTechnicalException
    {
        public NotUserMessageTypeException()
        {
        }

        public NotUserMessageTypeException(string message)
            : base(message)
        {
        }

        public NotUserMessageTypeException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected NotUserMessageTypeException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class InvalideTypeMessageException : Ox.Sys.ModelException.OxTechnicalException
    {
        public InvalideTypeMessageException()
        {
        }

        public InvalideTypeMessageException(string message)
            : base(message)
        {
        }

        public InvalideTypeMessageException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected InvalideTypeMessageException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class OxOverrideMethodAppDomainHandlerException : Ox.Sys.ModelException.OxTechnicalException
    {
        public OxOverrideMethodAppDomainHandlerException()
        {
        }

        public OxOverrideMethodAppDomainHandlerException(string message)
            : base(message)
        {
        }

        public OxOverrideMethodAppDomainHandlerException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected OxOverrideMethodAppDomainHandlerException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class OxNotImplementedException : Ox.Sys.ModelException.OxTechnicalException
    {
        public OxNotImplementedException()
        {
        }

        public OxNotImplementedException(string message)
            : base(message)
        {
        }

        public OxNotImplementedException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected OxNotImplementedException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class UnauthorizedRegistrationMessageException : Ox.Sys.ModelException.OxTechnicalException
    {
        public UnauthorizedRegistrationMessageException()
        {
        }

        public UnauthorizedRegistrationMessageException(string message)
            : base(message)
        {
        }

        public UnauthorizedRegistrationMessageException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected UnauthorizedRegistrationMessageException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class NotStartedRegisterMessageException : Ox.Sys.ModelException.OxTechnicalException
    {
        public NotStartedRegisterMessageException()
        {
        }

        public NotStartedRegisterMessageException(string message)
            : base(message)
        {
        }

        public NotStartedRegisterMessageException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected NotStartedRegisterMessageException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class LoadUsingAssemblyMessageTypeException : Ox.Sys.ModelException.OxTechnicalException
    {
        public LoadUsingAssemblyMessageTypeException()
        {
        }

        public LoadUsingAssemblyMessageTypeException(string message)
            : base(message)
        {
        }

        public LoadUsingAssemblyMessageTypeException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected LoadUsingAssemblyMessageTypeException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class DispatchMessageException : Ox.Sys.ModelException.OxTechnicalException
    {
        public DispatchMessageException()
        {
        }

        public DispatchMessageException(string message)
            : base(message)
        {
        }

        public DispatchMessageException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected DispatchMessageException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class OxAlreadyRegisteredServiceTypeException : Ox.Sys.ModelException.OxTechnicalException
    {
        public OxAlreadyRegisteredServiceTypeException()
        {
        }

        public OxAlreadyRegisteredServiceTypeException(string message)
            : base(message)
        {
        }

        public OxAlreadyRegisteredServiceTypeException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected OxAlreadyRegisteredServiceTypeException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class OxNotFoundServiceTypeException : Ox.Sys.ModelException.OxTechnicalException
    {
        public OxNotFoundServiceTypeException()
        {
        }

        public OxNotFoundServiceTypeException(string message)
            : base(message)
        {
        }

        public OxNotFoundServiceTypeException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected OxNotFoundServiceTypeException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class LoadPlugInException : Ox.Sys.ModelException.OxTechnicalException
    {
        public LoadPlugInException()
        {
        }

        public LoadPlugInException(string message)
            : base(message)
        {
        }

        public LoadPlugInException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected LoadPlugInException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class NotFoundLoadPlugInException : LoadPlugInException
    {
        public NotFoundLoadPlugInException()
        {
        }

        public NotFoundLoadPlugInException(string message)
            : base(message)
        {
        }

        public NotFoundLoadPlugInException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected NotFoundLoadPlugInException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class CreateInstanceException : Ox.Sys.ModelException.OxTechnicalException
    {
        public CreateInstanceException()
        {
        }

        public CreateInstanceException(string message)
            : base(message)
        {
        }

        public CreateInstanceException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected CreateInstanceException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class NotFoundPlugInException : Ox.Sys.ModelException.OxTechnicalException
    {
        public NotFoundPlugInException()
        {
        }

        public NotFoundPlugInException(string message)
            : base(message)
        {
        }

        public NotFoundPlugInException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected NotFoundPlugInException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class DuplicatePlugInInstanceException : Ox.Sys.ModelException.OxTechnicalException
    {
        public DuplicatePlugInInstanceException()
        {
        }

        public DuplicatePlugInInstanceException(string message)
            : base(message)
        {
        }

        public DuplicatePlugInInstanceException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected DuplicatePlugInInstanceException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class OxFileNotFoundExceptionException : Ox.Sys.ModelException.OxTechnicalException
    {
        public OxFileNotFoundExceptionException()
        {
        }

        public OxFileNotFoundExceptionException(string message)
            : base(message)
        {
        }

        public OxFileNotFoundExceptionException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected OxFileNotFoundExceptionException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class UnauthorizedRegisterAppDomainHandlerSecurityException : Ox.Sys.ModelException.OxSecurityException
    {
        public UnauthorizedRegisterAppDomainHandlerSecurityException()
        {
        }

        public UnauthorizedRegisterAppDomainHandlerSecurityException(string message)
            : base(message)
        {
        }

        public UnauthorizedRegisterAppDomainHandlerSecurityException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected UnauthorizedRegisterAppDomainHandlerSecurityException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class DuplicateAppDomainHandlerException : Ox.Sys.ModelException.OxTechnicalException
    {
        public DuplicateAppDomainHandlerException()
        {
        }

        public DuplicateAppDomainHandlerException(string message)
            : base(message)
        {
        }

        public DuplicateAppDomainHandlerException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected DuplicateAppDomainHandlerException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class AppDomainHandlerRegisterException : Ox.Sys.ModelException.OxTechnicalException
    {
        public AppDomainHandlerRegisterException()
        {
        }

        public AppDomainHandlerRegisterException(string message)
            : base(message)
        {
        }

        public AppDomainHandlerRegisterException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected AppDomainHandlerRegisterException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class CriticalErrorAppDomainContextException : Ox.Sys.ModelException.OxTechnicalException
    {
        public CriticalErrorAppDomainContextException()
        {
        }

        public CriticalErrorAppDomainContextException(string message)
            : base(message)
        {
        }

        public CriticalErrorAppDomainContextException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected CriticalErrorAppDomainContextException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }
}
