// Written from the callers in this part (the original file is missing): the errors of the framework.
using System;
using System.Runtime.Serialization;

namespace Ox.Framework.Sys
{
    [Serializable]
    public class ClassUtilsException : PRISATROException
    {
        public ClassUtilsException()
        {
        }

        public ClassUtilsException(string message)
            : base(message)
        {
        }

        public ClassUtilsException(string message, Exception inner)
            : base(message, inner)
        {
        }

        public ClassUtilsException(string source, string message)
            : base(source + " : " + message)
        {
        }

        public ClassUtilsException(string source, string message, Exception inner)
            : base(source + " : " + message, inner)
        {
        }

        protected ClassUtilsException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class PRISATROInfosPlugInException : PRISATROException
    {
        public PRISATROInfosPlugInException()
        {
        }

        public PRISATROInfosPlugInException(string message)
            : base(message)
        {
        }

        public PRISATROInfosPlugInException(string message, Exception inner)
            : base(message, inner)
        {
        }

        public PRISATROInfosPlugInException(string source, string message)
            : base(source + " : " + message)
        {
        }

        public PRISATROInfosPlugInException(string source, string message, Exception inner)
            : base(source + " : " + message, inner)
        {
        }

        protected PRISATROInfosPlugInException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class AbstractFactoryAttributeException : PRISATROException
    {
        public AbstractFactoryAttributeException()
        {
        }

        public AbstractFactoryAttributeException(string message)
            : base(message)
        {
        }

        public AbstractFactoryAttributeException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected AbstractFactoryAttributeException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class AlreadyInitializedRegisterClassException : PRISATROException
    {
        public AlreadyInitializedRegisterClassException()
        {
        }

        public AlreadyInitializedRegisterClassException(string message)
            : base(message)
        {
        }

        public AlreadyInitializedRegisterClassException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected AlreadyInitializedRegisterClassException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class UninitializedRegisterClassException : PRISATROException
    {
        public UninitializedRegisterClassException()
        {
        }

        public UninitializedRegisterClassException(string message)
            : base(message)
        {
        }

        public UninitializedRegisterClassException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected UninitializedRegisterClassException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class DuplicateLockInstanceException : PRISATROException
    {
        public DuplicateLockInstanceException()
        {
        }

        public DuplicateLockInstanceException(string message)
            : base(message)
        {
        }

        public DuplicateLockInstanceException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected DuplicateLockInstanceException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class NoLockInstanceException : PRISATROException
    {
        public NoLockInstanceException()
        {
        }

        public NoLockInstanceException(string message)
            : base(message)
        {
        }

        public NoLockInstanceException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected NoLockInstanceException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class UnauthorizedLockException : PRISATROException
    {
        public UnauthorizedLockException()
        {
        }

        public UnauthorizedLockException(string message)
            : base(message)
        {
        }

        public UnauthorizedLockException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected UnauthorizedLockException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class FactoryServicesException : PRISATROException
    {
        public FactoryServicesException()
        {
        }

        public FactoryServicesException(string message)
            : base(message)
        {
        }

        public FactoryServicesException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected FactoryServicesException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class FactoryServicesNoFoundException : FactoryServicesException
    {
        public FactoryServicesNoFoundException()
        {
        }

        public FactoryServicesNoFoundException(string message)
            : base(message)
        {
        }

        public FactoryServicesNoFoundException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected FactoryServicesNoFoundException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class ServiceNoFoundException : FactoryServicesException
    {
        public ServiceNoFoundException()
        {
        }

        public ServiceNoFoundException(string message)
            : base(message)
        {
        }

        public ServiceNoFoundException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected ServiceNoFoundException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class InvalideTypeServiceException : FactoryServicesException
    {
        public InvalideTypeServiceException()
        {
        }

        public InvalideTypeServiceException(string message)
            : base(message)
        {
        }

        public InvalideTypeServiceException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected InvalideTypeServiceException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class SOAEnvirronementException : FactoryServicesException
    {
        public SOAEnvirronementException()
        {
        }

        public SOAEnvirronementException(string message)
            : base(message)
        {
        }

        public SOAEnvirronementException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected SOAEnvirronementException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class TypeSyncServiceANullException : FactoryServicesException
    {
        public TypeSyncServiceANullException()
        {
        }

        public TypeSyncServiceANullException(string message)
            : base(message)
        {
        }

        public TypeSyncServiceANullException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected TypeSyncServiceANullException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class TypeSyncServiceNonTrouveException : FactoryServicesException
    {
        public TypeSyncServiceNonTrouveException()
        {
        }

        public TypeSyncServiceNonTrouveException(string message)
            : base(message)
        {
        }

        public TypeSyncServiceNonTrouveException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected TypeSyncServiceNonTrouveException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class InvalidTypeInfosClassException : PRISATROException
    {
        public InvalidTypeInfosClassException()
        {
        }

        public InvalidTypeInfosClassException(string message)
            : base(message)
        {
        }

        public InvalidTypeInfosClassException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected InvalidTypeInfosClassException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class NotClassIsInfosClassException : PRISATROException
    {
        public NotClassIsInfosClassException()
        {
        }

        public NotClassIsInfosClassException(string message)
            : base(message)
        {
        }

        public NotClassIsInfosClassException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected NotClassIsInfosClassException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class NoRegistryInfosClassException : PRISATROException
    {
        public NoRegistryInfosClassException()
        {
        }

        public NoRegistryInfosClassException(string message)
            : base(message)
        {
        }

        public NoRegistryInfosClassException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected NoRegistryInfosClassException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class UnauthorizedRegisterTypeException : PRISATROException
    {
        public UnauthorizedRegisterTypeException()
        {
        }

        public UnauthorizedRegisterTypeException(string message)
            : base(message)
        {
        }

        public UnauthorizedRegisterTypeException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected UnauthorizedRegisterTypeException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class InvalideTypeOfManufacturedInstanceException : PRISATROException
    {
        public InvalideTypeOfManufacturedInstanceException()
        {
        }

        public InvalideTypeOfManufacturedInstanceException(string message)
            : base(message)
        {
        }

        public InvalideTypeOfManufacturedInstanceException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected InvalideTypeOfManufacturedInstanceException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class NullTypeOfManufacturedInstanceException : PRISATROException
    {
        public NullTypeOfManufacturedInstanceException()
        {
        }

        public NullTypeOfManufacturedInstanceException(string message)
            : base(message)
        {
        }

        public NullTypeOfManufacturedInstanceException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected NullTypeOfManufacturedInstanceException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class PRISATROSetIdentifInstanceException : PRISATROException
    {
        public PRISATROSetIdentifInstanceException()
        {
        }

        public PRISATROSetIdentifInstanceException(string message)
            : base(message)
        {
        }

        public PRISATROSetIdentifInstanceException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected PRISATROSetIdentifInstanceException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }

    [Serializable]
    public class PRISATROUnicInstanceInfoException : PRISATROException
    {
        public PRISATROUnicInstanceInfoException()
        {
        }

        public PRISATROUnicInstanceInfoException(string message)
            : base(message)
        {
        }

        public PRISATROUnicInstanceInfoException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected PRISATROUnicInstanceInfoException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }
}
