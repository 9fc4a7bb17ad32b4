/*
 * Reads standard .NET attributes from assemblies, types and other ICustomAttributeProvider members
 * and turns them into plain values such as version strings, descriptions, browsability and
 * attribute-usage flags. Many lookups are forwarded to _StandardAttributeUtils. The methods whose
 * code is shown add default values when no attribute is present, join version parts according to
 * SignificantVersion flags, and test AttributeTargets bits. Single-attribute reads go through
 * GetCustomAttributesNotAllowMultiple. By default it asks IsHerited_Attribute whether to search
 * base members, and it throws when more than one instance is found.
 */
namespace Ox.Framework.Sys.Utils
{
	using System.Runtime.InteropServices;
    using System.Reflection;
    using System.ComponentModel;
    using System.Diagnostics;
    using System;
    using System.Collections.Generic;

    public static class StandardAttributeUtils
    {
        private const string STR_TypeAttribut = "typeAttribut";
        
        private const string STR_Provider = "provider";
        
        static StandardAttributeUtils()
        {
        }
        
        #region IsDebuggable

        /// <summary>
        /// Reads the one DebuggableAttribute on the assembly and reports whether JIT tracking is
        /// on. An assembly without the attribute gives false, and one with more than one instance
        /// throws from GetCustomAttributesNotAllowMultiple.
        /// </summary>
        public static bool IsDebuggable(Assembly assembly)
        {
            DebuggableAttribute attribute = GetCustomAttributesNotAllowMultiple<DebuggableAttribute, Assembly>(assembly);
            if ((attribute != null))
            {
                return attribute.IsJITTrackingEnabled;
            }
            return false;
        }
        #endregion

        #region Version

        public static Version GetSignificantVersion(Version version, SignificantVersion significantVersion)
        {
            return _StandardAttributeUtils.GetSignificantVersion(version, significantVersion);
        }

        public static Version GetSignificanFileVersion(Assembly assembly)
        {
            return _StandardAttributeUtils.GetSignificanFileVersion(assembly);
        }

        /// <summary>
        /// Takes the assembly name's version and passes it, with the significance defined for that
        /// assembly, to GetSignificantVersion.
        /// </summary>
        public static Version GetSignificantAssemblyVersion(Assembly assembly)
        {
            return GetSignificantVersion(GetAssemblyVersion(assembly), GetDefinedSignificantVersion(assembly));
        }
        
        /// <summary>
        /// Takes the file version, not the assembly version, and formats it using the assembly's
        /// defined significance.
        /// </summary>
        public static string GetStringSignificantFileVersion(Assembly assembly)
        {
            return GetStringSignificantVersion(GetSignificanFileVersion(assembly), GetDefinedSignificantVersion(assembly));
        }
        
        public static string GetStringSignificantVersion(Version l_Version, SignificantVersion l_SignificantVersion)
        {
            List<string> listStr = new List<string>(4);
            if ((l_SignificantVersion & SignificantVersion.Major) == SignificantVersion.Major)
            {
                listStr.Add(l_Version.Major.ToString());
            }
            if ((l_SignificantVersion & SignificantVersion.Minor) == SignificantVersion.Minor)
            {
                listStr.Add(l_Version.Minor.ToString());
            }
            if ((l_SignificantVersion & SignificantVersion.Build) == SignificantVersion.Build)
            {
                listStr.Add(l_Version.Build.ToString());
            }
            if ((l_SignificantVersion & SignificantVersion.Revision) == SignificantVersion.Revision)
            {
                listStr.Add(l_Version.Revision.ToString());
            }
            return STRUtils.ArrayStringToString(listStr.ToArray(), '.');
        }
        
        /// <summary>
        /// Applies the defined significance twice: once to build the Version and again to choose
        /// which parts to print.
        /// </summary>
        public static string GetStringSignificantAssemblyVersion(Assembly assembly)
        {
            return GetStringSignificantVersion(GetSignificantAssemblyVersion(assembly), GetDefinedSignificantVersion(assembly));
        }

        public static SignificantVersion GetDefinedSignificantVersion(Assembly assembly)
        {
            return _StandardAttributeUtils.GetDefinedSignificantVersion(assembly);
        }
        
        /// <summary>
        /// Returns the version from the assembly's identity, which can differ from the file version
        /// read by GetAssemblyFileVersion.
        /// </summary>
        public static Version GetAssemblyVersion(Assembly assembly)
        {
            return assembly.GetName().Version;
        }
        
        public static string GetAssemblyResume(Assembly assembly)
        {
            return _StandardAttributeUtils.GetAssemblyResume(assembly);
        }
        
        public static Version GetAssemblyFileVersionToVersion(Assembly assembly)
        {
            return new Version(GetAssemblyFileVersion(assembly));
        }
        
        /// <summary>
        /// Searches with inherit set to true and returns the first attribute's text, or
        /// string.Empty when CollectionUtils.IsElementArray rejects the result.
        /// GetAssemblyDescription and GetAssemblyCompany follow the same pattern.
        /// </summary>
        public static string GetAssemblyFileVersion(Assembly assembly)
        {
            AssemblyFileVersionAttribute[] attributes = GetCustomAttributes<AssemblyFileVersionAttribute, Assembly>(assembly, true);
            if (CollectionUtils.IsElementArray(attributes))
            {
                return attributes[0].Version;
            }
            return string.Empty;
        }
        
        public static string GetAssemblyCulture(Assembly assembly)
        {
            return _StandardAttributeUtils.GetAssemblyCulture(assembly);
        }
        
        public static string GetAssemblyDescription(Assembly assembly)
        {
            AssemblyDescriptionAttribute[] attributes = GetCustomAttributes<AssemblyDescriptionAttribute, Assembly>(assembly, true);
            if (CollectionUtils.IsElementArray(attributes))
            {
                return attributes[0].Description;
            }
            return string.Empty;
        }
        
        public static string GetAssemblyTrademark(Assembly assembly)
        {
            return _StandardAttributeUtils.GetAssemblyTrademark(assembly);
        }
        
        public static string GetAssemblyCopyright(Assembly assembly)
        {
            return _StandardAttributeUtils.GetAssemblyCopyright(assembly);
        }
        
        public static string GetAssemblyProduct(Assembly assembly)
        {
            return _StandardAttributeUtils.GetAssemblyProduct(assembly);
        }
        
        public static string GetAssemblyCompany(Assembly assembly)
        {
            AssemblyCompanyAttribute[] attributes = GetCustomAttributes<AssemblyCompanyAttribute, Assembly>(assembly, true);
            if (CollectionUtils.IsElementArray(attributes))
            {
                return attributes[0].Company;
            }
            return string.Empty;
        }
        
        public static string GetAssemblyConfiguration(Assembly assembly)
        {
            return _StandardAttributeUtils.GetAssemblyConfiguration(assembly);
        }

        public static string GetAssemblyTitle(Assembly assembly)
        {
            return _StandardAttributeUtils.GetAssemblyTitle(assembly);
        }
        #endregion 

        #region Guid

        public static Guid GetGuid<T>(T in_Provider) where T : ICustomAttributeProvider
        {
            return _StandardAttributeUtils.GetGuid<T>(in_Provider);
        }

        /// <summary>
        /// Forwards to _StandardAttributeUtils with a caller-chosen fallback for when no value is
        /// found.
        /// </summary>
        public static Guid GetGuid<T>(T in_Provider, Guid in_DefautValue) where T : ICustomAttributeProvider
        {
            return _StandardAttributeUtils.GetGuid<T>(in_Provider, in_DefautValue);
        }
        #endregion

        #region Description

        /// <summary>
        /// Searches inherited attributes by default, and the next overload supplies the framework's
        /// DescriptionAttribute.Default text as the fallback.
        /// </summary>
        public static string GetDescription<T>(T in_Provider) where T : ICustomAttributeProvider
        {
            return GetDescription<T>(in_Provider, true);
        }

        public static string GetDescription<T>(T in_Provider, bool in_Inherit) where T : ICustomAttributeProvider
        {
            return GetDescription<T>(in_Provider, DescriptionAttribute.Default.Description, in_Inherit);
        }

        public static string GetDescription<T>(T in_Provider, string in_DefautValue, bool in_Inherit) where T : ICustomAttributeProvider
        {
            return _StandardAttributeUtils.GetDescription<T>(in_Provider, in_DefautValue, in_Inherit);
        }
        #endregion

        #region Browsable

        /// <summary>
        /// Defaults to an inherited search and to BrowsableAttribute.Default, which is browsable. A
        /// member with no attribute is therefore treated as visible.
        /// </summary>
        public static bool IsBrowsable<T>(T in_Provider) where T : ICustomAttributeProvider
        {
            return IsBrowsable<T>(in_Provider, true);
        }

        public static bool IsBrowsable<T>(T in_Provider, bool in_Inherit) where T : ICustomAttributeProvider
        {
            return IsBrowsable<T>(in_Provider, BrowsableAttribute.Default.Browsable, in_Inherit);
        }

        /// <summary>
        /// Uses the first BrowsableAttribute found and ignores any others. When none is found, it
        /// returns the caller's default.
        /// </summary>
        public static bool IsBrowsable<T>(T in_Provider, bool in_DefautValue, bool in_Inherit) where T : ICustomAttributeProvider
        {
            BrowsableAttribute[] attributes = GetCustomAttributes<BrowsableAttribute, T>(in_Provider, in_Inherit);
            bool returnValue;
            if (CollectionUtils.IsElementArray(attributes))
            {
                returnValue = attributes[0].Browsable;
            }
            else
            {
                returnValue = in_DefautValue;
            }
            return returnValue;
        }
        #endregion

        #region AttributeUsageAttribute

        #region Cible

        /// <summary>
        /// Each Type overload reads the ValidOn targets from the attribute's AttributeUsage
        /// definition and tests one flag with the matching AttributeTargets overload.
        /// </summary>
        public static bool For_Assembly(Type typeAttribute)
        {
            return For_Assembly(Utilsation_Attribute(typeAttribute));
        }

        public static bool For_Module(Type typeAttribute)
        {
            return For_Module(Utilsation_Attribute(typeAttribute));
        }

        public static bool For_Class(Type typeAttribute)
        {
            return For_Class(Utilsation_Attribute(typeAttribute));
        }

        public static bool For_Struct(Type typeAttribute)
        {
            return For_Struct(Utilsation_Attribute(typeAttribute));
        }

        public static bool For_Enum(Type typeAttribute)
        {
            return For_Enum(Utilsation_Attribute(typeAttribute));
        }

        public static bool For_Constructor(Type typeAttribute)
        {
            return For_Constructor(Utilsation_Attribute(typeAttribute));
        }

        public static bool For_Method(Type typeAttribute)
        {
            return For_Method(Utilsation_Attribute(typeAttribute));
        }

        public static bool For_Property(Type typeAttribute)
        {
            return For_Property(Utilsation_Attribute(typeAttribute));
        }

        public static bool For_Field(Type typeAttribute)
        {
            return For_Field(Utilsation_Attribute(typeAttribute));
        }

        public static bool For_Event(Type typeAttribute)
        {
            return For_Event(Utilsation_Attribute(typeAttribute));
        }

        public static bool For_Interface(Type typeAttribute)
        {
            return For_Interface(Utilsation_Attribute(typeAttribute));
        }

        public static bool For_Parameter(Type typeAttribute)
        {
            return For_Parameter(Utilsation_Attribute(typeAttribute));
        }

        public static bool For_Delegate(Type typeAttribute)
        {
            return For_Delegate(Utilsation_Attribute(typeAttribute));
        }

        public static bool For_ReturnValue(Type typeAttribute)
        {
            return For_ReturnValue(Utilsation_Attribute(typeAttribute));
        }

        public static bool For_GenericParameter(Type typeAttribute)
        {
            return For_GenericParameter(Utilsation_Attribute(typeAttribute));
        }

        public static bool For_All(Type typeAttribute)
        {
            return For_All(Utilsation_Attribute(typeAttribute));
        }

        /// <summary>
        /// Each AttributeTargets overload is true only when its flag is set in def. For example,
        /// def = Class|Method gives true for For_Class and For_Method and false for For_Struct.
        /// </summary>
        public static bool For_Assembly(AttributeTargets def)
        {
            return ((AttributeTargets.Assembly & def) == AttributeTargets.Assembly);
        }
        
        public static bool For_Module(AttributeTargets def)
        {
            return ((AttributeTargets.Module & def) == AttributeTargets.Module);
        }
        
        public static bool For_Class(AttributeTargets def)
        {
            return ((AttributeTargets.Class & def) == AttributeTargets.Class);
        }
        
        public static bool For_Struct(AttributeTargets def)
        {
            return ((AttributeTargets.Struct & def) == AttributeTargets.Struct);
        }
        
        public static bool For_Enum(AttributeTargets def)
        {
            return ((AttributeTargets.Enum & def) == AttributeTargets.Enum);
        }
        
        public static bool For_Constructor(AttributeTargets def)
        {
            return ((AttributeTargets.Constructor & def) == AttributeTargets.Constructor);
        }

        public static bool For_Method(AttributeTargets def)
        {
            return ((AttributeTargets.Method & def) == AttributeTargets.Method);
        }
        
        public static bool For_Property(AttributeTargets def)
        {
            return ((AttributeTargets.Property & def) == AttributeTargets.Property);
        }
        
        public static bool For_Field(AttributeTargets def)
        {
            return ((AttributeTargets.Field & def) == AttributeTargets.Field);
        }
        
        public static bool For_Event(AttributeTargets def)
        {
            return ((AttributeTargets.Event & def) == AttributeTargets.Event);
        }
        
        public static bool For_Interface(AttributeTargets def)
        {
            return ((AttributeTargets.Interface & def) == AttributeTargets.Interface);
        }
        
        public static bool For_Parameter(AttributeTargets def)
        {
            return ((AttributeTargets.Parameter & def) == AttributeTargets.Parameter);
        }

        public static bool For_Delegate(AttributeTargets def)
        {
            return ((AttributeTargets.Delegate & def) == AttributeTargets.Delegate);
        }
        
        public static bool For_ReturnValue(AttributeTargets def)
        {
            return ((AttributeTargets.ReturnValue & def) == AttributeTargets.ReturnValue);
        }
        
        public static bool For_GenericParameter(AttributeTargets def)
        {
            return ((AttributeTargets.GenericParameter & def) == AttributeTargets.GenericParameter);
        }
        
        /// <summary>
        /// Requires every bit of AttributeTargets.All, so any target missing from def makes the
        /// result false, even when many others are set.
        /// </summary>
        public static bool For_All(AttributeTargets def)
        {
            return ((AttributeTargets.All & def) == AttributeTargets.All);
        }
        
        #endregion
        /// <summary>
        /// Reports the AllowMultiple setting from the attribute type's usage definition.
        /// </summary>
        public static bool MultiUsage_Attribute(Type typeAttribute)
        {
            return DefinitionAttribute(typeAttribute).AllowMultiple;
        }

        public static bool IsHerited_Attribute(Type typeAttribute)
        {
            return _StandardAttributeUtils.IsHerited_Attribute(typeAttribute);
        }

        /// <summary>
        /// Returns the full ValidOn mask, which the For_ methods test one flag at a time.
        /// </summary>
        public static AttributeTargets Utilsation_Attribute(Type typeAttribute)
        {
            return DefinitionAttribute(typeAttribute).ValidOn;
        }
        public static AttributeUsageAttribute DefinitionAttribute(Type typeAttribute)
        {
            return _StandardAttributeUtils.DefinitionAttribute(typeAttribute);
        }
        #endregion 

        #region Récupération des attributs
        
        /// <summary>
        /// Lets the attribute's own Inherited usage setting decide whether base members are
        /// searched.
        /// </summary>
        public static T GetCustomAttributesNotAllowMultiple<T, A>(A instance) where T : _Attribute where A : ICustomAttributeProvider
        {
            return GetCustomAttributesNotAllowMultiple<T, A>(instance, IsHerited_Attribute(typeof(T)));
        }

        /// <summary>
        /// Returns the single attribute found. More than one instance throws a
        /// PRISATROArgumentException naming the type. When CollectionUtils.IsElementArray rejects
        /// the array, it returns default(T), which is null for attribute classes.
        /// </summary>
        public static T GetCustomAttributesNotAllowMultiple<T, A>(A instance, bool inherit) where T : _Attribute where A : ICustomAttributeProvider
        {
            T[] aies = GetCustomAttributes<T, A>(instance, inherit);
            if (CollectionUtils.IsElementArray(aies))
            {
                if (aies.Length <= 1)
                {
                    return aies[0];
                }
                throw new PRISATROArgumentException(typeof(T).FullName + " is AllowMultiple = true");
            }
            return default(T);
        }

        public static T[] GetCustomAttributes<T, A>(A instance) where T : _Attribute where A : ICustomAttributeProvider
        {
            return _StandardAttributeUtils.GetCustomAttributes<T, A>(instance);
        }
        
        public static T[] GetCustomAttributes<T, A>(A instance, bool inherit) where T : _Attribute where A : ICustomAttributeProvider
        {
            return _StandardAttributeUtils.GetCustomAttributes<T, A>(instance, inherit);
        }
        
        /// <summary>
        /// Like the generic overload above, it takes the inherit flag from the attribute type's
        /// usage definition instead of asking the caller.
        /// </summary>
        public static object[] GetCustomAttributes(Type typeAttribute, object instance)
        {
            return _StandardAttributeUtils.GetCustomAttributes(typeAttribute, instance, IsHerited_Attribute(typeAttribute));
        }
        
        

        public static object[] GetCustomAttributes(Type typeAttribut, object instance, bool inherit)
        {
            return _StandardAttributeUtils.GetCustomAttributes(typeAttribut, instance, inherit);
        }
        
        /// <summary>
        /// Untyped form of the generic single-attribute read: it returns the one object found,
        /// throws when there are several, and returns null when IsElementArray rejects the array.
        /// </summary>
        public static object GetCustomAttributesNotAllowMultiple(Type typeAttribute, object instance, bool inherit)
        {
            object[] aies = GetCustomAttributes(typeAttribute, instance, inherit);
            if (CollectionUtils.IsElementArray(aies))
            {
                if (aies.Length <= 1)
                {
                    return aies[0];
                }
                throw new PRISATROArgumentException(typeAttribute.FullName + " is AllowMultiple = true");
            }
            return null;
        }
#endregion 
    }
}
