// Written from the callers in this part (the original file is missing): the contracts and
// small types of this namespace that the code uses.

using Ox.CommonApplicationServices;
using Ox.Framework.Sys.PRISATROFactoryServices.Classes;
using Ox.InternalConstants.WebServices;
using Ox.Sys.OxComponentModel.OxPlugIn;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Net;
using System.Reflection;

namespace Ox.Sys.OxComponentModel.SysServices
{
    public interface ILogErrorAppDomainService
    {
        void Save(IOxIdentityAppDomain identity, IOxAppDomainErrorArgs args);
        void Save(IOxIdentityAppDomain identity, UnhandledExceptionEventArgs e);
        void Save(IOxIdentityAppDomain identity, string log);
    }

    public interface IOxRemoteRegistrationService
    {
    }

    public interface IOxSysService
    {
    }

    public interface IOxSysServiceProxy<T1, T2>
    {
    }

    public interface IPluginsHostAddingService
    {
        void Add(string name, OxPlugIn.IPluginService serviceCrud);
    }

    public interface IProxyLogErrorAppDomainService : IOxSysService, ILogErrorAppDomainService
    {
    }

    public interface _IOxRemoteRegistrationService : IOxSysService
    {
        void RegistryProxyServiceType(IOxProxyServiceType proxyService);
        void UnRegistryProxyServiceType(IOxProxyServiceType proxyService);
        bool Contains(IOxProxyServiceType proxyService);
    }
}
