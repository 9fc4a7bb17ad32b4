/*
 * Raises keyed events like _AsyncEvent, but derives from a marshal-by-reference base, reports
 * IsCrossAppDomain as true, accepts only marshal-by-reference argument objects and returns no
 * value. The handler call runs either synchronously or through a posted async operation, and
 * DoEvent takes over the argument's lifetime in the same way.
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
    public abstract class _AsyncEventCrossDomain : PRISATROMarshalByRefObject, IOxEventHandler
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
        /// Runs on the posted operation: invokes the handler with the captured sender and args,
        /// then frees the wrapper even if the handler throws.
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
            get { return true; }
        }

        public abstract bool IsAsyncOperation { get; }

        /// <summary>
        /// True when a delegate is stored under key.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected bool Contains(object key)
        {
            return _handlers[key] != null;
        }

        /// <summary>
        /// Handlers under one key combine into one multicast delegate.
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
        protected void DoEvent<TArgs>(object sender, object key, ref TArgs args)
            where TArgs : IITCMarshalByRefObject
        {
            DoEvent(sender, key, ref args, IsAsyncOperation);
        }

        /// <summary>
        /// The async path needs both asyncOperation and IsAsyncOperation to be true; otherwise the
        /// handler runs on the calling thread before DoEvent returns.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected void DoEvent<TArgs>(object sender, object key, ref TArgs args, bool asyncOperation)
            where TArgs : IITCMarshalByRefObject
        {
            Delegate h = _handlers[key];
            // When no handler is stored under the key, the argument is released immediately in the
            // else branch, because nothing else will take it.
            if (h != null)
            {
                try
                {
                    if (asyncOperation && IsAsyncOperation)
                    {
                        // The wrapper keeps the only reference once the caller's variable is
                        // cleared on the next step.
                        var asyncArgs = new AsyncOperationCrossDomainArgs(sender, h, args);
                        // Copy Reference , to avoid memory leak
                        args = default(TArgs); 
                        IOxAsyncOperation op = OxAppDomainManager.OxAsyncOperationManager.CreateOperation(null);
                        op.Post(new SendOrPostCallback(DoAsyncEvent), asyncArgs);
                    }
                    else
                    {
                        try
                        {
                            // A handler exception reaches the caller wrapped in
                            // TargetInvocationException, after args has been disposed.
                            h.DynamicInvoke(sender, args);
                        }
                        finally
                        {
                            // Disposal happens whether or not the handler throws, since the
                            // caller's reference is also cleared.
                            args.Dispose();
                        }
                    }
                }
                finally
                {
                    // Copy Reference
                    args = default(TArgs); 
                }
            }
            else
            {
                // Copy Reference
                ClassUtils.FreeAndNull(ref args);
            }
        }

        #endregion

        /// <summary>
        /// The list is created at construction, so AddEvent, RemoveEvent and DoEvent use it without
        /// null checks until disposal frees it.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected _AsyncEventCrossDomain()
        {
            _handlers = new EventHandlerList();
        }
    }
}
