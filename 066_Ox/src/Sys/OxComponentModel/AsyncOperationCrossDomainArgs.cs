/*
 * Cross-domain counterpart of AsyncOperationArgs. It is the same sealed specialisation of
 * _AsyncOperationArgs, adds no state of its own, and differs only in that the payload is typed as
 * IITCMarshalByRefObject.
 */
#region NameSpaces
using System;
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


#endregion

namespace Ox.Sys.OxComponentModel 
{
    [ReflectionPermission(SecurityAction.Assert, MemberAccess=true)]
    public sealed class AsyncOperationCrossDomainArgs : _AsyncOperationArgs<IITCMarshalByRefObject>
    {
        /// <summary>
        /// Forwards sender, handler and payload to the base constructor without checks of its own.
        /// As on the class, the attribute asserts reflection member access for this call.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, MemberAccess=true)]
        public AsyncOperationCrossDomainArgs(object sender, Delegate handler, IITCMarshalByRefObject args)
            : base(sender, handler, args)
        {
        }
    }
}
