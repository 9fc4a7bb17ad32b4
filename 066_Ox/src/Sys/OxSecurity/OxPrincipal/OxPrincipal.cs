/*
 * Holds the current web-service identity for the whole process. OxSecurityPrincipal is a static
 * front over a single _OxPrincipal built in its static constructor; it passes SetIdentity,
 * Disconnect and the three events through to that object. _OxPrincipal stores its identity wrapped
 * in WSIdentityCrossDomain, starting from the shared not-authorized identity. Under a lock,
 * SetIdentity raises the before and after events through _WSIdentityEvents and then releases the
 * previous wrapper. WSIdentityDisconnectHandler calls Disconnect when its app-domain handler
 * finalizes, which disposes the identity and leaves none defined.
 */
using System;
using System.ComponentModel;
using System.Security;
using System.Security.Principal;
using System.Security.Permissions;

using Ox.Sys.OxComponentModel;
using Ox.Sys.ModelException;
using Ox.Sys.JalsaLio;
using Ox.Sys.MelneLinInformations;
using Ox.Sys.OxSecurity;
using Ox.Sys.OxSecurity.OxPrincipal;
using Ox.Sys.OxConfigManager;
using Ox.Sys.ModelXML;
using Ox.Sys.Network;
using Ox.Framework.Sys.ComposantModel;
using Ox.Framework.Sys.PRISATRORemoting;

namespace Ox.Sys.OxSecurity.OxPrincipal
{
    internal sealed class WSIdentityDisconnectHandler : AbstractAppDomainHandler
    {
        protected override void DoInitialize(object sender) { }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected override void DoFinalize(object sender)
        {
            // Ending the handler's lifetime disposes the process-wide identity, so from then on
            // IdentityDefined returns false.
            OxSecurityPrincipal.Disconnect();
        }
    }
}

namespace Ox.Sys.OxSecurity.OxPrincipal
{
    /// <summary>
    /// One instance is shared by every principal through a static field. It stores no state of its
    /// own.
    /// </summary>
    [TypeConverter(typeof(PRISATRODisplayValueExpandableConverter))]
    [PRISATRODisplayValueExpandableObjectConverter("IWSIdentityApp")]
    [System.Diagnostics.DebuggerDisplay("AppId = {AppId}")]
    [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
    internal sealed class _WSIdentityApp : IWSIdentityApp
    {
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        internal _WSIdentityApp()
        {
        }

        #region IWSIdentityApp Members

        /// <summary>
        /// Get/set the AppId of the current identity.
        /// </summary>
        public string AppId
        {
            [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
            get
            {
                // Read fresh from MelneLinInformations on every access rather than cached.
                return MelneLinInformations.CurrentAppId;
            }
            [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
            set
            {
                // AppId always comes from MelneLinInformations.CurrentAppId; any assignment throws.
                throw new OxReadOnlyPropertyException("AppId");
            }
        }

        #endregion
    }

    [TypeConverter(typeof(PRISATRODisplayValueExpandableConverter))]
    [PRISATRODisplayValueExpandableObjectConverter("IOxPrincipal")]
    [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
    internal sealed class _OxPrincipal : IOxPrincipal, IMelneLinIdentityEvents, IOxEventHandler
    {
        private static _WSIdentityApp _IdentityApp = new _WSIdentityApp();
        /// <summary>
        /// Holds the subscriber lists and raises the before, synchronous and asynchronous identity
        /// events on behalf of this principal.
        /// </summary>
        private _WSIdentityEvents _Events;
        /// <summary>
        /// Always a WSIdentityCrossDomain wrapper created here, or null after Disconnect.
        /// </summary>
        private IWSIdentityCrossDomain identity;
        private object _SyncRoot = new Object();

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        public _OxPrincipal()
        {
            _Events = new _WSIdentityEvents(this);
            // The principal starts with the not-authorized identity, so Identity is non-null until
            // Disconnect is called.
            identity = new WSIdentityCrossDomain(WSIdentityHelper.NotAuthorizedWSIdentity);
        }

        #region IMelneLinIdentityEvent Members


        public event OxIdentityChangedHandler BeforeIdentityChanged
        {
            add { _Events.BeforeIdentityChanged += value; }
            remove { _Events.BeforeIdentityChanged -= value; }
        }

        public event OxIdentityChangedHandler IdentityChanged
        {
            add { _Events.IdentityChanged += value; }
            remove { _Events.IdentityChanged -= value; }
        }

        public event OxIdentityChangedHandler AsyncIdentityChanged
        {
            add { _Events.AsyncIdentityChanged += value; }
            remove { _Events.AsyncIdentityChanged -= value; }
        }

        #endregion

        [PRISATRODisplayValueExpandableObjectConverter("Identity(User)")]
        [TypeConverter(typeof(PRISATRODisplayValueExpandableConverter))]
        public IWSIdentity Identity
        {
            get { return identity; }
        }

        [PRISATRODisplayValueExpandableObjectConverter("IdentityApp (ISV)")]
        [TypeConverter(typeof(PRISATRODisplayValueExpandableConverter))]
        public IWSIdentityApp IdentityApp
        {
            get { return _IdentityApp; }
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        internal void Disconnect()
        {
            lock (SyncRoot)
            {
                // After this, Identity returns null and IdentityDefined returns false until
                // SetIdentity stores a new wrapper.
                identity.Dispose();
                this.identity = null;
            }
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        internal void SetIdentity(IWSIdentity _Identity)
        {
            lock (SyncRoot)
            {
                // This is a reference comparison against the stored wrapper. Only passing the
                // current wrapper back (for example Principal.Identity) does nothing. Any other
                // object, even one wrapping the same underlying identity, gets a fresh wrapper and
                // raises the events. Passing null makes the WSIdentityCrossDomain constructor
                // throw before any event is raised.
                if (identity != _Identity)
                {
                    IWSIdentity oldIdentity = identity;
                    IWSIdentityCrossDomain newIdentity = new WSIdentityCrossDomain(_Identity);

                    // Before-handlers run while the old identity is still current. If this call
                    // throws, the assignment and the change event are skipped.
                    _Events.BeforeChangeIdentity(this.identity, newIdentity);
                    this.identity = newIdentity;
                    // Change-handlers run after the assignment, so they see the new identity as
                    // current and receive the old one as well.
                    _Events.ChangeIdentity(oldIdentity, newIdentity);

                    // The old wrapper is released only after both events have fired, so handlers
                    // can still read it during notification.
                    PRISATRORemotingServicesHelper.FreeAndNull(ref oldIdentity);
                }
            }
        }

        #region IOxPrincipal Members

        [Browsable(false)]
        public object SyncRoot
        {
            get { return _SyncRoot; }
        }

        [Browsable(false)]
        public bool IsSynchronized
        {
            // Always true, because every identity change goes through the lock on SyncRoot.
            get { return true; }
        }

        [Browsable(false)]
        public bool IdentityDefined
        {
            get { return identity != null; }
        }

        public bool IsCrossAppDomain
        {
            get { return _Events.IsCrossAppDomain; }
        }

        public bool IsAsyncOperation
        {
            get { return _Events.IsAsyncOperation; }
        }

        public bool IsCrossDomain
        {
            get { return identity.IsCrossDomain; }
        }

        #endregion
    }
}

namespace Ox.Sys.OxSecurity.OxPrincipal
{
    public static class OxSecurityPrincipal
    {
        static OxSecurityPrincipal()
        {
            // The static constructor runs once, before the first member of OxSecurityPrincipal is
            // used, so _Principal is set before any call goes through.
            _Principal = init();
        }

        private static _OxPrincipal _Principal;

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        internal static void Disconnect()
        {
            _Principal.Disconnect();
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        private static _OxPrincipal init()
        {
            return new _OxPrincipal();
        }

        public static IOxPrincipal Principal
        {
            get { return _Principal; }
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        public static void SetIdentity(IWSIdentity identity)
        {
            _Principal.SetIdentity(identity);
        }

        /// <summary>
        /// Unlike SetIdentity, this reuses an object that already implements IWSIdentityCrossDomain
        /// instead of wrapping it again. A null argument falls through to the constructor, which
        /// throws OxArgumentNullException.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        public static IWSIdentityCrossDomain WSIdentityCrossDomain(IWSIdentity identity)
        {
            if (identity is IWSIdentityCrossDomain) return (IWSIdentityCrossDomain)identity;
            else return new WSIdentityCrossDomain(identity);
        }

        #region IOxPrincipal Members

        public static event OxIdentityChangedHandler BeforeIdentityChanged
        {
            add { _Principal.BeforeIdentityChanged += value; }
            remove { _Principal.BeforeIdentityChanged -= value; }
        }

        public static event OxIdentityChangedHandler IdentityChanged
        {
            add { _Principal.IdentityChanged += value; }
            remove { _Principal.IdentityChanged -= value; }
        }

        /// <summary>
        /// The public name AIdentityChanged maps to the principal's AsyncIdentityChanged event.
        /// </summary>
        public static event OxIdentityChangedHandler AIdentityChanged
        {
            add { _Principal.AsyncIdentityChanged += value; }
            remove { _Principal.AsyncIdentityChanged -= value; }
        }

        public static bool IsCrossAppDomain
        {
            get { return _Principal.IsCrossAppDomain; }
        }

        public static bool IsAsyncOperation
        {
            get { return _Principal.IsAsyncOperation; }
        }

        #endregion
    }
}
