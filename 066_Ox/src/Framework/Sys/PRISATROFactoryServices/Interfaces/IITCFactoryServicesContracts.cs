// Written from the callers in this part (the original file is missing): the contracts of the
// SOA environment, its service factories, its services and their configuration.
using System;
using System.Collections.Generic;
using Ox.Framework.Sys.Interfaces;

namespace Ox.Framework.Sys.PRISATROFactoryServices.Interfaces
{
    /// <summary>Configuration of an element: a name and the class that implements it.</summary>
    public interface IITCInfosElement
    {
        string Name { get; }
        string ClassFullName { get; }
        bool IsPersistant { get; }
    }

    /// <summary>Elements of a configuration by key.</summary>
    public interface IITCInfosElementCollection<T> : IEnumerable<T> where T : IITCInfosElement
    {
        T GetElementByKey(string key);
    }

    public interface IITCInfosService : IITCInfosElement
    {
        string NameFactoryServices { get; }
    }

    public interface IITCInfosFactoryServices : IITCInfosElement
    {
    }

    public interface IITCInfosSOAEnvironnement : IITCInfosElement
    {
        IITCInfosElementCollection<IITCInfosFactoryServices> InfosFactories { get; }
        IITCInfosElementCollection<IITCInfosService> InfosServices { get; }
    }

    public interface IITCService : IITCObject
    {
        void Init(object context, IITCInfosElement infosElement);
        bool IsSynchronized { get; }
    }

    public interface IITCFactoryServices : IITCService
    {
        object NewService(IITCInfosService infosService);
    }

    public interface IITCSyncService : IITCService
    {
        IITCFactoryServices Owner { get; }
    }

    public interface IITCRefSyncService : IITCService
    {
        IITCFactoryServices Owner { get; }
    }

    public interface IITCSyncFactoryServices : IITCFactoryServices
    {
    }

    public interface IITCRefSyncFactoryServices : IITCFactoryServices
    {
    }

    public interface IITCRefSyncSOAEnvironnement : IITCFactoryServices
    {
        object NewSOAService(string in_NameService);
    }

    /// <summary>The type of a service and the type that synchronizes it, if any.</summary>
    public interface IITCArgsWrapperService<T>
    {
        Type TypeService { get; }
        Type TypeSyncService { get; }
    }
}
