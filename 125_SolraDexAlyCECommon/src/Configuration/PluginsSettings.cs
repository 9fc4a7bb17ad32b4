using System;
using System.Collections.Concurrent;
using System.Configuration;
using System.Linq;
using System.Reflection;
using SolraDex.AlyCE.Common.Diagnostics;
using SolraDex.AlyCE.Common.Exceptions;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.Common.Configuration
{
    /// <summary>
    /// Finds the implementation of a plug-in interface. An appSettings entry whose key is the
    /// interface's full name names the class ("Full.Class.Name, AssemblyName"); without one, the
    /// single class of the loaded assemblies that implements the interface is taken.
    /// </summary>
    public static class PluginsSettings
    {
        private static readonly ILogManager Logger = CommonLogManager.FrameworkInstance;
        private static readonly ConcurrentDictionary<Type, Type> Implementations = new ConcurrentDictionary<Type, Type>();
        private static readonly ConcurrentDictionary<Type, object> SingleInstances = new ConcurrentDictionary<Type, object>();

        /// <summary>
        /// A new instance of the plug-in, or null (the default) when none is registered.
        /// </summary>
        public static TInterface FindPlugInsWithInterface<TInterface>() where TInterface : class
        {
            var implementation = FindImplementation(typeof(TInterface));
            return implementation == null ? null : CreatePlugin<TInterface>(implementation);
        }

        /// <summary>
        /// The one instance of the plug-in for the process. When none is registered, a mandatory
        /// plug-in throws Plugin_Not_Registered and an optional one gives null.
        /// </summary>
        public static TInterface CreatePluginSingleInstance<TInterface>(bool mandatory) where TInterface : class
        {
            var interfaceType = typeof(TInterface);
            object instance;
            if (SingleInstances.TryGetValue(interfaceType, out instance)) return (TInterface)instance;

            var implementation = FindImplementation(interfaceType);
            if (implementation == null)
            {
                if (mandatory)
                {
                    if (Logger.IsErrorEnabled()) Logger.Error("Plugin '{0}' not registered", interfaceType);
                    throw new AlyCEException(MessageCodes.Plugin_Not_Registered, new[] { interfaceType.FullName });
                }
                return null;
            }

            return (TInterface)SingleInstances.GetOrAdd(interfaceType, t => CreatePlugin<TInterface>(implementation));
        }

        private static TInterface CreatePlugin<TInterface>(Type implementation) where TInterface : class
        {
            object instance;
            try
            {
                instance = FactoryBase.CreateInstance(implementation);
            }
            catch (Exception ex)
            {
                throw new AlyCEException(MessageCodes.Plugin_Implementation_Creation_Error, new[] { implementation.FullName }, ex);
            }

            var plugin = instance as TInterface;
            if (plugin == null)
                throw new AlyCEException(MessageCodes.Provided_Implementation_Does_Not_Match_Interface, new[] { implementation.FullName, typeof(TInterface).FullName });
            return plugin;
        }

        private static Type FindImplementation(Type interfaceType)
        {
            return Implementations.GetOrAdd(interfaceType, t => ConfiguredImplementation(t) ?? LoadedImplementation(t));
        }

        private static Type ConfiguredImplementation(Type interfaceType)
        {
            var typeName = ConfigurationManager.AppSettings[interfaceType.FullName];
            if (string.IsNullOrEmpty(typeName)) return null;

            var parts = typeName.Split(new[] { ',' }, 2);
            if (parts.Length < 2)
                throw new AlyCEException(MessageCodes.Plugin_Implementation_Creation_Error, new[] { typeName });

            var implementation = new ActivationInfo(parts[0].Trim(), parts[1].Trim()).ResolveType();
            if (!interfaceType.IsAssignableFrom(implementation))
                throw new AlyCEException(MessageCodes.Provided_Implementation_Does_Not_Match_Interface, new[] { implementation.FullName, interfaceType.FullName });
            return implementation;
        }

        private static Type LoadedImplementation(Type interfaceType)
        {
            var found = AppDomain.CurrentDomain.GetAssemblies()
                .Where(a => !a.IsDynamic)
                .SelectMany(LoadableTypes)
                .Where(t => t.IsClass && !t.IsAbstract && !t.ContainsGenericParameters && interfaceType.IsAssignableFrom(t))
                .ToList();

            if (found.Count > 1)
                throw new AlyCEException(MessageCodes.Multiple_Registered_Implementation_Found, new[] { interfaceType.FullName });
            return found.FirstOrDefault();
        }

        private static Type[] LoadableTypes(Assembly assembly)
        {
            try
            {
                return assembly.GetTypes();
            }
            catch (ReflectionTypeLoadException ex)
            {
                return ex.Types.Where(t => t != null).ToArray();
            }
        }
    }
}
