/*
 * Keeps the app-domain handlers that assemblies declare through registry attributes, and drives
 * their Initialize and Finalize calls from the app domain context's events. BeginInit reads the
 * entry assembly to decide whether handlers are authorized and which assemblies are friendly.
 * EndInit then subscribes to later assembly loads, scans the assemblies already loaded, and
 * initializes the gathered handlers if the context is already initialized. Adding, initializing,
 * finalizing and removing handlers take the handler list's own SyncRoot lock, and the
 * initialization flag stops SyncRoot_Add from initializing batches one by one while EndInit's scan
 * runs.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;
using System.Threading;
using Ox.Framework.Sys.Attributes;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.RegisterClasse.Classes;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;

namespace Ox.Sys.OxComponentModel
{
    [NoRegisterType]
    public class OxAppDomainHandlerList : OxObject, IITCSyncClasse, IOxAppDomainHandlerList
    {
        /// <summary>
        /// Holds every registered handler; its SyncRoot is also this object's SyncRoot.
        /// </summary>
        private PRISATROList<IOxAppDomainHandler> handlersList;
        /// <summary>
        /// True from BeginInit until EndInit finishes; while set, newly added handlers are not
        /// initialized on their own, because EndInit initializes the whole list in one call.
        /// </summary>
        private bool initialization;
        private IOxAppDomainContext appDomainContext;
        /// <summary>
        /// Filled from the entry assembly's internal-authorized attributes and looked up by
        /// assembly simple name in IsFriendly; stays null when there are no such attributes or the
        /// entry assembly is not authorized.
        /// </summary>
        private Hashtable internalAssembly_Friendly;
        /// <summary>
        /// Set by BeginInit from the entry assembly's authorization attribute; false until then.
        /// </summary>
        private bool authorizedHandler;
        /// <summary>
        /// Becomes Initialized or Finalized when the context raises the matching event; before
        /// either event it keeps the enum's default value.
        /// </summary>
        private OxStateContextAppDomain stateContext;
        public OxStateContextAppDomain StateContext
        {
            get { return stateContext; }
        }

        public bool AuthorizedHandler
        {
            get { return authorizedHandler; }
        }

        protected override void ExpliciteDispose()
        {
            try
            {
                // Unsubscribing before freeing the list keeps later assembly loads from
                // registering into a list that is being released.
                AppDomain.CurrentDomain.AssemblyLoad -= CurrentDomain_AssemblyLoad;
                ClassUtils.FreeAndNull(ref handlersList);
            }
            finally
            {
                base.ExpliciteDispose();
            }
        }

        private bool IsFriendly(Assembly assembly)
        {
            // A null table means no friendly assemblies, so each assembly must then carry its own
            // authorization attribute.
            return internalAssembly_Friendly != null && internalAssembly_Friendly.ContainsKey(assembly.GetName().Name);
        }

        // Event
        private void CurrentDomain_AssemblyLoad(object sender, AssemblyLoadEventArgs args)
        {
            // Runs for each assembly loaded after EndInit has subscribed.
            RegisterAppDomainHandlers(args.LoadedAssembly);
        }

        /// <summary>
        /// An assembly's handlers are accepted when it carries an authorization attribute with
        /// Authorized true or is listed as friendly. Each registry attribute must name a type
        /// defined in that same assembly, and a type may appear only once. All handlers are first
        /// built into a local dictionary, so a security, duplicate or creation failure throws
        /// before any handler of that assembly reaches the list.
        /// </summary>
        private void RegisterAppDomainHandlers(Assembly assembly)
        {
            OxAppDomainAuthorizedHandlerAttribute authorized =
                StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<OxAppDomainAuthorizedHandlerAttribute, Assembly>(assembly, false);


            if ((authorized != null && authorized.Authorized) || IsFriendly(assembly))
            {
                OxAppDomainHandlerRegistryAttribute[] attributes = StandardAttributeUtils.GetCustomAttributes<OxAppDomainHandlerRegistryAttribute, Assembly>(assembly, false);
                if (CollectionUtils.IsElementArray(attributes))
                {
                    // Load Handlers //
                    Dictionary<Type, IOxAppDomainHandler> dictionaryHandlers = new Dictionary<Type, IOxAppDomainHandler>(attributes.Length);
                    foreach (OxAppDomainHandlerRegistryAttribute registerAttribute in attributes)
                    {
                        //Security : Check unauthorized handler registration //
                        if (registerAttribute.Handler.Assembly != assembly)
                        {
                            throw new UnauthorizedRegisterAppDomainHandlerSecurityException("Unauthorized type register : " + registerAttribute.Handler.FullName +
                                                                                            " Assembly --> (Attribute)" + assembly.FullName + "!= (Type)" + registerAttribute.Handler.Assembly.FullName);
                        }
                        if (dictionaryHandlers.ContainsKey(registerAttribute.Handler))
                        {
                            throw new DuplicateAppDomainHandlerException(registerAttribute.Handler.FullName + " in " + registerAttribute.Handler.Assembly.FullName);
                        }
                        try
                        {
                            // NewHandler builds the handler instance; any exception it throws is
                            // wrapped in AppDomainHandlerRegisterException.
                            dictionaryHandlers.Add(registerAttribute.Handler, registerAttribute.NewHandler());
                        }
                        catch (Exception e)
                        {
                            throw new AppDomainHandlerRegisterException("NewHandler", e);
                        }
                    }
                    // Add In List //
                    SyncRoot_Add(CollectionUtils.CopyToArray<IOxAppDomainHandler>(dictionaryHandlers.Values));
                }
            }
        }

        /// <summary>
        /// Registers the context with OxAppDomainManager and subscribes to its Initialization and
        /// Finalization events; a null context throws before anything is registered.
        /// </summary>
        public OxAppDomainHandlerList(IOxAppDomainContext appDomainContext)
        {
            if (appDomainContext == null)
            {
                throw new OxArgumentNullException("appDomainContext");
            }
            OxAppDomainManager.SetAppDomainContext(appDomainContext);
            this.appDomainContext = appDomainContext;
            this.appDomainContext.Initialization += appDomainContext_Initialization;
            this.appDomainContext.Finalization += appDomainContext_Finalization;
            handlersList = new PRISATROList<IOxAppDomainHandler>();
        }

        private void appDomainContext_Finalization(object sender, EventArgs e)
        {
            // The state is set first, so a SyncRoot_Add after this point sees Finalized and does
            // not initialize its new handlers.
            stateContext = OxStateContextAppDomain.Finalized;
            SyncRoot_Finalize();
        }

        private void appDomainContext_Initialization(object sender, EventArgs e)
        {
            // The state is set before SyncRoot_Initialize runs, so handlers added afterwards
            // outside EndInit are initialized as they are added.
            stateContext = OxStateContextAppDomain.Initialized;
            SyncRoot_Initialize();
        }

        #region Function // Must be executed in Synchronized mode

        // Initialize All Handlers
        protected void OnInitialize(IEnumerable<IOxAppDomainHandler> enumerableOfHandler)
        {
            // Each handler receives the context's Context object; an exception from one handler
            // ends the loop and leaves the later handlers uninitialized.
            foreach (IOxAppDomainHandler handler in enumerableOfHandler)
            {
                handler.Initialize(appDomainContext.Context);
            }
        }

        // Finalize All Handlers
        protected void OnFinalize(IEnumerable<IOxAppDomainHandler> enumerableOfHandler)
        {
            // Same order and failure behaviour as OnInitialize, but calls Finalize on each
            // handler.
            foreach (IOxAppDomainHandler handler in enumerableOfHandler)
            {
                handler.Finalize(appDomainContext.Context);
            }
        }

        #endregion

        #region SyncRoot

        protected void SyncRoot_Add(IOxAppDomainHandler[] arrayOfHandler)
        {
            Monitor.Enter(SyncRoot);
            try
            {
                //  Add //
                handlersList.AddRange(arrayOfHandler);
                // Example: an assembly loaded after EndInit while the context is Initialized has
                // its new handlers initialized here; during EndInit's scan initialization is true,
                // so those handlers wait for the single bulk call.
                if (!initialization && stateContext == OxStateContextAppDomain.Initialized)
                {
                    OnInitialize(arrayOfHandler);
                }
            }
            finally
            {
                Monitor.Exit(SyncRoot);
            }
        }

        protected void SyncRoot_Initialize()
        {
            Monitor.Enter(SyncRoot);
            try
            {
                // A snapshot array is iterated, so a handler's Initialize call never enumerates
                // the live list.
                OnInitialize(handlersList.ToArray());
            }
            finally
            {
                Monitor.Exit(SyncRoot);
            }
        }

        /// <summary>
        /// Matches a handler whose runtime type equals the given Type exactly; instances of
        /// subclasses of that type do not match.
        /// </summary>
        private sealed class FindByTypeOf : PRISATROAbstractPredicate<IOxAppDomainHandler, Type>
        {
            public FindByTypeOf(IEnumerable<IOxAppDomainHandler> values)
                : base(values)
            {
            }

            public FindByTypeOf(Type value, IEnumerable<IOxAppDomainHandler> values)
                : base(value, values)
            {
            }

            protected override bool FctPredicate(IOxAppDomainHandler val)
            {
                return val.GetType() == Value;
            }
        }

        /// <summary>
        /// Set once every handler has been finalized; later Finalization events then skip the
        /// handlers.
        /// </summary>
        private bool disposed = false;

        protected void SyncRoot_Finalize()
        {
            if (!disposed)
            {
                Monitor.Enter(SyncRoot);
                try
                {
                    // The flag is set only after all handlers finish; if one throws, it stays
                    // false and a later call finalizes the whole list again.
                    OnFinalize(handlersList.ToArray());
                    disposed = true;
                }
                finally
                {
                    Monitor.Exit(SyncRoot);
                }
            }
        }

        /// <summary>
        /// Removes the first handler whose type is exactly typeOfHandler, without calling its
        /// Finalize; a type with no match leaves the list unchanged.
        /// </summary>
        protected void RemoveHandler(Type typeOfHandler)
        {
            Monitor.Enter(SyncRoot);
            try
            {
                //find handler
                using (FindByTypeOf finder = new FindByTypeOf(typeOfHandler, handlersList))
                {
                    IOxAppDomainHandler handler = handlersList.Find(finder);
                    //maybe found nothing if _handlers is empty
                    if (handler != null)
                    {
                        handlersList.Remove(handler);
                    }
                }
            }
            finally
            {
                Monitor.Exit(SyncRoot);
            }
        }

        #endregion

        #region IITCSynchronize Members

        public object SyncRoot
        {
            // Delegating to the list's lock means code that locks the list directly and code that
            // goes through this class exclude each other.
            get { return ((IITCSyncClasse)handlersList).SyncRoot; }
        } 

        public bool IsSynchronized
        {
            get { return true; }
        }

        #endregion

        #region ISupportInitialize Members

        /// <summary>
        /// Handlers are authorized only when the entry assembly carries the authorization attribute
        /// with Authorized true. In that case each internal-authorized attribute adds its Assembly
        /// value to the friendly table, and the assembly is loaded first when LoadAssembly is set.
        /// </summary>
        public void BeginInit()
        {
            initialization = true;
            Assembly entryAssembly = appDomainContext.GetEntryAssembly();
            OxAppDomainAuthorizedHandlerAttribute authorized =
                StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<OxAppDomainAuthorizedHandlerAttribute, Assembly>(entryAssembly, false);

            if (authorized != null && authorized.Authorized)
            {
                authorizedHandler = true;
                // Load In objects //
                OxAppDomainInternalAuthorizedHandlerAttribute[] attributes =
                    StandardAttributeUtils.GetCustomAttributes<OxAppDomainInternalAuthorizedHandlerAttribute, Assembly>(entryAssembly, false);
                if (CollectionUtils.IsElementArray(attributes))
                {
                    // Hashtable.Synchronized serializes writers; the table can also be read by
                    // IsFriendly from the AssemblyLoad event.
                    internalAssembly_Friendly = Hashtable.Synchronized(new Hashtable());
                    foreach (OxAppDomainInternalAuthorizedHandlerAttribute attribute in attributes)
                    {
                        if (attribute.LoadAssembly)
                        {
                            // When BeginInit precedes EndInit, this load happens before the
                            // AssemblyLoad subscription, so no load event for this assembly
                            // reaches this object.
                            AssemblyUtils.Load(attribute.Assembly);
                        }
                        internalAssembly_Friendly[attribute.Assembly] = attribute.Assembly;
                    }
                }
            }
            else
            {
                authorizedHandler = false;
            }
        }

        /// <summary>
        /// Subscribing before scanning means an assembly loaded while the scan runs is not missed.
        /// </summary>
        public void EndInit()
        {
            try
            {
                // Event Add Load Assembly //
                AppDomain.CurrentDomain.AssemblyLoad += CurrentDomain_AssemblyLoad;

                // Load Present Assembly in Current Domain
                Assembly[] currentAssemblies = AssemblyUtils.GetAssemblies();
                foreach (Assembly assembly in currentAssemblies)
                {
                    RegisterAppDomainHandlers(assembly);
                }
                // Covers a context that became Initialized before EndInit: the handlers gathered
                // in the scan were skipped by SyncRoot_Add and are initialized together here.
                if (stateContext == OxStateContextAppDomain.Initialized)
                {
                    SyncRoot_Initialize();
                }
            }
            finally
            {
                // Cleared even when registration throws, so later additions are initialized
                // normally.
                initialization = false;
            }
        }

        #endregion
    }
}
