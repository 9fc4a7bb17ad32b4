/*
 * Single assembly-level attribute holding the defaults used when dependent assemblies are tracked.
 * Its CompareMode is the fallback that RegistryAssemblyDependentAttribute.SetAssembly takes when
 * an entry has none. DependentDllType selects which kinds of registered module the controller
 * tracks automatically.
 */
#region NameSpaces
using System;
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
    [AttributeUsage(System.AttributeTargets.Assembly, AllowMultiple = false, Inherited = false)]
    public sealed class SettingAssembliesDependentAttribute : AssemblyDependentAttribute, IOxSettingAssembliesDependent
    {
        #region Fields
        /// <summary>
        /// Tested by _ControlerAssembliesDependent against Kernel, RemoteContract, Driver and
        /// Contract. Each of those types it includes makes modules of that type join the dependent
        /// list with AlwaysCheck.
        /// </summary>
        private OxDependentDllType dependentDllType;
        #endregion

        #region Properties


        public OxDependentDllType DependentDllType
        {
            get { return dependentDllType; }
            set { dependentDllType = value; }
        }
        #endregion

        #region Constructer

        /// <summary>
        /// Also built directly by _ControlerAssembliesDependent when the entry assembly carries no
        /// such attribute, so the defaults then come from this constructor.
        /// </summary>
        public SettingAssembliesDependentAttribute()
            : base(null)
        {
            dependentDllType = OxDependentDllType.Default;
        }

        /// <summary>
        /// Passes the optional significant version to the base; the parameterless form passes null
        /// instead.
        /// </summary>
        public SettingAssembliesDependentAttribute(SignificantVersion? significantVersion)
            : base(significantVersion)
        {
            dependentDllType = OxDependentDllType.Default;
        }
        #endregion
    }
}
