/*
 * Discovers assemblies as modules and registers the classes they declare.
 * AutoRegisterClassAssembly must run once: it binds the configuration accessor and loads plugin
 * modules. It then turns every loaded assembly that has module information or an enabled
 * auto-register flag into a module entry, registers classes for all entries, and follows the
 * AppDomain's assembly loads so later assemblies take the same path. Assembly-level registration
 * attributes are always read, while types are scanned only when the assembly's
 * AutoRegisterClassAttribute enables it. The static modules list is shared by all lookups.
 */
using System;
using System.Reflection;
using Ox.Framework.Sys.Config;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
using Ox.Framework.Sys.Module;
using Ox.Framework.Sys.Module.Attributes;
using Ox.Framework.Sys.Module.Classes;
using Ox.Framework.Sys.Module.Configuration;
using Ox.Framework.Sys.RegisterClasse.Classes;
using Ox.Framework.Sys.Utils;

namespace Ox.Framework.Sys.RegisterClasse
{
    public static class ControlerRegisterClass
    {
        /// <summary>
        /// Compared exactly against the assembly's simple name; that assembly is skipped by both
        /// the attribute scan and the auto-register check.
        /// </summary>
        internal const string MSCORLIB = "mscorlib";
        #region StaticValue
        static object _StaticObjectShync = null;
        static bool isInit = false;

        /// <summary>
        /// Created lazily without a lock: CompareExchange stores only the first new object, so
        /// racing threads all get the same lock object.
        /// </summary>
        private static object StaticObjectShync
        {
            get
            {
                if (_StaticObjectShync == null)
                    System.Threading.Interlocked.CompareExchange(ref _StaticObjectShync, new object(), null);
                return _StaticObjectShync;
            }
        }
        #endregion

        /// <summary>
        /// Shared list of modules; 60 is only the starting capacity.
        /// </summary>
        static PRISATROList<PRISATROInfosModule> modules = new PRISATROList<PRISATROInfosModule>(60);

        delegate IWrapperConfigManager DoGetWrapper();
        /// <summary>
        /// Starts on the throwing accessor, so ConfigManager fails until AutoRegisterClassAssembly
        /// finds an active configuration manager and swaps in GetWrapperValide.
        /// </summary>
        static DoGetWrapper GetWrapper = GetWrapperInvalideValide;
        private static IWrapperConfigManager GetWrapperValide()
        {
            return ConfigurationUtils.ActifConfigManager;
        }
        private static IWrapperConfigManager GetWrapperInvalideValide()
        {
            throw new UninitializedRegisterClassException("Il faut appeler ConfigurationUtils.InitConfigManager(IWrapperConfigManager wrapperConfigManager) pour initialiser le context d'application!");
        }

        public static bool IsInit
        {
            get
            {
                return isInit;
            }
        }

        public static IWrapperConfigManager ConfigManager
        {
            get
            {
                return GetWrapper();
            }
        }


        #region Event
        public static event ModuleLoadHandler OnLoadModule;
        #endregion

        #region class Predicate
        /// <summary>
        /// Predicates that match the shared module list by DllType, simple assembly name, full
        /// assembly name or module Guid.
        /// </summary>
        sealed class FindByDllType : PRISATROAbstractPredicate<PRISATROInfosModule, PRISATRODllType>
        {
            public FindByDllType(PRISATRODllType value, System.Collections.Generic.IEnumerable<PRISATROInfosModule> items) : base(value, items) { }
            protected override bool FctPredicate(PRISATROInfosModule val)
            {
                return val.DllType == Value;
            }
        }

        sealed class FindByAssemblyName : PRISATROAbstractPredicate<PRISATROInfosModule, System.String>
        {
            protected override bool FctPredicate(PRISATROInfosModule val)
            {
                return StringComparerCached.StringComparerInvariantCulture.Equals(val.InfosAssembly.AssemblyName, Value);
            }
            public FindByAssemblyName(System.String value, System.Collections.Generic.IEnumerable<PRISATROInfosModule> items) : base(value, items) { }
        }

        sealed class FindByAssemblyFullName : PRISATROAbstractPredicate<PRISATROInfosModule, System.String>
        {
            public FindByAssemblyFullName(System.String value, System.Collections.Generic.IEnumerable<PRISATROInfosModule> items) : base(value, items) { }
            protected override bool FctPredicate(PRISATROInfosModule val)
            {
                return StringComparerCached.StringComparerInvariantCulture.Equals(val.InfosAssembly.FullNameAssembly, Value);
            }
        }

        sealed class FindByGuid : PRISATROAbstractPredicate<PRISATROInfosModule, Guid>
        {
            protected override bool LockValue
            {
                get
                {
                    return false;
                }
            }
            public Guid Guid
            {
                get
                {
                    return base.Value;
                }
                set
                {
                    base.Value = value;
                }
            }
            public FindByGuid(Guid value, System.Collections.Generic.IEnumerable<PRISATROInfosModule> items) : base(value, items) { }
            protected override bool FctPredicate(PRISATROInfosModule val)
            {
                return val.Id == Value;
            }
        }
        #endregion

        #region Methode Public
        /// <summary>
        /// Each lookup builds a predicate over the shared list and disposes it after FindAll or
        /// Find returns.
        /// </summary>
        public static PRISATROInfosModule[] GetModules(PRISATRODllType dllType)
        {
            using (FindByDllType predicate = new FindByDllType(dllType, modules))
            {
                return predicate.FindAll();
            }
        }

        public static PRISATROInfosModule[] GetModulesByAssemblyName(string assemblyName)
        {
            using (FindByAssemblyName predicate = new FindByAssemblyName(assemblyName, modules))
            {
                return predicate.FindAll();
            }
        }

        public static PRISATROInfosModule[] GetModules(string fullNameAssembly)
        {
            using (FindByAssemblyFullName predicate = new FindByAssemblyFullName(fullNameAssembly, modules))
            {
                return predicate.FindAll();
            }
        }

        public static PRISATROInfosModule GetModule(Guid guid)
        {
            using (FindByGuid predicate = new FindByGuid(guid, modules)) {
                return predicate.Find();
            }
        }

        /// <summary>
        /// Assembly-level attributes carry their own type, so NewInfosClass gets null; IsMainClasse
        /// picks RegisterClassMainClass over RegisterClass.
        /// </summary>
        private static void RegisterClassDefineInAssembly(Assembly value)
        {
            if (value.GetName().Name != MSCORLIB)
            {
                object[] attrs = value.GetCustomAttributes(typeof(InfosRegisterClassAttribute), true);
                if (CollectionUtils.IsElementArray(attrs))
                {
                    foreach (InfosRegisterClassAttribute irc in attrs)
                    {
                        if (irc.IsMainClasse)
                            PRISATRORegisterClass.RegisterClassMainClass(irc.NewInfosClass(null));
                        else
                            PRISATRORegisterClass.RegisterClass(irc.NewInfosClass(null));
                    }
                }
            }
        }

        /// <summary>
        /// Assembly-level declarations are always registered; the per-type scan happens only when
        /// the assembly enables auto-registration.
        /// </summary>
        private static void RegisterClassAssembly(Assembly value)
        {
            RegisterClassDefineInAssembly(value);
            if (IsAutoRegisterClass(value))
                AutoRegisterClassInAssembly(value);
        }

        /// <summary>
        /// Registers only when AddModule added a new entry, so an assembly whose Guid is already
        /// listed, or one with neither module information nor auto-registration, is ignored.
        /// </summary>
        private static void DoLoadModule(object sender, AssemblyLoadEventArgs args)
        {
            if (AddModule(args.LoadedAssembly))
                RegisterClassAssembly(args.LoadedAssembly);
        }

        private static void TraitePRISATROModules(System.Collections.Generic.IEnumerable<PRISATROInfosModule> modules)
        {
            foreach (PRISATROInfosModule module in modules)
                RegisterClassAssembly(module.Module);
        }

        /// <summary>
        /// Raised with a null sender.
        /// </summary>
        private static void DoOnLoadModule(PRISATROInfosModule module) {
            if (ClassUtils.Assigned(OnLoadModule))
                OnLoadModule(null, new ModuleLoadArgs(module));
        }

        /// <summary>
        /// There are two ways in: a ModuleInfosAttribute supplies the Guid and DllType, or else an
        /// auto-register assembly gets a Guid from GetGuid and a default module. Only the second
        /// way raises OnLoadModule. Returns true only when an entry was added.
        /// </summary>
        private static bool AddModule(Assembly value)
        {
            ModuleInfosAttribute moduleAttr = ModuleInfosControleur.GetInfosModule(value);
            if (moduleAttr != null) {
                if (!modules.Contains(moduleAttr.Guid)) {
                    modules.Add(new PRISATROInfosModule(moduleAttr.Guid, moduleAttr.DllType, value));
                    return true;
                }
            }
            else if (IsAutoRegisterClass(value))
            {
                Guid guid = value.GetGuid<Assembly>();
                if (!modules.Contains(guid))
                {
                    PRISATROInfosModule module = PRISATROInfosModule.DefaultInfosModule(value, guid);
                    modules.Add(module);
                    DoOnLoadModule(module);
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// The lock serializes callers, but a second call still fails. CheckEnvironnement sets
        /// isInit before the plugin step, so if no configuration manager is active, ConfigManager
        /// throws UninitializedRegisterClassException and a later retry throws
        /// AlreadyInitializedRegisterClassException.
        /// </summary>
        [System.Security.Permissions.ReflectionPermission(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
        public static void AutoRegisterClassAssembly()
        {
            lock (StaticObjectShync)
            {
                if (ConfigurationUtils.ActifConfigManager != null)
                    GetWrapper = GetWrapperValide;
                else GetWrapper = GetWrapperInvalideValide;
                CheckEnvironnement();
                PRISATROPlugInSection.ChargeModules(ConfigManager.GetApplicationSection("modulesplugin") as PRISATROPlugInSection);
                // AddModule's return value is not needed here, because TraitePRISATROModules
                // registers every listed module afterwards.
                foreach (Assembly value in AssemblyUtils.GetAssemblies())
                    AddModule(value);
                TraitePRISATROModules(modules);
                // Attached last, so assemblies loaded from now on go through DoLoadModule.
                System.AppDomain.CurrentDomain.AssemblyLoad += new AssemblyLoadEventHandler(DoLoadModule);
            }
        }
        #endregion
        #region Methode Static Private
        /// <summary>
        /// One-shot guard, checked and set inside the caller's lock.
        /// </summary>
        private static void CheckEnvironnement()
        {
            if (isInit)
                throw new AlreadyInitializedRegisterClassException("AutoRegisterClassAssembly déjà appelé!!");
            else
                isInit = true;
        }

        /// <summary>
        /// GetTypes returns every type, including abstract ones and interfaces, and
        /// AutoRegisterClass checks each for registration attributes.
        /// </summary>
        private static void AutoRegisterClassInAssembly(Assembly Assemblage)
        {
            foreach (Type _Type in Assemblage.GetTypes())
                AutoRegisterClass(_Type);
        }

        /// <summary>
        /// With inherit true, attributes come from base classes only where AttributeUsage allows
        /// it; RegisterInfosClassAttribute is Inherited=false, so it comes from the type itself. A
        /// decorated type that CheckType rejects throws here and ends the scan of its assembly.
        /// </summary>
        private static void AutoRegisterClass(Type _Type)
        {
            object[] attrs = _Type.GetCustomAttributes(typeof(InfosRegisterClassAttribute), true);
            if (CollectionUtils.IsElementArray(attrs))
            {
                foreach (InfosRegisterClassAttribute irc in attrs)
                {
                    if (irc.IsMainClasse)
                        PRISATRORegisterClass.RegisterClassMainClass(irc.NewInfosClass(_Type));
                    else
                        PRISATRORegisterClass.RegisterClass(irc.NewInfosClass(_Type));
                }
            }
        }

        /// <summary>
        /// Only the first AutoRegisterClassAttribute found on the assembly decides, and an assembly
        /// without one is not auto-registered.
        /// </summary>
        internal static bool IsAutoRegisterClass(Assembly assembly)
        {
            if (assembly.GetName().Name != MSCORLIB)
            {
                object[] attrs = assembly.GetCustomAttributes(typeof(Classes.AutoRegisterClassAttribute), false);
                if (CollectionUtils.IsElementArray(attrs))
                    return (attrs[0] as AutoRegisterClassAttribute).AutoRegisterClass;
            }
            return false;
        }
        #endregion
    }
}
