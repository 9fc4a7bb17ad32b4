// Written from the callers in this part (the original file is missing): the contracts and
// small types of this namespace that the code uses.

using Ox.Framework.Sys;
using Ox.Framework.Sys.PRISATROReflection;
using Ox.Framework.Sys.RegisterClasse.Classes;
using Ox.Sys.OxComponentModel;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Net;
using System.Reflection;

namespace Ox.Sys
{
    public interface IOxAppDomainContext : IOxProxyServiceProvider
    {
        object Context { get; }
        IOxIdentityAppDomain IdentityAppDomain { get; }
        Assembly GetEntryAssembly();
        event OxAppDomainErrorHandler OnError;
        event EventHandler Initialization;
        event EventHandler Finalization;
    }

    public interface IOxIdentityAppDomain
    {
        string FriendlyName { get; }
        IOxIdentityAppDomain Owner { get; }
        bool IsEntryAppDomain { get; }
        IOxIdentityAppDomain Root { get; }
        AssemblyName EntryAssemblyName { get; }
    }

    public interface IOxProxyServiceType : IITCIdInstance<IOxInfosServiceComponent, IOxProxyServiceType>
    {
        object GetService();
        IOxIdentityAppDomain IdentityAppDomain { get; }
        IOxProxyServiceType Copy();
    }

    public interface IOxSetServiceProvider
    {
        void RemoveService(Type typeOfService, IOxIdentityAppDomain identityAppDomain);
        void SetService(object service, IOxIdentityAppDomain identityAppDomain);
    }

    public interface IOxSysServiceContext : IDisposable
    {
        IOxAppDomainContext AppDomainContext { get; }
        IOxIdentityAppDomain AppDomainIdentity { get; }
        Object Context { get; }
    }

    public interface _IOxCahedServicesType
    {
        void AddProxyServiceType(IOxProxyServiceType proxyService);
        void RemoveProxyServiceType(IOxProxyServiceType proxyService);
        IOxProxyServiceType GetProxyServiceType(Type typeOfService);
        bool Contains(Type serviceType);
    }

    public interface _IOxHighTrustServiceProvider
    {
        Boolean Contains( Type serviceType, IOxIdentityAppDomain identityAppDomain);
        IOxProxyServiceType GetProxy(Type typeOfService);
        void RemoveService( IOxProxyServiceType proxyService );
        void SetService( IOxProxyServiceType proxyService );
    }

    public interface _IOxHighTrustServiceProviderProxy
    {
        _IOxHighTrustServiceProvider HighTrustServiceProvider { get; }
    }

    public interface _IOxSysServiceProxy
    {
    }
}
