/*
 * Captures a handler, a sender and an argument object when an event is posted, so the handler can
 * run later with that same pair; disposing the wrapper frees the argument object.
 */
using System;
using System.Security.Permissions;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.RegisterClasse.Classes;
using Ox.Framework.Sys.Utils;

namespace Ox.Sys.OxComponentModel
{
    [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
    public abstract class _AsyncOperationArgs<Args> : OxObject, _IOxAsyncOperationArgs 
        where Args : IITCObject
    {
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected override void ExpliciteDispose()
        {
            try
            {
                // Only the argument object is freed; the handler and sender references are left in
                // place.
                ClassUtils.FreeAndNull(ref args);
            }
            finally
            {
                base.ExpliciteDispose();
            }
        }

        /// <summary>
        /// Delegate invoked late; it may be a multicast delegate combining several handlers under
        /// one key.
        /// </summary>
        private Delegate handler;
        private Args args;
        private object _Sender; 

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        public void DoEvent()
        {
            // DynamicInvoke passes the sender and args as the handler's two parameters; an
            // exception from the handler surfaces wrapped in TargetInvocationException.
            handler.DynamicInvoke(_Sender, args);
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        public _AsyncOperationArgs(object sender, Delegate handler, Args args)
        {
            _Sender = sender;
            this.handler = handler;
            this.args = args;
        }
    }
}
