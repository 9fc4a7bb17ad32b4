using System;
using System.IO;
using System.Linq;
using System.Reflection;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.Common
{
    /// <summary>
    /// Creates the framework's plug-in classes by reflection, from an assembly name and a full
    /// class name, so that the lower layers need no reference to the modules they start.
    /// </summary>
    public static class FactoryBase
    {
        /// <summary>
        /// Finds the assembly among the loaded ones, else loads it by name (application folder,
        /// then PathHelper.RootDir). Null when it is not found and throwOnError is false.
        /// </summary>
        public static Assembly ResolveAssembly(string assemblyName, bool throwOnError)
        {
            if (string.IsNullOrEmpty(assemblyName)) throw new ArgumentNullException("assemblyName");

            var simpleName = new AssemblyName(assemblyName).Name;
            var loaded = AppDomain.CurrentDomain.GetAssemblies()
                .FirstOrDefault(a => string.Equals(a.GetName().Name, simpleName, StringComparison.OrdinalIgnoreCase));
            if (loaded != null) return loaded;

            try
            {
                return Assembly.Load(assemblyName);
            }
            catch (Exception ex) when (ex is FileNotFoundException || ex is FileLoadException || ex is BadImageFormatException)
            {
                var path = Path.Combine(PathHelper.RootDir, simpleName + ".dll");
                if (File.Exists(path)) return Assembly.LoadFrom(path);
                if (throwOnError) throw;
                return null;
            }
        }

        public static object CreateInstance(string assemblyName, string fullClassName, params object[] args)
        {
            if (string.IsNullOrEmpty(fullClassName)) throw new ArgumentNullException("fullClassName");

            var type = ResolveAssembly(assemblyName, true).GetType(fullClassName, true);
            return CreateInstance(type, args);
        }

        public static object CreateInstance(IActivationInfo activationInfo)
        {
            if (activationInfo == null) throw new ArgumentNullException("activationInfo");
            return CreateInstance(activationInfo.AssemblyName, activationInfo.FullClassName);
        }

        public static object CreateInstance(Type type)
        {
            return CreateInstance(type, new object[0]);
        }

        private static object CreateInstance(Type type, object[] args)
        {
            if (type == null) throw new ArgumentNullException("type");
            return Activator.CreateInstance(type, BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, args ?? new object[0], null);
        }
    }
}
