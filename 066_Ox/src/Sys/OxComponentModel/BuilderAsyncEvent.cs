/*
 * Generic event registries that raise asynchronous events with a fixed sender: BuilderAsyncEvent
 * for in-domain IITCObject payloads and BuilderAsyncEventCrossDomain for IITCMarshalByRefObject
 * payloads. Each captures the sender and an async flag at construction. Add, Remove and IsDefined
 * are thin wrappers over the base's key-to-delegate store. Raising an event passes the stored
 * sender, the key, the args by reference and a per-call async flag to the base's DoEvent. The two
 * classes differ only in their base type, the payload constraint and whether Event hands back
 * DoEvent's result.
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
    [Serializable]
    public sealed class BuilderAsyncEvent<TArgs> : _AsyncEvent
        where TArgs : IITCObject
    {
        /// <summary>
        /// Fixed at construction and only reported through IsAsyncOperation. It is separate from
        /// the asyncOperation flag passed to each Event call.
        /// </summary>
        readonly bool _IsAsyncOperation;
        /// <summary>
        /// Stored once and passed as the sender of every raised event, so handlers always see this
        /// object whatever code calls Event.
        /// </summary>
        readonly object sender;
        public BuilderAsyncEvent(object sender, bool isAsyncOperation)
        
        {
            _IsAsyncOperation = isAsyncOperation;
            this.sender = sender;
        }

        [ReflectionPermission(SecurityAction.Assert, MemberAccess=true)]
        public bool IsDefined(object key)
        {
            return Contains(key);
        }

        [ReflectionPermission(SecurityAction.Assert, MemberAccess=true)]
        public void Add(object key, Delegate handler)
        {
            AddEvent(key, handler);
        }

        [ReflectionPermission(SecurityAction.Assert, MemberAccess=true)]
        public void Remove(object key, Delegate handler)
        {
            RemoveEvent(key, handler);
        }

        /// <summary>
        /// args is passed by ref so that DoEvent may assign a new value that the caller then sees.
        /// The object DoEvent returns is passed back unchanged.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, MemberAccess=true)]
        public object Event(object key, ref TArgs args, bool asyncOperation)
        {
            return DoEvent<TArgs>(sender, key, ref args, asyncOperation);
        }

        public override bool IsAsyncOperation
        {
            [ReflectionPermission(SecurityAction.Assert, MemberAccess=true)]
            get {   return _IsAsyncOperation ; }
        }
    }

    [Serializable]
    public sealed class BuilderAsyncEventCrossDomain<TArgs> : _AsyncEventCrossDomain
        where TArgs : IITCMarshalByRefObject
    {
        readonly bool _IsAsyncOperation;
        readonly object sender;
        public BuilderAsyncEventCrossDomain(object sender, bool isAsyncOperation)

        {
            _IsAsyncOperation = isAsyncOperation;
            this.sender = sender;
        }

        [ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
        public bool IsDefined(object key)
        {
            return Contains(key);
        }

        [ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
        public void Add(object key, Delegate handler)
        {
            AddEvent(key, handler);
        }

        [ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
        public void Remove(object key, Delegate handler)
        {
            RemoveEvent(key, handler);
        }

        /// <summary>
        /// Same flow as the in-domain Event, but any value DoEvent produces is not passed on, so
        /// callers get results only through args.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
        public void Event(object key, ref TArgs args, bool asyncOperation)
        {
            DoEvent<TArgs>(sender, key, ref args, asyncOperation);
        }

        public override bool IsAsyncOperation
        {
            [ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
            get { return _IsAsyncOperation; }
        }
    }
}
