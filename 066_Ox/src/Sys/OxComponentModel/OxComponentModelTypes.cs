// Written from the callers in this part (the original file is missing): the contracts and
// small types of this namespace that the code uses.

using Ox.Framework.Sys.ComposantModel;
using Ox.Framework.Sys.PRISATROReflection;
using Ox.Sys.JalsaLio.Contracts;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Net;
using System.Reflection;

namespace Ox.Sys.OxComponentModel
{
    public interface IMelneLinIdentityEvents
    {
    }

    public interface IOxAppDomainComponent
    {
        IOxIdentityAppDomain IdentityContext { get; }
        void Initialization(IOxIdentityAppDomain identity);
        void Finalization(IOxIdentityAppDomain identity);
    }

    public interface IOxAppDomainErrorArgs
    {
        IOxAppDomainErrorArgs Copy();
        bool IsTerminating { get; }
        IResult Result { get; }
        bool IsError { get; }
        bool UnhandledException { get; }
    }

    public interface IOxAppDomainHandler
    {
        void Initialize( object sender );
        void Finalize(object sender);
    }

    public interface IOxAppDomainHandlerList
    {
    }

    public interface IOxAsyncOperationManager
    {
        AsyncOperation CreateOperation(object userSuppliedState);
    }

    public interface IOxBackgroundWorker : IITCBackgroundWorker
    {
    }

    public interface IOxControlerAssembliesDependent
    {
    }

    public interface IOxEventHandler
    {
    }

    public interface IOxIdentityMessage
    {
        Type TypeOfMessage { get; }
        string Id { get; }
    }

    public interface IOxLoader : IOxAppDomainComponent, IITCIdInstance<IOxIdentityAppDomain, IOxLoader>
    {
    }

    public interface IOxMessage
    {
    }

    public interface IOxMessage<T> : IOxMessage
    {
        bool HasValue { get; }
        string Id { get; }
        T Value { get; }
        Type TypeOfMessage { get; }
    }

    public interface IOxProxyServiceProvider
    {
        IOxServiceProvider GetServiceProvider();
    }

    public interface IOxServiceProvider
    {
        bool Contains(Type serviceType);
        object GetService(Type serviceType);
        object GetService(Type serviceType, IOxIdentityAppDomain identityAppDomain);
    }

    public interface IOxThreadExceptionEventArgs
    {
    }

    public interface _IOxAddOnInformation
    {
        string Description { get; }
        string Text { get; }
        string ToolTip { get; }
    }

    public interface _IOxAsyncOperationArgs
    {
        void DoEvent();
    }

    public interface _IOxIdentityAppDomain : IOxIdentityAppDomain, IOxProxyServiceProvider
    {
        int Position { get; }
        IOxIdentityAppDomain Root { get; }
    }

    public interface _IOxMessage
    {
        object GetValueOrDefault();
        bool HasValue { get; }
    }

    public interface _IOxUntypedMessage
    {
    }
}
