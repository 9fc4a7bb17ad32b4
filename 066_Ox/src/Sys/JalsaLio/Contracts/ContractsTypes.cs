// Written from the callers in this part (the original file is missing): the contracts and
// small types of this namespace that the code uses.

using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.Entity.Services;
using Ox.Sys.OxComponentModel;
using Ox.Sys.OxSecurity;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Net;
using System.Reflection;

namespace Ox.Sys.JalsaLio.Contracts
{
    public interface IAccountIdentityProperties
    {
        IOxAccessRights AccessRights { get; }
        IAccountSetting Setting { get; }
    }

    public interface IDataResult<T> : IResult
    {
        T Data { get; }
    }

    public interface IMelneLinVirtualMethodInfos : IOxIdMethodInfo, _IMelneLinInfo
    {
    }

    public interface IMessageTypeInfo
    {
        IOxIdentityMessage Identity { get; }
        IResult DispatchMessage(object data);
        bool DispatcherDefined { get; }
        bool IsUntypedMessage { get; }
        bool NullSupported { get; }
        Type UnderlyingMessageType { get; }
    }

    public interface IOxAccessRights : IDisposable
    {
        IMelneLinDefinition[] WServices { get; }
    }

    public interface IOxAccountModules : IITCMethodList<IOxModuleInfo>, IDisposable
    {
        IOxModuleInfo[] Modules { get; }
        void Clear(bool disposeAll);
    }

    public interface IOxCachedAuthorization
    {
        void AddAccess(IMelneLinMethodInfos wsMethod, IWSIdentity identity, bool authorized);
        bool Contains(IMelneLinMethodInfos wsMethod, IWSIdentity identity);
        bool GetAccess(IMelneLinMethodInfos wsMethod, IWSIdentity identity);
    }

    public interface IOxEntityFactory
    {
    }

    public interface IOxGetData
    {
    }

    public interface IOxHandlerMessage
    {
        IResult Dispatch(object message);
    }

    public interface IOxIdMethodInfo
    {
        IMelneLinMethodInfos WSMethodInfos { get; }
        int Identifier { get; }
        int OxGroupId { get; }
        int OxId { get; }
        String OxIdentifier { get; }
    }

    public interface IOxProxyDispatchMessage
    {
    }

    /// <summary>A service of the framework; it is served like the application services.</summary>
    public interface IOxService : IApplicationService
    {
    }

    public interface ISummaryResultList<T>
    {
    }
}
