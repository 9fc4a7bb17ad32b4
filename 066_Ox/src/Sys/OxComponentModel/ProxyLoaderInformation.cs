/*
 * Supplies the proxy side with per-assembly data: an add-on information object wrapping an
 * assembly, and a command id built through the plug-in services factory. The class holds no state,
 * so each call builds new objects.
 */
#region NameSpaces
using System;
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
    #region ProxyLoaderInformation Class

    /// <summary>
    /// Ce classe contient les information necessaire pour constituer des objet coté proxy DotNEt
    /// </summary>
    [ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
    internal sealed class ProxyLoaderInformation : IOxProxyLoaderInformation
    {

        #region Constructor
        [ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
        public ProxyLoaderInformation()
        {
        }
        #endregion

        /// <summary>
        /// Creates a new _OxAddOnInformation on every call; nothing is cached, so two calls for one
        /// assembly give separate objects.
        /// </summary>
        public _IOxAddOnInformation GetInformation(Assembly assembly)
        {
            return new _OxAddOnInformation(assembly);
        }

        public IOxCommandId GetIdAssembly(Assembly assembly)
        {
            // Guid.NewGuid() is evaluated on each call whether GetGuid uses it or not. The Guid
            // returned by GetGuid becomes the id, and Guid.Empty and the assembly itself go to
            // NewCommandId alongside the plug-in services.
            Guid id = StandardAttributeUtils.GetGuid(assembly, Guid.NewGuid());
            // Both the factory and the services passed to it are read from
            // OxPlugInHelper.PlugInServices, which is dereferenced here and so must be set before
            // this call.
            return OxPlugInHelper.PlugInServices.FactoryCommandId.NewCommandId(OxPlugInHelper.PlugInServices, id, Guid.Empty, assembly);
        }

    }
    #endregion

}
