// Written from the callers in this part (the original file is missing): the bases of the
// services, of their synchronized wrappers and of the factories that create them from their
// configuration.
using System;
using System.Collections;
using Ox.Framework.Sys.PRISATROFactoryServices.Interfaces;
using Ox.Framework.Sys.PRISATROFactoryServices.Utils;
using Ox.Framework.Sys.Utils;

namespace Ox.Framework.Sys.PRISATROFactoryServices.Classes
{
    /// <summary>Marks a factory whose services are checked when they are registered.</summary>
    [AttributeUsage(AttributeTargets.Class, AllowMultiple = false, Inherited = false)]
    public sealed class SOACompilationAttribute : PRISATROBaseAttribute
    {
        private readonly bool isSOACompilation;

        public SOACompilationAttribute(bool isSOACompilation)
        {
            this.isSOACompilation = isSOACompilation;
        }

        public bool IsSOACompilation { get { return isSOACompilation; } }
    }

    /// <summary>A service initialized with its context and its configuration.</summary>
    public abstract class PRISATROBaseService<TInfos> : PRISATROObject, IITCService
        where TInfos : class, IITCInfosElement
    {
        private TInfos infosElement;
        private object context;
        private object instanceSyncService;

        public TInfos InfosElement { get { return infosElement; } }

        public object Context { get { return context; } }

        /// <summary>The wrapper that synchronizes this service, when it has one.</summary>
        public object InstanceSyncService { get { return instanceSyncService; } }

        public bool IsSynchronized { get { return instanceSyncService != null; } }

        internal void SetInstanceSyncService(object syncService)
        {
            instanceSyncService = syncService;
        }

        public void Init(object context, IITCInfosElement infosElement)
        {
            DoInit(context, infosElement);
        }

        protected virtual void DoInit(object context, IITCInfosElement infosElement)
        {
            this.context = context;
            this.infosElement = infosElement as TInfos;
        }
    }

    /// <summary>Wraps a service so that it is used by one thread at a time.</summary>
    public abstract class PRISATROBaseSyncService<T, TInfos> : PRISATROBaseService<TInfos>
        where T : IITCService
        where TInfos : class, IITCInfosElement
    {
        private readonly T service;
        private readonly object syncRoot = new object();

        protected PRISATROBaseSyncService(T in_Service)
        {
            if (in_Service == null)
                throw new PRISATROArgNullException("in_Service");
            service = in_Service;
            PRISATROBaseService<TInfos> baseService = in_Service as PRISATROBaseService<TInfos>;
            if (baseService != null)
                baseService.SetInstanceSyncService(this);
        }

        public T Service { get { return service; } }

        public object SyncRoot { get { return syncRoot; } }
    }

    /// <summary>The type of a service and the type that synchronizes it.</summary>
    public sealed class ArgsWrapperService<T> : IITCArgsWrapperService<T>
    {
        private readonly Type typeService;
        private readonly Type typeSyncService;

        public ArgsWrapperService(Type typeService, Type typeSyncService)
        {
            this.typeService = typeService;
            this.typeSyncService = typeSyncService;
        }

        public Type TypeService { get { return typeService; } }

        public Type TypeSyncService { get { return typeSyncService; } }
    }

    /// <summary>
    /// Creates the services described by its configuration, by name. A persistent service is
    /// created once; a service whose class is marked with SyncService is handed out in its
    /// synchronized wrapper.
    /// </summary>
    public abstract class PRISATROBaseFactory<TInfosElement, TService, TInfosService> : PRISATROBaseService<TInfosElement>, IITCFactoryServices
        where TInfosElement : class, IITCInfosElement
        where TService : class, IITCService
        where TInfosService : class, IITCInfosElement
    {
        private sealed class Entry
        {
            public TInfosService Infos;
            public IITCArgsWrapperService<TService> Args;
            public TService Instance;
        }

        private readonly Hashtable entries;

        protected PRISATROBaseFactory()
        {
            entries = new Hashtable();
        }

        protected PRISATROBaseFactory(int capacity, float loadFactor)
        {
            entries = new Hashtable(capacity, loadFactor);
        }

        public int Count { get { return entries.Count; } }

        public bool IsSOACompilation
        {
            get
            {
                SOACompilationAttribute att = StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<SOACompilationAttribute, Type>(GetType(), false);
                return att != null && att.IsSOACompilation;
            }
        }

        /// <summary>Registers a service of the configuration, after checking its class.</summary>
        public void Add(TInfosService in_InfosService)
        {
            if (in_InfosService == null)
                throw new PRISATROArgNullException("in_InfosService");
            Type typeService = TypeUtils.GetTypeCharge(in_InfosService.ClassFullName, true, true);
            DoCheckInterfaceTypeService(typeService, in_InfosService);
            SyncServiceAttribute sync = StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<SyncServiceAttribute, Type>(typeService, false);
            Type typeSync = (sync != null && sync.Synchronization) ? sync.TypeSynchro : null;
            IITCArgsWrapperService<TService> args = new ArgsWrapperService<TService>(typeService, typeSync);
            DoCheckCoherenceSyncService(args, in_InfosService, IsSOACompilation);
            string key = FactoryServicesUtils.GetKey(in_InfosService.Name);
            lock (entries.SyncRoot)
            {
                if (entries.ContainsKey(key))
                    throw new FactoryServicesException("Service already registered: " + in_InfosService.Name);
                entries.Add(key, new Entry { Infos = in_InfosService, Args = args });
            }
        }

        public bool Contains(string name)
        {
            return entries.ContainsKey(FactoryServicesUtils.GetKey(name));
        }

        /// <summary>The service of this name, or null when none is registered.</summary>
        public TService this[string name]
        {
            get
            {
                Entry entry = (Entry)entries[FactoryServicesUtils.GetKey(name)];
                if (entry == null)
                    return null;
                lock (entries.SyncRoot)
                {
                    if (entry.Instance != null)
                        return entry.Instance;
                    TService service = NewInstance(entry);
                    if (entry.Infos.IsPersistant)
                        entry.Instance = service;
                    return service;
                }
            }
        }

        private TService NewInstance(Entry entry)
        {
            TService service = (TService)ClassUtils.NewInstance(entry.Args.TypeService, true);
            service.Init(this, entry.Infos);
            if (entry.Args.TypeSyncService == null)
                return service;
            TService sync = (TService)ClassUtils.NewInstance(entry.Args.TypeSyncService, new object[] { service });
            sync.Init(this, entry.Infos);
            return sync;
        }

        public object NewService(IITCInfosService infosService)
        {
            if (infosService == null)
                throw new PRISATROArgNullException("infosService");
            if (!Contains(infosService.Name))
            {
                TInfosService infos = infosService as TInfosService;
                if (infos == null)
                    throw new ServiceNoFoundException("Service non trouvé : " + infosService.Name);
                Add(infos);
            }
            return this[infosService.Name];
        }

        protected abstract void DoCheckInterfaceTypeService(Type in_TypeService, TInfosService in_InfosService);

        /// <summary>A synchronizing class must itself be a service of the factory.</summary>
        protected virtual void DoCheckCoherenceSyncService(IITCArgsWrapperService<TService> in_ArgsWrapperService, TInfosService in_InfosService, bool in_IsSOACompilation)
        {
            Type typeSync = in_ArgsWrapperService.TypeSyncService;
            if (in_IsSOACompilation && typeSync != null && !typeof(TService).IsAssignableFrom(typeSync))
                throw new InvalideTypeServiceException(STRUtils.Format("{0} : {1} n'est pas du type {2}", in_InfosService.Name, typeSync.FullName, typeof(TService).FullName));
        }
    }

    /// <summary>A factory used by one thread at a time.</summary>
    public abstract class PRISATROBaseSyncFactory<TFactory, TInfosFactory, TService, TInfosService> : PRISATROBaseSyncService<TFactory, TInfosFactory>, IITCFactoryServices
        where TFactory : IITCFactoryServices
        where TInfosFactory : class, IITCInfosElement
        where TService : IITCService
        where TInfosService : IITCInfosElement
    {
        protected PRISATROBaseSyncFactory(TFactory in_Factory)
            : base(in_Factory)
        {
        }

        public object NewService(IITCInfosService infosService)
        {
            lock (SyncRoot)
            {
                return Service.NewService(infosService);
            }
        }
    }

    /// <summary>The synchronized SOA environment.</summary>
    internal sealed class SyncSOAEnvironement : PRISATROBaseSyncFactory<IITCFactoryServices, IITCInfosSOAEnvironnement, IITCFactoryServices, IITCInfosFactoryServices>, IITCRefSyncSOAEnvironnement
    {
        public SyncSOAEnvironement(IITCFactoryServices in_Environnement)
            : base(in_Environnement)
        {
        }

        public object NewSOAService(string in_NameService)
        {
            lock (SyncRoot)
            {
                return ((IITCRefSyncSOAEnvironnement)Service).NewSOAService(in_NameService);
            }
        }
    }
}
