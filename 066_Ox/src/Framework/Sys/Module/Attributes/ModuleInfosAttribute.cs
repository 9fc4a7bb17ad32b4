// Written from the callers in this part (the original file is missing): the module
// declaration of an assembly (its Guid and its kind) and the reader of it.
using System;
using System.Reflection;
using Ox.Framework.Sys.Utils;

namespace Ox.Framework.Sys.Module.Attributes
{
    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false, Inherited = false)]
    public sealed class ModuleInfosAttribute : PRISATROBaseAttribute
    {
        private readonly Guid guid;
        private readonly PRISATRODllType dllType;

        public ModuleInfosAttribute(string guid, PRISATRODllType dllType)
        {
            this.guid = new Guid(guid);
            this.dllType = dllType;
        }

        public Guid Guid { get { return guid; } }

        public PRISATRODllType DllType { get { return dllType; } }
    }

    public static class ModuleInfosControleur
    {
        /// <summary>The module declaration of the assembly, or null when it has none.</summary>
        public static ModuleInfosAttribute GetInfosModule(Assembly assembly)
        {
            if (assembly == null)
                throw new PRISATROArgNullException("assembly");
            return StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<ModuleInfosAttribute, Assembly>(assembly, false);
        }
    }
}
