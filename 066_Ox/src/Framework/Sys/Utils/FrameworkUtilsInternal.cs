// Written from the callers in this part (the original file is missing): the implementation
// behind ClassUtils and StandardAttributeUtils, and the extension forms the framework calls.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Reflection;
using System.Runtime.InteropServices;

namespace Ox.Framework.Sys.Utils
{
    internal static class _ClassUtils
    {
        /// <summary>Disposes the object when it can be disposed.</summary>
        internal static void FreeObject(object o)
        {
            IDisposable disposable = o as IDisposable;
            if (disposable != null)
                disposable.Dispose();
        }

        internal static object NewInstance(Type type, bool nonPublic)
        {
            if (type == null)
                throw new ClassUtilsException("NewInstance", "Type de class non définie");
            try
            {
                return Activator.CreateInstance(type, nonPublic);
            }
            catch (Exception ex)
            {
                throw new ClassUtilsException("NewInstance", "Impossible de créer l'instance : " + type.Name, ex);
            }
        }

        /// <summary>Whether the object is of the type (or derives from it, or implements it).</summary>
        internal static bool ClassIs(Type parent, object child)
        {
            if (parent == null || child == null)
                return false;
            Type type = child as Type;
            return type != null ? ClassIs(parent, type) : parent.IsInstanceOfType(child);
        }

        internal static bool ClassIs(Type parent, Type child)
        {
            return parent != null && child != null && parent.IsAssignableFrom(child);
        }

        /// <summary>Compares the parts of two versions that the rule names, from Major down.</summary>
        internal static int CompareVersion(SignificantVersion rule, Version vers1, Version vers2)
        {
            if (vers1 == null)
                return vers2 == null ? 0 : -1;
            if (vers2 == null)
                return 1;
            int result = 0;
            if ((rule & SignificantVersion.Major) == SignificantVersion.Major)
                result = vers1.Major.CompareTo(vers2.Major);
            if (result == 0 && (rule & SignificantVersion.Minor) == SignificantVersion.Minor)
                result = vers1.Minor.CompareTo(vers2.Minor);
            if (result == 0 && (rule & SignificantVersion.Build) == SignificantVersion.Build)
                result = vers1.Build.CompareTo(vers2.Build);
            if (result == 0 && (rule & SignificantVersion.Revision) == SignificantVersion.Revision)
                result = vers1.Revision.CompareTo(vers2.Revision);
            return result;
        }
    }

    /// <summary>The extension forms of the class helpers.</summary>
    public static class ClassExtensions
    {
        /// <summary>Whether this type is the given one or a base of it.</summary>
        public static bool ClassIs(this Type parent, Type child)
        {
            return _ClassUtils.ClassIs(parent, child);
        }

        public static bool Equal(this object o1, object o2)
        {
            return Object.Equals(o1, o2);
        }

        public static bool CheckInterface(this Type type, Type typeInterface, bool throwErreur)
        {
            return ClassUtils.CheckInterface(type, typeInterface, throwErreur);
        }

        public static bool IsElementArray<T>(this T[] array)
        {
            return CollectionUtils.IsElementArray(array);
        }

        public static string ArrayStringToString(this string[] values)
        {
            return STRUtils.ArrayStringToString(values);
        }

        public static string ArrayStringToString(this string[] values, string separator)
        {
            return STRUtils.ArrayStringToString(values, separator);
        }

        public static string ExtractFileName(this string fileName)
        {
            return FilesUtils.ExtractFileName(fileName);
        }

        public static string ExtractDirFileName(this string fileName)
        {
            return FilesUtils.ExtractDirFileName(fileName);
        }

        public static bool Exists(this string fileName)
        {
            return FilesUtils.Exists(fileName);
        }

        public static string GetFileVersion(this string fileName)
        {
            return FilesUtils.GetFileVersion(fileName);
        }
    }

    internal static class _StandardAttributeUtils
    {
        internal static T[] GetCustomAttributes<T, A>(A instance) where T : _Attribute where A : ICustomAttributeProvider
        {
            return GetCustomAttributes<T, A>(instance, IsHerited_Attribute(typeof(T)));
        }

        internal static T[] GetCustomAttributes<T, A>(A instance, bool inherit) where T : _Attribute where A : ICustomAttributeProvider
        {
            if (instance == null)
                throw new PRISATROArgNullException("instance");
            object[] found = instance.GetCustomAttributes(typeof(T), inherit);
            T[] result = new T[found.Length];
            for (int i = 0; i < found.Length; i++)
                result[i] = (T)found[i];
            return result;
        }

        internal static object[] GetCustomAttributes(Type typeAttribute, object instance, bool inherit)
        {
            if (typeAttribute == null)
                throw new PRISATROArgNullException("typeAttribute");
            if (instance == null)
                throw new PRISATROArgNullException("instance");
            ICustomAttributeProvider provider = instance as ICustomAttributeProvider ?? instance.GetType();
            return provider.GetCustomAttributes(typeAttribute, inherit);
        }

        internal static AttributeUsageAttribute DefinitionAttribute(Type typeAttribute)
        {
            if (typeAttribute == null)
                throw new PRISATROArgNullException("typeAttribute");
            object[] usages = typeAttribute.GetCustomAttributes(typeof(AttributeUsageAttribute), true);
            return usages.Length > 0 ? (AttributeUsageAttribute)usages[0] : new AttributeUsageAttribute(AttributeTargets.All);
        }

        internal static bool IsHerited_Attribute(Type typeAttribute)
        {
            return DefinitionAttribute(typeAttribute).Inherited;
        }

        internal static Version GetAssemblyVersion(Assembly assembly)
        {
            return assembly.GetName().Version;
        }

        internal static string GetAssemblyFileVersion(Assembly assembly)
        {
            AssemblyFileVersionAttribute a = First<AssemblyFileVersionAttribute>(assembly);
            return a != null ? a.Version : GetAssemblyVersion(assembly).ToString();
        }

        internal static string GetAssemblyCompany(Assembly assembly)
        {
            AssemblyCompanyAttribute a = First<AssemblyCompanyAttribute>(assembly);
            return a != null ? a.Company : string.Empty;
        }

        private static T First<T>(Assembly assembly) where T : Attribute
        {
            object[] found = assembly.GetCustomAttributes(typeof(T), true);
            return found.Length > 0 ? (T)found[0] : null;
        }

        internal static string GetAssemblyTitle(Assembly assembly)
        {
            AssemblyTitleAttribute a = First<AssemblyTitleAttribute>(assembly);
            return a != null ? a.Title : assembly.GetName().Name;
        }

        internal static string GetAssemblyConfiguration(Assembly assembly)
        {
            AssemblyConfigurationAttribute a = First<AssemblyConfigurationAttribute>(assembly);
            return a != null ? a.Configuration : string.Empty;
        }

        internal static string GetAssemblyProduct(Assembly assembly)
        {
            AssemblyProductAttribute a = First<AssemblyProductAttribute>(assembly);
            return a != null ? a.Product : string.Empty;
        }

        internal static string GetAssemblyCopyright(Assembly assembly)
        {
            AssemblyCopyrightAttribute a = First<AssemblyCopyrightAttribute>(assembly);
            return a != null ? a.Copyright : string.Empty;
        }

        internal static string GetAssemblyTrademark(Assembly assembly)
        {
            AssemblyTrademarkAttribute a = First<AssemblyTrademarkAttribute>(assembly);
            return a != null ? a.Trademark : string.Empty;
        }

        internal static string GetAssemblyCulture(Assembly assembly)
        {
            AssemblyCultureAttribute a = First<AssemblyCultureAttribute>(assembly);
            return a != null ? a.Culture : string.Empty;
        }

        internal static string GetAssemblyResume(Assembly assembly)
        {
            AssemblyResumeAttribute a = First<AssemblyResumeAttribute>(assembly);
            return a != null ? a.Resume : string.Empty;
        }

        /// <summary>The significant version rule of the assembly (Major.Minor when it declares none).</summary>
        internal static SignificantVersion GetDefinedSignificantVersion(Assembly assembly)
        {
            SignificantVersionAttribute a = First<SignificantVersionAttribute>(assembly);
            return (a ?? SignificantVersionAttribute.Default).SignificantVersion;
        }

        /// <summary>The version with the parts outside the rule set to zero.</summary>
        internal static Version GetSignificantVersion(Version version, SignificantVersion rule)
        {
            if (version == null)
                throw new PRISATROArgNullException("version");
            return new Version(
                (rule & SignificantVersion.Major) == SignificantVersion.Major ? version.Major : 0,
                (rule & SignificantVersion.Minor) == SignificantVersion.Minor ? version.Minor : 0,
                (rule & SignificantVersion.Build) == SignificantVersion.Build ? Math.Max(version.Build, 0) : 0,
                (rule & SignificantVersion.Revision) == SignificantVersion.Revision ? Math.Max(version.Revision, 0) : 0);
        }

        internal static Version GetSignificanFileVersion(Assembly assembly)
        {
            string fileVersion = StandardAttributeUtils.GetAssemblyFileVersion(assembly);
            Version version = string.IsNullOrEmpty(fileVersion) ? assembly.GetName().Version : new Version(fileVersion);
            return GetSignificantVersion(version, GetDefinedSignificantVersion(assembly));
        }

        internal static Guid GetGuid<T>(this T provider) where T : ICustomAttributeProvider
        {
            return GetGuid<T>(provider, Guid.Empty);
        }

        /// <summary>The Guid declared by the GuidAttribute of the provider (a type's own GUID otherwise).</summary>
        internal static Guid GetGuid<T>(this T provider, Guid defaultValue) where T : ICustomAttributeProvider
        {
            if (provider == null)
                throw new PRISATROArgNullException("provider");
            object[] found = provider.GetCustomAttributes(typeof(GuidAttribute), false);
            if (found.Length > 0)
                return new Guid(((GuidAttribute)found[0]).Value);
            return defaultValue;
        }

        internal static string GetDescription<T>(this T provider, string defaultValue, bool inherit) where T : ICustomAttributeProvider
        {
            if (provider == null)
                throw new PRISATROArgNullException("provider");
            object[] found = provider.GetCustomAttributes(typeof(DescriptionAttribute), inherit);
            return found.Length > 0 ? ((DescriptionAttribute)found[0]).Description : defaultValue;
        }

        internal static T GetCustomAttributesNotAllowMultiple<T, A>(this A instance) where T : _Attribute where A : ICustomAttributeProvider
        {
            return StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<T, A>(instance);
        }
    }
}
