/*
 * Keeps the catalogue of plug-in descriptions found in the entry assembly, tracks the live plug-in
 * instances, and builds the command tree and menu groups for them. DoRun fills and sorts the
 * catalogue, subscribes to each description's new-instance event and creates the plug-ins that
 * LoadPlugIn selects. That event handler adds an instance to the synchronized _Instances list, and
 * each instance's finalisation event removes it again. Create and free calls first check the
 * caller's identity, that the loader is running, and whether an instance already exists. DoStop
 * finalizes every live instance and then forces a collection.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using Ox.Sys.OxComponentModel.OxPlugIn;
using System.Reflection;
using System.Xml.Schema;
using System.Xml.Serialization;
using System.Xml.XPath;
using Ox.Sys.OxSecurity.OxPrincipal;
using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.PRISATROCollection;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
using Ox.Framework.Sys.ComposantModel;
using Ox.Framework.Sys.Arguments;
using Ox.Framework.Sys.Config;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    public abstract class AbstractPlugInLoader : AbstractLoader, IOxPlugInLoader
    {
        /// <summary>
        /// Plug-in descriptions. DoRun assigns this field and ExpliciteDispose releases it, and
        /// Plugins reports null while it is unassigned.
        /// </summary>
        private PRISATROList<IOxPlugInInfo> plugins;
         
        protected AbstractPlugInLoader()
            : base()
        {
            _Instances = new PRISATROList<IOxPlugIn>();
            // The list is replaced by a wrapper built around SyncRoot, the object that
            // FreeInstance and FreeAll lock on. This is why IsSynchronized is sealed to true.
            _Instances = PRISATROSyncListHelper.SyncPRISATROList(SyncRoot, _Instances);
        }

        protected AbstractPlugInLoader(IOxIdentityAppDomain uid)
            : this()
        {
            SetId(uid);
        }

        #region CheckMode

        /// <summary>
        /// Selects what CheckMode demands of the live instance list before an operation. Creating
        /// needs the instance to be absent, freeing needs it to be present, and None skips the
        /// test.
        /// </summary>
        protected enum InstanceCheckMode : int
        {
            ErrorIfExist,
            ErrorIfNotExist,
            None
        }

        /// <summary>
        /// The instance is either a plug-in or a boxed Guid from CheckIdInstance, and both go
        /// through the list's Contains. A value outside the three named members, such as
        /// (InstanceCheckMode)7, reaches the default branch and raises a technical exception
        /// carrying "7".
        /// </summary>
        protected virtual void CheckMode(object instance, InstanceCheckMode checkMode)
        {
            switch (checkMode)
            {
                case InstanceCheckMode.ErrorIfExist:
                    if (PlugInInstances.Contains(instance))
                    {
                        throw new DuplicatePlugInInstanceException(instance.ToString());
                    }
                    break;
                case InstanceCheckMode.ErrorIfNotExist:
                    if (!PlugInInstances.Contains(instance))
                    {
                        throw new NotFoundPlugInException(instance.ToString());
                    }
                    break;
                case InstanceCheckMode.None:
                    break;
                default:
                    throw new Ox.Sys.ModelException.OxTechnicalException((checkMode as object).ToString());
            }
        }

        #endregion

        #region Check

        /// <summary>
        /// Shared guard for operations on a given plug-in object. It checks identity first, then
        /// the running state, then null, and only then the existence rule, so a stopped loader
        /// reports "Not running" even for a null instance.
        /// </summary>
        protected virtual void CheckLoader(IOxIdentityAppDomain identity, object instance, InstanceCheckMode checkMode)
        {
            CheckIdentityContext(identity);
            if (!IsRun)
            {
                throw new CreateInstanceException("Not running");
            }
            if (instance == null)
            {
                throw new Ox.Sys.ModelException.OxArgumentNullException("instance");
            }

            CheckMode(instance, checkMode);
        }

        #endregion

        #region LoadAssembly

        protected virtual void DoLoadAssembly(IOxIdentityAppDomain identity, string assembly)
        {
            AssemblyUtils.Load(assembly);
        }

        protected virtual void DoLoadAssembly(IOxIdentityAppDomain identity, AssemblyName assemblyName)
        {
            AssemblyUtils.Load(assemblyName);
        }

        #endregion

        #region Instance

        /// <summary>
        /// Creates the plug-in through its description without initializing the result, unlike the
        /// private NewInstancePlugIn below.
        /// </summary>
        protected IOxPlugIn DoCreateInstancePlugInOf(IOxIdentityAppDomain identity, IOxPlugInInfo info)
        {
            return info.NewInstancePlugIn();
        }

        /// <summary>
        /// Same guard as CheckLoader, but keyed by a command id. Guid.Empty is refused before the
        /// live list is searched.
        /// </summary>
        protected void CheckIdInstance(IOxIdentityAppDomain identity, Guid id, InstanceCheckMode checkMode)
        {
            CheckIdentityContext(identity);
            if (!IsRun)
            {
                throw new CreateInstanceException("Not running");
            }

            if (id == Guid.Empty)
            {
                throw new Ox.Sys.ModelException.OxArgumentException("id not defined");
            }

            CheckMode(id, checkMode);
        }

        [System.ComponentModel.Browsable(false)]
        protected IITCList<IOxPlugIn> PlugInInstances
        {
            get
            {
                return _Instances;
            }
        }

        /// <summary>
        /// Creates the plug-in and initializes it with the caller's identity. The instance is not
        /// added to _Instances here; that is left to the OnNewInstancePlugIn handler that DoRun
        /// attached to each description.
        /// </summary>
        private IOxPlugIn NewInstancePlugIn(IOxIdentityAppDomain identity, IOxPlugInInfo info)
        {
            IOxPlugIn _plugIn = info.NewInstancePlugIn();
            _plugIn.Initialization(identity);

            return _plugIn;
        }

        /// <summary>
        /// Order matters here. The live-instance check runs before the catalogue check, so asking
        /// for a plug-in that already has a live instance reports a duplicate even if its
        /// description is not in the catalogue.
        /// </summary>
        public IOxPlugIn CreateInstancePlugInOf(IOxIdentityAppDomain identity, IOxPlugInInfo info)
        {
            CheckValueAndIdentityContext(identity, info, "info");
            CheckIdInstance(IdentityContext, info.CommandId.Id, InstanceCheckMode.ErrorIfExist);

            if (!Contains(info))
            {
                throw new OxPlugInNotDefinedException(String.Format("{0} :{1}", info.Text, info.CommandId.Id.ToString()));
            }

            return NewInstancePlugIn(identity, info);
        }

        /// <summary>
        /// The id must have no live instance and must name a description in the catalogue, which
        /// this[uid] then supplies to NewInstancePlugIn.
        /// </summary>
        public IOxPlugIn CreateInstancePlugInOf(IOxIdentityAppDomain identity, Guid uid)
        {
            CheckIdentityContext(identity);
            CheckIdInstance(IdentityContext, uid, InstanceCheckMode.ErrorIfExist);

            if (!Contains(uid))
            {
                throw new OxPlugInNotDefinedException(uid.ToString());
            }

            return NewInstancePlugIn(identity, this[uid]);
        }

        #endregion

        #region FreeInstance

        /// <summary>
        /// Finalizing is the whole job. Removal from _Instances follows from the OnFinalisation
        /// handler attached when the instance was registered.
        /// </summary>
        protected virtual void DoFreeInstance(IOxIdentityAppDomain identity, IOxPlugIn plugIn)
        {
            plugIn.Finalization(identity);
        }

        /// <summary>
        /// Requires a live instance with this id and a catalogue entry for it. GetInstance then
        /// resolves the id to the instance to finalize, all under SyncRoot.
        /// </summary>
        public void FreeInstance(IOxIdentityAppDomain identity, Guid uid)
        {
            lock (SyncRoot)
            {
                CheckIdInstance(identity, uid, InstanceCheckMode.ErrorIfNotExist);

                if (!Contains(uid))
                {
                    throw new OxPlugInNotDefinedException(uid.ToString());
                }

                DoFreeInstance(identity, GetInstance(uid));
            }
        }

        public void FreeInstance(IOxIdentityAppDomain identity, IOxPlugIn plugIn)
        {
            lock (SyncRoot)
            {
                CheckLoader(identity, plugIn, InstanceCheckMode.ErrorIfNotExist);
                DoFreeInstance(identity, plugIn);
            }
        }

        /// <summary>
        /// Each handler is detached before finalizing, so PlugInOnFinalisation cannot remove items
        /// from _Instances while this loop enumerates it. The list is emptied in one step
        /// afterwards.
        /// </summary>
        protected virtual void DoFreeAll(IOxIdentityAppDomain identity)
        {
            lock (SyncRoot)
            {
                foreach (IOxPlugIn plugIn in _Instances)
                {
                    SetEventPlugIn(false, plugIn);
                    plugIn.Finalization(identity);
                }

                _Instances.Clear(false);
            }

        }

        /// <summary>
        /// Used by DoStop. It checks only the identity, so it also runs when no instance is live.
        /// </summary>
        public void FreeAll(IOxIdentityAppDomain identity)
        {
            lock (SyncRoot)
            {
                CheckIdentityContext(identity);
                DoFreeAll(identity);
            }
        }

        /// <summary>
        /// Attaches or detaches PlugInOnFinalisation on one instance. Attaching happens on
        /// registration and detaching only in DoFreeAll.
        /// </summary>
        private void SetEventPlugIn(bool enable, IOxPlugIn plugIn)
        {
            if (enable)
            {
                plugIn.OnFinalisation += PlugInOnFinalisation;
            }
            else
            {
                plugIn.OnFinalisation -= PlugInOnFinalisation;
            }
        }

        /// <summary>
        /// Raised by a description when it creates an instance. It hooks the finalisation event
        /// first, then records the instance as live.
        /// </summary>
        private void OnNewInstancePlugIn(object sender, IOxNewInstancePlugInArg args)
        {
            SetEventPlugIn(true, args.Instance);
            _Instances.Add(args.Instance);
        }

        /// <summary>
        /// Drops a finalized plug-in from the live list. The sender must be the IOxPlugIn that
        /// raised the event.
        /// </summary>
        private void PlugInOnFinalisation(object sender, EventArgs e)
        {
            _Instances.Remove((IOxPlugIn)sender);
        }       

        #endregion

        #region LoadAssembly

        /// <summary>
        /// Validates the name and identity, then hands loading to the overridable DoLoadAssembly.
        /// </summary>
        public void LoadAssembly(IOxIdentityAppDomain identity, string assembly)
        {
            CheckValueAndIdentityContext(identity, assembly, "assembly");
            DoLoadAssembly(identity, assembly);
        }

        public void LoadAssembly(IOxIdentityAppDomain identity, AssemblyName assemblyName)
        {
            CheckValueAndIdentityContext(identity, assemblyName, "assemblyName");
            DoLoadAssembly(identity, assemblyName);
        }

        #endregion

        #region PlugIn

        /// <summary>
        /// Catalogue lookups read plugins, which DoRun assigns.
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public IOxPlugInInfo this[Guid uid]
        {
            get { return plugins.Find(uid); }
        }

        public bool Contains(IOxPlugInInfo info)
        {
            return plugins.Contains(info);
        }

        public bool Contains(Guid uid)
        {
            return plugins.Contains(uid);
        }

        [PRISATRODisplayValueExpandableObjectConverter("PlugIns informations")]
        [TypeConverter(typeof(PRISATRODisplayValueExpandableConverter))]
        public IOxPlugInInfo[] Plugins
        {
            get
            {
                return plugins == null ? null : plugins.ToArray();
            }
        }

        #endregion

        #region Information

        /// <summary>
        /// Both overloads ask the live list, not the catalogue, so true means an instance currently
        /// exists.
        /// </summary>
        public bool PlugInIsLoad(Guid uid)
        {
            return _Instances.Contains(uid);
        }

        public bool PlugInIsLoad(IOxPlugInInfo info)
        {
            return _Instances.Contains(info);
        }

        /// <summary>
        /// Throws a not-loaded error rather than returning null when no live instance matches.
        /// </summary>
        public IOxPlugIn GetInstance(Guid uid)
        {
            if (!PlugInIsLoad(uid))
            {
                throw new OxPlugInNotLoadedException(uid.ToString());
            }

            return _Instances.Find(uid);
        }

        /// <summary>
        /// The error text combines the description's Text with its menu group.
        /// </summary>
        public IOxPlugIn GetInstance(IOxPlugInInfo info)
        {
            if (info == null)
            {
                throw new Ox.Sys.ModelException.OxArgumentNullException("info");
            }

            if (!PlugInIsLoad(info))
            {
                throw new OxPlugInNotLoadedException(string.Format("{0} : {1}", info.Text, info.Id.MenuGroup));
            }

            return _Instances.Find(info);
        }

        [System.ComponentModel.Browsable(true)]
        public sealed override Boolean IsSynchronized
        {
            get { return true; }
        }

        [System.ComponentModel.Browsable(false)]
        public virtual IOxPlugInServices Service
        {
            get
            {
                return OxPlugInHelper.PlugInServices;
            }
        }

        [System.ComponentModel.Browsable(false)]
        public virtual IOxBuilderPlugInServices BuilderPlugInServices
        {
            get { return OxPlugInHelper.BuilderServices; }
        }

        /// <summary>
        /// Default catalogue source: the descriptions the builder service reads from the entry
        /// assembly. DoRun treats a null result as an empty catalogue.
        /// </summary>
        protected virtual IOxPlugInInfo[] LoadPlugInInfo()
        {
            return BuilderPlugInServices.GetPlugInfo(AssemblyUtils.Provider.GetEntryAssembly());
        }

        /// <summary>
        /// Decides which descriptions DoRun instantiates at start. The default follows each
        /// description's AutoLoad flag.
        /// </summary>
        protected virtual bool LoadPlugIn(IOxPlugInInfo info)
        {
            return info.AutoLoad;
        }

        [PRISATRODisplayValueExpandableObjectConverter("Setup")]
        [TypeConverter(typeof(PRISATRODisplayValueExpandableConverter))]
        public abstract IOxPlugInLoaderSetup SetupInformation
        {
            get;
        }

        [PRISATRODisplayValueExpandableObjectConverter("Information")]
        [TypeConverter(typeof(PRISATRODisplayValueExpandableConverter))]
        public abstract IOxPlugInLoaderInfo Information
        {
            get;
        }

        /// <summary>
        /// Live plug-in instances. Entries are added only by OnNewInstancePlugIn and removed by
        /// PlugInOnFinalisation or by DoFreeAll.
        /// </summary>
        private IITCList<IOxPlugIn> _Instances;

        /// <summary>
        /// The tree and merged menu groups are built lazily by BuildTreeCommandId and cached until
        /// ClearTreeCommandId. The declared groups, once read, survive a clear.
        /// </summary>
        private IOxTreeCommandId _TreeCommandId;
        private IOxCommandIdInfo[] _DeclaredMenuGroup;
        private IOxCommandIdInfo[] _AdditionnalMenuGroup;
        private PRISATROList<IOxCommandIdInfo> _MenuGroup;

        /// <summary>
        /// Discards the cached tree, the merged list and the additional groups. When the additional
        /// array has elements, it first releases the remoting references held for their proxies.
        /// </summary>
        private void ClearTreeCommandId()
        {
            ClassUtils.FreeAndNull(ref _TreeCommandId);
            if (_MenuGroup != null)
            {
                _MenuGroup.Clear(false);
                ClassUtils.FreeAndNull(ref _MenuGroup);
            }

            if (Ox.Framework.Sys.Utils.CollectionUtils.IsElementArray<IOxCommandIdInfo>(_AdditionnalMenuGroup))
            {
                Ox.Framework.Sys.PRISATRORemoting.PRISATRORemotingServicesHelper.FreeAllObjRefForProxy(_AdditionnalMenuGroup);
            }

            _AdditionnalMenuGroup = null;
        }


        /// <summary>
        /// The catalogue and tree caches are released inside try, so the base dispose still runs if
        /// either step throws.
        /// </summary>
        protected override void ExpliciteDispose()
        {
            try
            {
                if (plugins != null)
                {
                    plugins.Clear();
                    plugins.Dispose();
                    plugins = null;
                }
                ClearTreeCommandId();
            }
            finally
            {
                base.ExpliciteDispose();
            }
        }

        /// <summary>
        /// Builds once and reuses the result until it is cleared. Only the additional groups go to
        /// the tree factory, while the merged _MenuGroup lists declared groups before additional
        /// ones; for example, two declared and one additional give three entries in that order.
        /// </summary>
        protected virtual IOxTreeCommandId BuildTreeCommandId()
        {
            if (_TreeCommandId == null)
            {
                if (_DeclaredMenuGroup == null)
                {
                    _DeclaredMenuGroup = BuilderPlugInServices.GetRootMenuGroup(AssemblyUtils.GetEntryAssembly());
                }

                _TreeCommandId = Service.FactoryTreeCommandId.NewTreeCommandId(Information, this, _AdditionnalMenuGroup);

                _MenuGroup = new PRISATROList<IOxCommandIdInfo>();
                
                if (Ox.Framework.Sys.Utils.CollectionUtils.IsElementArray<IOxCommandIdInfo>(_DeclaredMenuGroup))
                {
                    _MenuGroup.AddRange(_DeclaredMenuGroup);
                }
                
                if (Ox.Framework.Sys.Utils.CollectionUtils.IsElementArray(_AdditionnalMenuGroup))
                {
                    _MenuGroup.AddRange(_AdditionnalMenuGroup);
                }
            }


            return _TreeCommandId;
        }

        [System.ComponentModel.Browsable(false)]
        public abstract IWrapperConfigManager ConfigManager
        {
            get;
        }


        [PRISATRODisplayValueExpandableObjectConverter("Tree")]
        [TypeConverter(typeof(PRISATRODisplayValueExpandableConverter))]
        public IOxTreeCommandId TreeCommandId
        {
            get { return BuildTreeCommandId(); }
        }

        [PRISATRODisplayValueExpandableObjectConverter("MenuGroup PlugIn")]
        [TypeConverter(typeof(PRISATROPolymorphArrayConverter))]
        public IOxCommandIdInfo[] DeclaredMenuGroup
        {
            get { return _DeclaredMenuGroup; }
        }

        [PRISATRODisplayValueExpandableObjectConverter("Owner MenuGroup")]
        [TypeConverter(typeof(PRISATROPolymorphArrayConverter))]
        public IOxCommandIdInfo[] AdditionalMenuGroup
        {
            get { return _AdditionnalMenuGroup; }
            // Setting a new array invalidates the cached tree, so the next TreeCommandId read
            // rebuilds it. ClearTreeCommandId releases the old array before the new one is stored.
            set
            {
                ClearTreeCommandId();
                _AdditionnalMenuGroup = value;
            }
        }

        [PRISATRODisplayValueExpandableObjectConverter("All MenuGroup")]
        [TypeConverter(typeof(PRISATROPolymorphArrayConverter))]
        public IOxCommandIdInfo[] MenuGroup
        {
            // Filled by BuildTreeCommandId, so it reflects the groups as of the last tree build.
            get { return _MenuGroup.ToArray(); }
        }

        /// <summary>
        /// Start sequence: read and sort the catalogue, wire each description to
        /// OnNewInstancePlugIn, create and initialize those that LoadPlugIn picks, then register
        /// plug-in services with the host if its root provider offers an adding service.
        /// </summary>
        protected sealed override void DoRun(IOxIdentityAppDomain identity)
        {
            var p = LoadPlugInInfo();
            if (p == null)
            {
                plugins = new PRISATROList<IOxPlugInInfo>();
            }
            else
            {
                plugins = new PRISATROList<IOxPlugInInfo>(p);
            }

            // Sorts by Text with nulls last; for example, "B", null, "A" becomes "A", "B", null.
            // Two null texts compare as equal.
            plugins.Sort((IOxPlugInInfo o1, IOxPlugInInfo o2) =>
                { return o1.Text != null ? o2.Text != null ? o1.Text.CompareTo(o2.Text) : -1 : o2.Text != null ? 1 : 0; }
            );

            foreach (var info in plugins)
            {
                // The subscription comes before any instance is created from this description, so
                // the handler can record an instance created just below.
                info.OnNewInstancePlugIn += OnNewInstancePlugIn;
                if (LoadPlugIn(info))
                {
                    info.NewInstancePlugIn().Initialization(identity);
                }
            }

            // The root of the current app domain identity is cast to IOxProxyServiceProvider. A
            // null provider simply skips service registration.
            IOxServiceProvider serviceProvider = (OxAppDomainManager.CurrentAppDomainContext.IdentityAppDomain.Root as IOxProxyServiceProvider).GetServiceProvider();
            if (serviceProvider != null)
            {
                Ox.Sys.OxComponentModel.SysServices.IPluginsHostAddingService pluginAdder = serviceProvider.GetService(typeof(Ox.Sys.OxComponentModel.SysServices.IPluginsHostAddingService)) as Ox.Sys.OxComponentModel.SysServices.IPluginsHostAddingService;
                if (pluginAdder != null)
                {
                    pluginServiceFinder.AddPluginService(AssemblyUtils.Provider.GetEntryAssembly(), pluginAdder);
                }
            }
            
        }
        /// <summary>
        /// Used by DoRun to add the entry assembly's plug-in services to the host.
        /// </summary>
        PluginServiceFinder pluginServiceFinder = new PluginServiceFinder();

        protected virtual void GCCollect()
        {
            RuntimeUtils.Collect();
        }

        /// <summary>
        /// Stop finalizes every live instance before the forced collection in GCCollect.
        /// </summary>
        protected sealed override void DoStop(IOxIdentityAppDomain identity)
        {
            FreeAll(identity);
            GCCollect();
        }

        #endregion

        public virtual bool Authenticated
        {
            get
            {
                // True when the current security principal has an identity defined.
                return Ox.Sys.OxSecurity.OxPrincipal.OxSecurityPrincipal.Principal.IdentityDefined;
            }
        }
    }
}
