/*
 * Ties a plug-in to the handler that does its work: processing calls are forwarded to the handler,
 * and this wrapper drives the handler's lifecycle. Initialization places the handler's
 * Initialization between BeginInit and EndInit. Finalization lets the handler finalize itself,
 * disposes it if needed and drops it. The wrapper listens to the handler's Disposed event, so a
 * handler disposed from outside also finalizes the wrapper.
 */
namespace Ox.Sys.OxComponentModel.OxPlugIn {
    using System;
    using System.ComponentModel;

    using Ox.Sys.ModelException;
    using Ox.Sys.JalsaLio.Contracts;

    using Ox.Framework.Sys.Utils;

    using System.Security.Permissions;

    [Serializable]
    public sealed class OxPlugInProcessing : OxAbstractPlugInProcessing {
        private IOxPlugInProcessorHandler _ProcessorHandler;

        /// <summary>
        /// The same handler method is added or removed, so each subscription made here can be
        /// undone by the matching call.
        /// </summary>
        private void SetEvent(bool enable) {
            if (enable) {
                _ProcessorHandler.Disposed += handler_Disposed;
            } else {
                _ProcessorHandler.Disposed -= handler_Disposed;
            }
        }

        public sealed override IComponent Target {
            get {
                return _ProcessorHandler;
            }
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        public OxPlugInProcessing(IOxPlugIn uid, IOxPlugInProcessorHandler handler)
            : base(uid) {
            // A null handler is refused before any event wiring, so the wrapper is never built
            // without a handler.
            if (handler == null) {
                throw new OxArgumentNullException("handler");
            }

            _ProcessorHandler = handler;
            SetEvent(true);
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        private void handler_Disposed(object sender, EventArgs e) {
            // The field is unsubscribed and cleared before Finalization is called, so if that path
            // reaches DoFinalizationProcessing it finds no handler and does not finalize or
            // dispose it again.
            SetEvent(false);
            _ProcessorHandler = null;
            Finalization(IdentityContext);
        }

        public override IResult Processing(IOxPlugInActionInfo action) {
            return _ProcessorHandler.Processing(action);
        }

        public override bool IsSynchronized {
            get {
                return false;
            }
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected override void DoFinalizationProcessing(IOxIdentityAppDomain identity) {
            if (_ProcessorHandler != null) {
                // Unsubscribing first keeps the Dispose call below from raising handler_Disposed
                // and re-entering finalization.
                SetEvent(false);
                _ProcessorHandler.Finalization(this);
                if (!_ProcessorHandler.IsDisposed) {
                    _ProcessorHandler.Dispose();
                }
                _ProcessorHandler = null;
            }
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected override void DoInitializationProcessing(IOxIdentityAppDomain identity) {
            _ProcessorHandler.BeginInit();
            _ProcessorHandler.Initialization(this);
            _ProcessorHandler.EndInit();
        }
    }
}
