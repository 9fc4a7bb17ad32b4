/*
 * Defines the event-argument type for asynchronous events whose payload, an IITCObject, stays
 * within the current application domain. It adds no state or behaviour of its own. The sealed
 * class fixes the payload type of _AsyncOperationArgs and hands sender, handler and payload to it.
 */
#region NameSpaces

using System;
using System.Security;
using System.Security.Permissions;

using Ox.Framework.Sys.Utils;
using XException = Ox.Framework.Sys.XException;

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
    /// <summary>
    /// Event arguments for in-domain async events. The payload is an PRISATRO object, which is delivered
    /// within the same domain.
    /// </summary>
    [ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
    public sealed class AsyncOperationArgs : _AsyncOperationArgs<IITCObject>
    {
        /// <summary>
        /// Passes sender, the delegate to invoke and the payload unchanged to the base constructor.
        /// This constructor performs no checks of its own.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
        public AsyncOperationArgs(object sender, Delegate handler, IITCObject args)
            : base(sender, handler, args)
        {
        }
    }
}
