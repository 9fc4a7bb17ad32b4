// Written from the callers in this part (the original file is missing): the asynchronous
// operation handle, the install marks of the services and the identity change arguments.
using System;
using System.ComponentModel;
using System.Threading;

namespace Ox.Sys.OxComponentModel
{
    /// <summary>An asynchronous operation of the domain (the AsyncOperation it was made from).</summary>
    public sealed class IOxAsyncOperation
    {
        private readonly AsyncOperation operation;

        private IOxAsyncOperation(AsyncOperation operation)
        {
            if (operation == null)
                throw new Ox.Sys.ModelException.OxArgumentNullException("operation");
            this.operation = operation;
        }

        public static implicit operator IOxAsyncOperation(AsyncOperation operation)
        {
            return operation == null ? null : new IOxAsyncOperation(operation);
        }

        public object UserSuppliedState
        {
            get { return operation.UserSuppliedState; }
        }

        public SynchronizationContext SynchronizationContext
        {
            get { return operation.SynchronizationContext; }
        }

        public void Post(SendOrPostCallback d, object arg)
        {
            operation.Post(d, arg);
        }

        public void PostOperationCompleted(SendOrPostCallback d, object arg)
        {
            operation.PostOperationCompleted(d, arg);
        }

        public void OperationCompleted()
        {
            operation.OperationCompleted();
        }
    }

    /// <summary>The entry assembly installs the system services (all of them, or the ones it names).</summary>
    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
    public sealed class OxInstallSysServiceAttribute : OxBaseAttribute
    {
        public bool AllSysServices { get; set; }
    }

    /// <summary>The entry assembly installs the services it names with OxInstallService.</summary>
    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
    public sealed class OxAutoInstallServiceAttribute : OxBaseAttribute
    {
    }

    /// <summary>A service that each application domain of the entry assembly gets.</summary>
    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = true)]
    public sealed class OxInstallServiceAttribute : OxBaseAttribute
    {
        private readonly Type typeOfService;

        public OxInstallServiceAttribute(Type typeOfService)
        {
            if (typeOfService == null)
                throw new Ox.Sys.ModelException.OxArgumentNullException("typeOfService");
            this.typeOfService = typeOfService;
        }

        public Type TypeOfService
        {
            get { return typeOfService; }
        }
    }
}

namespace Ox.Sys.OxSecurity
{
    using Ox.Sys.OxSecurity.OxPrincipal;

    /// <summary>The identity before and after a change.</summary>
    [Serializable]
    public sealed class IdentityChangedArgs : PRISATROMarshalByRefObject, IOxIdentityChangedArgs
    {
        private readonly IWSIdentity oldIdentity;
        private readonly IWSIdentity newIdentity;

        public IdentityChangedArgs(IWSIdentity oldIdentity, IWSIdentity newIdentity)
        {
            this.oldIdentity = oldIdentity;
            this.newIdentity = newIdentity;
        }

        public IWSIdentity OldIdentity
        {
            get { return oldIdentity; }
        }

        public IWSIdentity NewIdentity
        {
            get { return newIdentity; }
        }
    }
}
