/*
 * Describes one application domain as a node in a tree of domains. Each identity keeps the domain
 * it was built for, its owner, its depth and the root identity, plus the entry assembly name, a
 * plug-in flag and an assembly Guid. The constructor derives all tree data from the owner, so
 * owners must be built before their children. Instances are serializable and return a null lease,
 * giving them an unlimited remoting lifetime. The AppDomain reference and the depth are left out
 * of serialization.
 */
#region NameSpaces
using System;
using System.Diagnostics;
using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Security;
using System.Security.Permissions;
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
    #region OxIdentityAppDomain Class
    /// <summary>
    /// Identification de un AppDomain et du Plug-In qu il contiend
    /// </summary>
    [Serializable]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [DebuggerDisplay("FriendlyName={FriendlyName}; IsEntryAppDomain={IsEntryAppDomain};")]
    internal sealed class OxIdentityAppDomain : PRISATROIdentifInstanceComparer<string, _IOxIdentityAppDomain>, _IOxIdentityAppDomain
    {
        #region constante
        /// <summary>
        /// One comparer shared by every instance; it is handed to the base together with the
        /// FriendlyName and also exposed through StringComparer.
        /// </summary>
        private static readonly IITCObjectComparer<string> comparer = new PRISATROInsensitiveStringComparer();
        #endregion

        #region Override
        [EditorBrowsable(EditorBrowsableState.Never), SecurityPermission(SecurityAction.Demand, Infrastructure = true)]
        public override object InitializeLifetimeService() { return null; }
        #endregion

        /// <summary>
        /// Marked NonSerialized, so a copy made by serialization returns null from GetAppDomain.
        /// </summary>
        [NonSerialized]
        private AppDomain appDomain;
        private bool isEntryAppDomain;
        private _IOxIdentityAppDomain owner;
        private AssemblyName assemblyName;
        private Guid _AssemblyId;

        private bool _IsPlugIn;

        /// <summary>
        /// Also marked NonSerialized, so a deserialized copy reports Position 0 whatever its depth
        /// was.
        /// </summary>
        [NonSerialized]
        private int position;

        /// <summary>
        /// For the entry identity this is the instance itself; for any other it is copied from the
        /// owner, so every node of one tree shares the same root.
        /// </summary>
        private IOxIdentityAppDomain _Root;

        public static IITCObjectComparer<string> StringComparer =>comparer;


        public Guid AssemblyId
        {
            get
            {
                return _AssemblyId;
            }
        }
        public bool IsPlugIn
        {
            get { return _IsPlugIn; }
        }

        [Browsable(false)]
        public _IOxIdentityAppDomain _Owner
        {
            get { return owner; }
        }

        /// <summary>
        /// Clears only owner and the AppDomain reference; Root, the assembly name and the Guid stay
        /// readable after dispose.
        /// </summary>
        protected override void ExpliciteDispose()
        {
            
            try
            {
                owner = null;
                appDomain = null;
            }
            finally
            {
                base.ExpliciteDispose();
            }
        }

        [TypeConverter(typeof(ExpandableObjectConverter))]
        public IOxIdentityAppDomain Owner
        {
            get
            {
                return owner;
            }

        }

        public int Position
        {
            get { return position; }
        }

        /// <summary>
        /// appDomain must not be null, since its FriendlyName is read in the base call. Trace: an
        /// entry identity with owner null gives IsEntryAppDomain true, Position 0, Root this and
        /// the Guid of the entry assembly. A child of an owner at Position 1 gets Position 2, that
        /// owner's Root, and Guid.Empty until SetAssemblyID is called.
        /// </summary>
        internal OxIdentityAppDomain(AppDomain appDomain, AssemblyName entryAssemblyName, bool isPlugIn, _IOxIdentityAppDomain owner)
            :base(appDomain.FriendlyName, comparer, false)
        {

            this.appDomain = appDomain;

            this.owner = owner;
            isEntryAppDomain = this.owner == null;
            assemblyName = entryAssemblyName;
            _IsPlugIn = isPlugIn;
            if (this.owner != null)
            {
                position = this.owner.Position + 1;
                _Root = this.owner.Root;
                _AssemblyId = Guid.Empty;
            }
            else
            {
                position = 0;
                _Root = this;
                _AssemblyId = StandardAttributeUtils.GetGuid( AssemblyUtils.GetEntryAssembly() );
            }
        }


        /// <summary>
        /// Returns the base Id, which the constructor passed in as the domain's FriendlyName.
        /// </summary>
        public string FriendlyName
        {
            get
            {
                return Id;
            }
        }

        [ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
        public AppDomain GetAppDomain()
        {
            return appDomain;
        }

        public bool IsEntryAppDomain
        {
            get
            {
                return isEntryAppDomain;
            }
        }

        public AssemblyName EntryAssemblyName
        {
            get 
            {
                return assemblyName; 
            }
        }


        /// <summary>
        /// Cette application est de type indépendante, elle n'est owned par aucun indentityDomain
        /// </summary>
        [TypeConverter(typeof(ExpandableObjectConverter))]
        public IOxIdentityAppDomain Root
        {
            get 
            {
                return _Root;
            }
        }

        /// <summary>
        /// The only way to change the Guid after construction; non-entry identities start with
        /// Guid.Empty until this is called.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
        public void SetAssemblyID(Guid assemblyId)
        {
            _AssemblyId= assemblyId;
        }
        #region IOxProxyServiceProvider Membres

        /// <summary>
        /// Ignores this identity's own domain and asks the context of the domain the call runs in;
        /// with no current context the result is null.
        /// </summary>
        IOxServiceProvider IOxProxyServiceProvider.GetServiceProvider()
        {
			IOxProxyServiceProvider provider=OxAppDomainManager.CurrentAppDomainContext;

			return provider==null ? null : provider.GetServiceProvider();
        }

        #endregion
    }
    #endregion
}
