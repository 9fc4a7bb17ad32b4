/*
 * Assembly-level attribute, allowed several times, describing one dependent assembly by name with
 * an optional file version and comparison mode, plus how it is checked. When built declaratively
 * from names and version strings, it starts unloaded. When built from a loaded Assembly,
 * SetAssembly fills in the file version, resolves the comparison mode and computes the significant
 * version string. _ControlerAssembliesDependent collects these entries and later compares files on
 * disk against SignificantVersion using CompareMode.
 */
#region NameSpaces
using System;
using System.Diagnostics;
using System.Security;
using System.Reflection;

using Ox.Framework.Sys.Utils;
using XException=Ox.Framework.Sys.XException;

using Ox.Framework.Sys;
using Ox.Framework.Sys.References;
using Ox.Framework.Sys.Converts;
using Ox.Framework.Sys.Security;
using Ox.Framework.Sys.Module;
using Ox.Framework.Sys.Module.Classes;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.Serializations;
using Ox.Framework.Sys.ItemClasse;
using Ox.Framework.Sys.PRISATROReflection;
using Ox.Framework.Sys.StructureTable;
using Ox.Framework.Sys.Utils.TypeSystem;
using Ox.Framework.Sys.Toolbox.Security.OxSecurity;
using Ox.Framework.Sys.Toolbox.Security.OxSecurity.OxIntellectualProperty;
using Ox.Framework.Sys.Toolbox.Security.OxCryptographic;
using Ox.Framework.Sys.Toolbox.Security.OxNetworkCredential;
using Ox.Framework.Sys.Toolbox.Binding;
using Ox.Framework.Sys.Toolbox.Collections;
using Ox.Framework.Sys.Toolbox.StructureTable;
using Ox.Framework.Drawing.Utils;
using Ox.Framework.Sys.Module.ModuleSecurity;
using Ox.Framework.Sys.Interfaces.Events;

using Ox.Sys.ModelException;
using Ox.Sys.JalsaLio.Handler;
using Ox.Sys.JalsaLio.Providers;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Helpers;
using Ox.Sys.JalsaLio;
using XMessageDefines=Ox.Sys.JalsaLio.Defines.ClassDefines;

using Ox.Sys.ModelException.ArgumentNull;
using Ox.Sys.ModelException.State;
using Ox.Sys.ModelException.Technical;
using Ox.Sys.OxComponentModel.OxPlugIn;

#endregion

namespace Ox.Sys.OxComponentModel
{
    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = true, Inherited = false)]
    [DebuggerDisplay("AssemblyName = {AssemblyName}; FileVersion = {FileVersion}")]
    public class RegistryAssemblyDependentAttribute : AssemblyDependentAttribute, IOxAssemblyDependentInfo, IITCInfosFileAssembly
    {
        
        #region Fields

        private string assemblyName;
        
        /// <summary>
        /// Explicit request to load; AutoLoadAssembly also reports true whenever no version is
        /// defined.
        /// </summary>
        private bool autoLoadAssembly;
        private string version;
        /// <summary>
        /// Set by SetAssembly and exposed through IITCInfosFileAssembly.IsLoad; the controller
        /// reads it to fill a declared entry only once.
        /// </summary>
        private bool isLoad;
        /// <summary>
        /// Null until SetAssembly runs; afterwards it holds the version string derived from the
        /// file version and the comparison mode.
        /// </summary>
        private string significantVersion;
        private AssemblyDependentCheckMode checkMode;
        #endregion

        public AssemblyDependentCheckMode CheckMode 
        {
            get { return checkMode; }
            set { checkMode = value; }
        }

        #region Properties


        public string FileVersion
        {
            get { return version; }
        }

        public bool VersionIsDefined
        {
            get { return !STRUtils.IsNullOrEmptyOrWhiteSpace(version); }
        }

        /// <summary>
        /// True when set explicitly or when the version is null, empty or blank, because
        /// SetAssembly then fills the version from the loaded file.
        /// </summary>
        public bool AutoLoadAssembly
        {
            get { return autoLoadAssembly || !VersionIsDefined; }
            set { autoLoadAssembly = value; }
        }

        public string AssemblyName
        {
            get { return assemblyName; }
        }
        #endregion

        #region Constructer
        
        public RegistryAssemblyDependentAttribute(Assembly assembly, IOxSettingAssembliesDependent defaultValue)
            : base(null)
	    {
            assemblyName = assembly.GetName().Name;
            SetAssembly(assembly, defaultValue);
            checkMode = AssemblyDependentCheckMode.CheckIfExist;
        }
        
        internal void SetAssembly(Assembly assembly, IOxSettingAssembliesDependent defaultValue)
        {
            isLoad = true;
            // A version given in the attribute wins over the file version of the loaded assembly.
            if (!VersionIsDefined)
            {
                version = StandardAttributeUtils.GetAssemblyFileVersion(assembly);
            }

            if (!CompareMode.HasValue)
            {
                if (!defaultValue.CompareMode.HasValue)
                {
                    CompareMode = StandardAttributeUtils.GetDefinedSignificantVersion(assembly);
                }
                else
                {
                    CompareMode = defaultValue.CompareMode;
                }
            }

            // CompareMode.Value throws if none of the steps above produced a value.
            significantVersion = StandardAttributeUtils.GetSignificantVersion(new Version(version), CompareMode.Value).ToString();
        }


        public RegistryAssemblyDependentAttribute(string assemblyName, SignificantVersion? significantVersion) 
            : this(assemblyName, null, significantVersion)
	    {
	    }

        public RegistryAssemblyDependentAttribute(string assemblyName)
            : this(assemblyName, null, null)
        {
        }

        public RegistryAssemblyDependentAttribute(string assemblyName, string version)
            : this(assemblyName, version,null)
        {
        }

        /// <summary>
        /// All declarative constructors end here; they leave isLoad false and SignificantVersion
        /// null until SetAssembly is called.
        /// </summary>
        public RegistryAssemblyDependentAttribute(string assemblyName, string version, SignificantVersion? significantVersion)
            : base(significantVersion)
        {
            this.assemblyName = assemblyName;
            this.version = version;
            this.checkMode = AssemblyDependentCheckMode.CheckIfExist;
        }
        #endregion

        public string SignificantVersion
        {
            get { return significantVersion; }
        }


        #region IITCInfosFileAssembly Membres

        /// <summary>
        /// No path is recorded for these entries; the property always answers an empty string.
        /// </summary>
        string IITCInfosFileAssembly.CodeBase
        {
            get { return string.Empty; }
        }

        bool IITCInfosFileAssembly.IsLoad
        {
            get { return isLoad; }
        }

        #endregion

        #region IOxAssemblyDependentInfo Membres


        /// <summary>
        /// Reads CompareMode.Value, so it throws InvalidOperationException while CompareMode has no
        /// value.
        /// </summary>
        SignificantVersion IOxAssemblyDependentInfo.CompareMode
        {
            get { return CompareMode.Value; }
        }

        #endregion

    }
}
