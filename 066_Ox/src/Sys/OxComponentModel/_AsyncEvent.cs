/*
 * Base for event sources that store handlers by key in an EventHandlerList and raise them either
 * synchronously or by posting to an async operation from OxAppDomainManager. DoEvent takes the
 * argument object by reference and takes over its lifetime. On the synchronous path the argument
 * is disposed after the call; on the async path it is handed to the posted operation, which frees
 * its wrapper after the handler runs. When the argument carries a return value, the synchronous
 * path and the no-handler path read it before releasing the argument.
 */
using System;
using System.ComponentModel;
using System.Security.Permissions;
using System.Threading;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.RegisterClasse.Classes;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;

namespace Ox.Sys.OxComponentModel
{
    [Serializable]
    public abstract class _AsyncEvent : OxObject, IOxEventHandler
    {
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected override void ExpliciteDispose()
        {
            try
            {
                ClassUtils.FreeAndNull(ref _handlers);
            }
            catch
            {

            }
            finally
            {
                base.ExpliciteDispose();
            }
        }

        private EventHandlerList _handlers = null;

        /// <summary>
        /// Callback run by the posted operation; it invokes the stored handler through the args
        /// wrapper and then frees the wrapper, also when the handler throws.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        private void DoAsyncEvent(object args)
        {
            try
            {
                ((_IOxAsyncOperationArgs)args).DoEvent();
            }
            finally
            {
                ClassUtils.FreeAndNull(ref args);
            }
        }

        #region IOxEventHandler Members

        public bool IsCrossAppDomain
        {
            get { return false; }
        }

        public abstract bool IsAsyncOperation { get; }

        /// <summary>
        /// True when at least one delegate is stored under key.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected bool Contains(object key)
        {
            return _handlers[key] != null;
        }

        /// <summary>
        /// EventHandlerList combines handlers added under one key into a single multicast delegate,
        /// so one DoEvent call runs all of them.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected void AddEvent(object key, Delegate handler)
        {
            _handlers.AddHandler(key, handler);
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected void RemoveEvent(object key, Delegate handler)
        {
            _handlers.RemoveHandler(key, handler);
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected _AsyncEvent()
        {
            _handlers = new EventHandlerList();
        }


        /// <summary>
        /// Uses the subclass's IsAsyncOperation as the requested mode.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected object DoEvent<TArgs>(object sender, object key, ref TArgs args)
            where TArgs : IITCObject
        {
            return DoEvent(sender, key, ref args, IsAsyncOperation);
        }

        /// <summary>
        /// The async path runs only when both the requested mode and IsAsyncOperation are true; for
        /// example, asyncOperation true with IsAsyncOperation false raises the event synchronously.
        /// The async path returns null, because the handler has not run yet.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected object DoEvent<TArgs>(object sender, object key, ref TArgs args, bool asyncOperation)
            where TArgs : IITCObject
        {
            Delegate handlerDelegate = _handlers[key];
            object outResultValue = null;
            // Checked up front, before args can be cleared.
            bool hasReturnValue = args is IITCReturnValue;
            if (handlerDelegate != null)
            {
                try
                {
                    if (asyncOperation && IsAsyncOperation)
                    {
                        // The wrapper takes the argument reference, and the caller's variable is
                        // cleared right after, so only the posted operation keeps it.
                        var asyncArgs = new AsyncOperationArgs(sender, handlerDelegate, args);
                        // Copy Reference, to avoid memory leak 
                        args = default(TArgs);
                        IOxAsyncOperation op = OxAppDomainManager.OxAsyncOperationManager.CreateOperation(null);
                        op.Post(new SendOrPostCallback(DoAsyncEvent), asyncArgs);
                    }
                    else
                    {
                        try
                        {
                            // DynamicInvoke wraps a handler's exception in
                            // TargetInvocationException; the finally block still reads the return
                            // value and disposes args before that exception propagates.
                            handlerDelegate.DynamicInvoke(sender, args);
                        }
                        finally
                        {
                            if (hasReturnValue)
                            {
                                // Read before Dispose, so the value comes from the argument object
                                // while it is still live.
                                outResultValue = ((IITCReturnValue)args).ReturnValue;
                            }
                            args.Dispose();
                        }
                    }
                }
                finally
                {
                    // Copy Reference
                    args = default(TArgs);
                }
                return outResultValue;
            }
            // With no handler, the returned value is whatever the argument object held when it was
            // passed in.
            if (hasReturnValue)
            {
                outResultValue = ((IITCReturnValue)args).ReturnValue;
            }
            // Copy Reference
            ClassUtils.FreeAndNull(ref args); 
            return outResultValue;
        }

        #endregion
    }
}
