/*
 * Concrete manager that never installs a SynchronizationContext of its own. It builds
 * OxAsyncOperationManager with no context and reports AllowInstallation as false. As a result,
 * IsInstalled is always true and SynchronizationContext returns whatever AsyncOperationManager
 * currently holds.
 */
#region NameSpaces
using System.ComponentModel;
using System.Security;
using System.Security.Permissions;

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
    /// <summary>
    /// Le seul AsyncOperationManager autorisé
    /// </summary>
    [ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
    internal sealed class DefaultAsyncOperationManager : OxAsyncOperationManager
    {

        #region Constructor
        /// <summary>
        /// null is accepted because the base constructor throws on a missing context only when
        /// AllowInstallation is true, and this override already answers false during that base
        /// call.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
        public DefaultAsyncOperationManager()
            : base(null)
        {
            // The base setter stores a value only when AllowInstallation is true, so AutoInstall
            // stays false here and CreateOperation never calls Install.
            AutoInstall = false;
        }
        #endregion

        #region Override Properties Membres

        /// <summary>
        /// Because IsInstalled is always true here, the first Uninstall, from dispose or domain
        /// unload, still sets AsyncOperationManager.SynchronizationContext to null.
        /// </summary>
        protected override bool AllowInstallation
        {
            [ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
            get { return false; }
        }

        #endregion


    }
}
