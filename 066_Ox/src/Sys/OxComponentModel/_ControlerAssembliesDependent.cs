/*
 * Keeps the list of assemblies a domain depends on and checks the files of a plug-in directory
 * against it. The constructor reads settings and declared RegistryAssemblyDependentAttribute
 * entries from the entry assembly, loads those marked for auto-load and picks which module types
 * to track. Once the context raises Initialization, already registered modules of those types are
 * added, and OnLoadModule keeps the list current as more load. ValidateDependencyAssemblies finds
 * each dependency's file in the plug-in's subdirectory, compares versions and returns an error
 * result with a report, or null. The table is wrapped as synchronized because event handlers write
 * to it after construction.
 */
#region NameSpaces
using System;
using System.Collections;
using System.Security;
using System.Security.Permissions;
using System.Reflection;
using System.Text;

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
using Ox.Framework.Sys.RegisterClasse;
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
    #region _ControlerAssembliesDependent Class
    /// <summary>
    /// Assure la cohorence des IOxAssemblyDependentInfo
    /// </summary>
    [ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
    internal sealed class _ControlerAssembliesDependent : IOxControlerAssembliesDependent
    {
        #region Deffine
        const string UnAuthorizedLoadPlugIn = "Unautorized load plugin Directory Appplication";
        #endregion

        #region Fields
        /// <summary>
        /// Provides the entry assembly, the Initialization event and the only identity that
        /// ValidateDependencyAssemblies accepts.
        /// </summary>
        private IOxAppDomainContext context;
        
        /// <summary>
        /// Settings read from the entry assembly, or a default instance; passed to every
        /// SetAssembly call as the fallback compare mode.
        /// </summary>
        private IOxSettingAssembliesDependent defaultValue;
        
        /// <summary>
        /// Maps assembly name to RegistryAssemblyDependentAttribute, keyed through
        /// StringComparerCached.InsensitiveStringComparerInvariantCulture; replaced by a
        /// synchronized wrapper at the end of the constructor.
        /// </summary>
        private Hashtable _DependentAssemblies;

        private AssemblySearchProvider _SearchProvider;
 
        /// <summary>
        /// Used as a set of PRISATRODllType values, each stored as both key and value; only its
        /// keys are read.
        /// </summary>
        private Hashtable _FindDllType;
 
        #endregion
        
      
        /// <summary>
        /// Adds dllType to the set only when the settings' DependentDllType includes it according
        /// to IN.
        /// </summary>
        private void InitFindDllType(OxDependentDllType dependentDll, PRISATRODllType dllType)
        {
            if (dependentDll.IN(dllType))
            {
                _FindDllType[dllType] = dllType;
            }
        }

        #region Constructor

        public _ControlerAssembliesDependent(IOxAppDomainContext context)
	    {
            _DependentAssemblies = new Hashtable(StringComparerCached.InsensitiveStringComparerInvariantCulture);
            _SearchProvider = new AssemblySearchProvider();

            this.context = context;
            
            // The entry assembly is the only source read for settings and declared dependencies.
            Assembly entryAssembly =this.context.GetEntryAssembly();

            // les param par defaut
            defaultValue = StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<SettingAssembliesDependentAttribute, Assembly>(entryAssembly, false);
            if (defaultValue == null)
            {
                defaultValue = new SettingAssembliesDependentAttribute();
            }

            // les dependentInfo definit
            RegistryAssemblyDependentAttribute[] asmDependentsInfos = StandardAttributeUtils.GetCustomAttributes<RegistryAssemblyDependentAttribute, Assembly>(entryAssembly, false);

            if (asmDependentsInfos.IsElementArray())
            {
                foreach( RegistryAssemblyDependentAttribute dependentInfo in asmDependentsInfos)
                {
                    // Hashtable.Add throws ArgumentException on a repeated key, so two attributes
                    // naming the same assembly, under the comparer's rules, make the constructor
                    // fail.
                    _DependentAssemblies.Add(dependentInfo.AssemblyName, dependentInfo);

                    if( dependentInfo.AutoLoadAssembly )
                    {
                        // Loads the named assembly now and fills its version and compare mode from
                        // it. Entries with a declared version and no AutoLoadAssembly wait for
                        // OnLoadModule.
                        dependentInfo.SetAssembly(AssemblyUtils.Load(dependentInfo.AssemblyName), defaultValue);
                    }
                }
            }
            _FindDllType = new Hashtable();
            // Four fixed calls, so only these four module types can be tracked automatically.
            InitFindDllType(defaultValue.DependentDllType, PRISATRODllType.Kernel);
            InitFindDllType(defaultValue.DependentDllType, PRISATRODllType.RemoteContract);
            InitFindDllType(defaultValue.DependentDllType, PRISATRODllType.Driver);
            InitFindDllType(defaultValue.DependentDllType, PRISATRODllType.Contract);

            // The handler reads the field when it runs, so it works on the synchronized wrapper
            // installed just below.
            context.Initialization += new EventHandler(context_Initialization);

            // version thread Safe
            _DependentAssemblies = Hashtable.Synchronized(_DependentAssemblies);
        }
        #endregion

        void context_Initialization(object sender, EventArgs e)
        {
            // Adds every module of each selected type already known to ControlerRegisterClass. The
            // indexer replaces any declared entry of the same name, and the new entry uses
            // AlwaysCheck.
            foreach (DictionaryEntry o in _FindDllType)
            {
                PRISATROInfosModule[] b = ControlerRegisterClass.GetModules((PRISATRODllType)o.Key);
                if( b.IsElementArray() )
                {
                    foreach( PRISATROInfosModule infosModule in b )
                    {
                        _DependentAssemblies[infosModule.InfosAssembly.AssemblyName] = new RegistryAssemblyDependentAttribute(infosModule.Module, defaultValue) { CheckMode = AssemblyDependentCheckMode.AlwaysCheck};
                    }
                }
            }
            
            // Configurer le module akternatif 
            ControlerRegisterClass.OnLoadModule += new ModuleLoadHandler(ControlerRegisterClass_OnLoadModule);
        }

        void ControlerRegisterClass_OnLoadModule(object o, ModuleLoadArgs e)
        {
            // For later loads, a declared entry not yet loaded takes its version from the module
            // and one already loaded is left as is. An unknown module is added only if its type is
            // in the selected set.
            if (_DependentAssemblies.Contains(e.ModuleLoad.InfosAssembly.AssemblyName))
            {
                IITCInfosFileAssembly a = (IITCInfosFileAssembly)_DependentAssemblies[e.ModuleLoad.InfosAssembly.AssemblyName];
                if (!a.IsLoad)
                {
                    ((RegistryAssemblyDependentAttribute)a).SetAssembly(e.ModuleLoad.Module, defaultValue);   
                }
            }
            else if( _FindDllType.Contains(e.ModuleLoad.DllType) )
            {
                _DependentAssemblies[e.ModuleLoad.InfosAssembly.AssemblyName] = new RegistryAssemblyDependentAttribute(e.ModuleLoad.Module, defaultValue) { CheckMode = AssemblyDependentCheckMode.AlwaysCheck };
            }
        }
        #region IOxControlerAssembliesDependent Membres

        public IOxAssemblyDependentInfo[] GetDependentAssemblies()
        {
            // Returns a snapshot; entries added later by OnLoadModule do not appear in an array
            // already returned.
            return  _DependentAssemblies.Values.CopyToArray<IOxAssemblyDependentInfo>();
        }

        #endregion

        #region IITCSyncClasse
        /// <summary>
        /// The wrapper's SyncRoot; lock it when several reads or writes must not interleave with
        /// the event handlers.
        /// </summary>
        public object SyncRoot
        {
            get
            {
                return _DependentAssemblies.SyncRoot;
            }
        }

        public bool IsSynchronized
        {
            get
            {
                return _DependentAssemblies.IsSynchronized;
            }
        }
        #endregion

        public IITCAssemblySearchProvider AssemblySearchProvider
        {
            get {
                return _SearchProvider;  
            }
        }

        /// <summary>
        /// Returns true when the versions differ. Both the file version and SignificantVersion must
        /// parse as System.Version, which holds once SetAssembly has run for the entry. Any nonzero
        /// result of CompareVersion counts as a failure: 1 is reported with '&gt;', every other
        /// nonzero value with '&lt;'.
        /// </summary>
        private bool CheckVersion(string  assemblyFile, IOxAssemblyDependentInfo assemblyDependentInfo, System.Text.StringBuilder report)
        {
            Version fileVersion = new Version(assemblyFile.GetFileVersion());
            Version compareVersion = new Version(assemblyDependentInfo.SignificantVersion);


            int compare = ClassUtils.CompareVersion(assemblyDependentInfo.CompareMode, fileVersion, compareVersion);

            bool result = compare != 0;
            if (result)
            {
                if (compare == 1)
                {
                    report.AppendLine("Invalide version " + assemblyFile.ExtractFileName() + "(" + fileVersion.ToString() + ">" + assemblyDependentInfo.SignificantVersion + ")");
                }
                else
                {
                    report.AppendLine("Invalide version " + assemblyFile.ExtractFileName() + "(" + fileVersion.ToString() + "<" + assemblyDependentInfo.SignificantVersion + ")");
                }
            }
            return result;
        }

        public IResult ValidateDependencyAssemblies(IOxIdentityAppDomain identity, string filePlugIn, IOxPlugInLoaderSetup  setup)
        {
 
            // Only the identity of this controller's own domain may run the check; any identity
            // that Equals rejects gets OxSecurityException.
            if (!context.IdentityAppDomain.Equals(identity))
            {
                throw new OxSecurityException("unhautorized ValidateDependencyAssemblies");

            }
           
            string subDirectory = filePlugIn.ExtractDirFileName();
            // subDirectory is used both to classify the plug-in location against the domain's base
            // directory and to look up each dependency file.
            OxPlugInExecutionMode type = OxPlugInLoaderHelper.GetExecutionMode(AppDomain.CurrentDomain.BaseDirectory, subDirectory);

            switch (type)
            {
                case OxPlugInExecutionMode.DirectoryApp:
                case OxPlugInExecutionMode.ApplicationData:
                case OxPlugInExecutionMode.CommonApplicationData:
                case OxPlugInExecutionMode.DirectoryTemp:
                case OxPlugInExecutionMode.Other:
                    break;
                // Any execution mode other than the five listed throws OxTechnicalException
                // carrying the mode's name.
                default:
                    throw new OxTechnicalException(type.ToString());
            }

            IOxAssemblyDependentInfo [] assembliesDependent=GetDependentAssemblies();
            StringBuilder report = new StringBuilder();
            // Accumulated with |=, so every entry is checked and reported rather than stopping at
            // the first mismatch.
            bool result = false;
            foreach (IOxAssemblyDependentInfo assemblyDependentInfo in assembliesDependent)
            {
                String assemblyFile = AssemblySearchProvider.GetAssemblyFile(assemblyDependentInfo.AssemblyName, subDirectory);
                // Under CheckIfExist, a missing file adds a report line listing the candidate
                // files from BuildAssembliesFile. Other modes skip a missing file and check only
                // files that are present.
                if (assemblyDependentInfo.CheckMode == AssemblyDependentCheckMode.CheckIfExist)
                {
                    if (assemblyFile == null)
                    {
                        report.AppendLine("Not found : " + AssemblySearchProvider.BuildAssembliesFile(assemblyDependentInfo.AssemblyName, subDirectory).ArrayStringToString(", "));

                    }
                    else
                    {
                        result |= CheckVersion(assemblyFile, assemblyDependentInfo, report);
                    }
                }
                else
                {
                    if (assemblyFile != null)
                    {
                        result |= CheckVersion(assemblyFile, assemblyDependentInfo, report);
                    }
                }
            }

            if (result)
            {
                // A failure returns result 598 with the whole report text; null means no version
                // check failed.
                return ResultServiceHelper.NewResultService(598, report.ToString()) ;
            }
            return null;

        }



    }
    #endregion
}
