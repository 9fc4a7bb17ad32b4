/*
 * Connects a derived handler to the identity-change events of OxSecurityPrincipal for as long as
 * the AbstractAppDomainHandler is alive. OnCreateHandler always subscribes the private bridge for
 * BeforeIdentityChanged, then subscribes either the asynchronous or the synchronous bridge, chosen
 * by AsyncMode. DoFinalize removes that same asynchronous or synchronous subscription and then
 * calls OnFinalize. Each bridge forwards to an abstract or virtual override. Every bridge except
 * the synchronous one wraps failures in OxOverrideTypeException, tagged with the derived type's
 * full name.
 */
using System;
using Ox.Sys.ModelException;
using Ox.Sys.OxComponentModel;
using Ox.Sys.MelneLinInformations;
using Ox.Framework.Sys.Utils;
using System.Security;
using System.Security.Permissions;

namespace Ox.Sys.OxSecurity.OxPrincipal
{
    /// <summary>
    /// Minimal requirement for using IdentityEvents
    /// </summary>
    public abstract class AbstractIdentityEventsHandler : AbstractAppDomainHandler
    {
        /// <summary>
        /// Methode a redefinir pour traiter le changement d'identity
        /// </summary>
        /// <param name="args"></param>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected abstract void BeforeIdentityChanged(object sender, IOxIdentityChangedArgs args);

        /// <summary>
        /// Return weither the handler is synchrone or asynchrone (ant then should re-implement the DoAsyncIdentityChanged methode)
        /// </summary>
        protected abstract bool AsyncMode
        {
            // AsyncMode is read once when subscribing and again when unsubscribing, so it must
            // return the same value both times. Otherwise DoFinalize removes a delegate from an
            // event it never joined, and the real subscription stays attached.
            [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
            get;
        }

        /// <summary>
        /// Methode a redefinir en mode asnychrone
        /// </summary>
        /// <param name="args"></param>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected abstract void DoAsyncIdentityChanged(object sender, IOxIdentityChangedArgs args);

        /// <summary>
        /// Methode a redefinir en mode synchrone pour traiter le changemnet d'identité
        /// </summary>
        /// <param name="args"></param>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected abstract void DoIdentityChanged(object sender, IOxIdentityChangedArgs args);

        /// <summary>
        /// Default constructor
        /// </summary>
        protected AbstractIdentityEventsHandler() { }

        #region AbstractAppDomainHandler implementation

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected override void OnCreateHandler()
        {
            // Removing a handler later works even though a new delegate is built each time,
            // because delegates compare equal when they have the same target and method.
            OxSecurityPrincipal.BeforeIdentityChanged += new OxIdentityChangedHandler(OxSecurityPrincipal_BeforeIdentityChanged);
            if (AsyncMode) OxSecurityPrincipal.AIdentityChanged += new OxIdentityChangedHandler(OxSecurityPrincipal_AIdentityChanged);
            else OxSecurityPrincipal.IdentityChanged += new OxIdentityChangedHandler(OxSecurityPrincipal_IdentityChanged);
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        private void OxSecurityPrincipal_BeforeIdentityChanged(object sender, IOxIdentityChangedArgs args)
        {
            try
            {
                BeforeIdentityChanged(sender, args);
            }
            catch (Exception err)
            {
                // Any exception from the override reaches the code that raised the event. It
                // arrives as an OxOverrideTypeException carrying the derived type's name and the
                // exception that OxErrorHelper.FindInnerException returns for the error.
                throw new OxOverrideTypeException(GetType().FullName, OxErrorHelper.FindInnerException(err));
            }
        }

        /// <summary>
        /// Optional hooks with empty defaults. DoInitialize and DoFinalize are sealed, so derived
        /// classes put their setup and teardown here instead.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected virtual void OnInitialize(object sender) { }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected virtual void OnFinalize(object sender) { }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected sealed override void DoInitialize(object sender)
        {
            try
            {
                OnInitialize(sender);
            }
            catch (Exception err)
            {
                throw new OxOverrideTypeException(GetType().FullName, OxErrorHelper.FindInnerException(err));
            }
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        private void OxSecurityPrincipal_IdentityChanged(object sender, IOxIdentityChangedArgs args)
        {
            // The synchronous path swallows every exception from DoIdentityChanged, so a failing
            // handler is invisible to the code that raised the event.
            try
            {
                DoIdentityChanged(sender, args);
            }
            catch { }
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        private void OxSecurityPrincipal_AIdentityChanged(object sender, IOxIdentityChangedArgs args)
        {
            try
            {
                DoAsyncIdentityChanged(sender, args);
            }
            catch (Exception err)
            {
                throw new OxOverrideTypeException(GetType().FullName, OxErrorHelper.FindInnerException(err));
            }
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected sealed override void DoFinalize(object sender)
        {
            // Unsubscribing happens before the try block, so it takes effect even when OnFinalize
            // throws, and no change event reaches the handler while it is being torn down.
            if (AsyncMode) OxSecurityPrincipal.AIdentityChanged -= new OxIdentityChangedHandler(OxSecurityPrincipal_AIdentityChanged);
            else OxSecurityPrincipal.IdentityChanged -= new OxIdentityChangedHandler(OxSecurityPrincipal_IdentityChanged);
            try
            {
                OnFinalize(sender);
            }
            catch (Exception err)
            {
                throw new OxOverrideTypeException(GetType().FullName, OxErrorHelper.FindInnerException(err));
            }
        }

        #endregion
    }
}
