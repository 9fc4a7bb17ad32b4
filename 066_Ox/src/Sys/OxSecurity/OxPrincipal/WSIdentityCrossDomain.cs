/*
 * Wraps an IWSIdentity and forwards its properties to the wrapped identity, except Email, which
 * always returns null. The wrapper keeps its own data context instead of reading the wrapped
 * identity's, so WSIdentityHelper stores and looks up contexts on the wrapper. The context setter
 * refuses remoting proxies, and disposing the wrapper frees the context before the base disposal
 * runs.
 */
using System;
using System.ComponentModel;
using System.Security;
using System.Security.Permissions;

using Ox.Sys.MelneLinInformations;
using Ox.Framework.Sys;
using Ox.Sys.ModelException;
using System.Diagnostics;
using Ox.Framework.Sys.ComposantModel;
using Ox.Framework.Sys.PRISATRORemoting;
using Ox.Framework.Sys.Utils;
using Ox.Sys.OxSecurity.OxPrincipal;

namespace Ox.Sys.OxSecurity.OxPrincipal
{
    [Serializable]
    [PRISATRODisplayValueExpandableObjectConverter("IWSIdentityCrossDomain")]
    [TypeConverter(typeof(PRISATRODisplayValueExpandableConverter))]
    [DebuggerDisplay("AccountId = {AccountId}")]
    internal sealed class WSIdentityCrossDomain : PRISATROMarshalByRefObject, IWSIdentityCrossDomain
    {
        /// <summary>
        /// Set once in the constructor and never null, so the forwarding getters never see a null
        /// target.
        /// </summary>
        readonly IWSIdentity _identity;
        /// <summary>
        /// This is the wrapper's own context, separate from any context held by the wrapped
        /// identity. Dispose frees it.
        /// </summary>
        IWSDataContext _Context;

        #region Explicite Dispose Pattern Implementation

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected override void ExpliciteDispose()
        {
            try
            {
                // The base disposal sits in the finally block, so it runs even if freeing the
                // context throws.
                ClassUtils.FreeAndNull(ref _Context);
            }
            finally
            {
                base.ExpliciteDispose();
            }
        }

        #endregion

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        public WSIdentityCrossDomain(IWSIdentity identity)
        {
            if (identity == null) throw new OxArgumentNullException("identity");
            _identity = identity;
        }

        #region IWSIdentity Members

        public string SiteName
        {
            get { return _identity.SiteName; }
        }

        public string Token
        {
            [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
            get { return _identity.Token; }
        }

        public Network.AuthenticationStatusCode Status
        {
            get { return _identity.Status; }
        }

        public int AccountId
        {
            get { return _identity.AccountId; }
        }

        public int LangId
        {
            get { return _identity.LangId; }
        }

        public string IsoLang
        {
            get { return _identity.IsoLang; }
        }

        public string CountryISOCode
        {
            get { return _identity.CountryISOCode; }
        }

        public string Email
        {
            // Returns null no matter what the wrapped identity holds, so callers working through
            // this wrapper never get an email address.
            get { return null; }
        }

        public bool IsAdmin
        {
            get { return _identity.IsAdmin; }
        }

        public bool IsOpenEntreprise
        {
            get { return _identity.IsOpenEntreprise; }
        }

        public bool IsCrossDomain
        {
            // True when the wrapped identity is a remoting proxy rather than a local object.
            get { return PRISATRORemotingServicesHelper.IsProxy(_identity); }
        }

        #endregion

        #region IWSIdentityContext Members

        IWSDataContext IWSIdentityContext.Context
        {
            get { return _Context; }
            [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
            set
            {
                // Only a local context may be attached; a proxy causes OxSecurityException and
                // leaves the current context unchanged.
                if(PRISATRORemotingServicesHelper.IsProxy(value)) throw new OxSecurityException("remote Context");
                _Context = value;
            }
        }

        #endregion

        #region IWSIdentity Members

        public int CurrencyCode
        {
            get { return _identity.CurrencyCode; }
        }

        #endregion

        #region IWSIdentity Members


        public string SecurityKey
        {
            get { return _identity.SecurityKey; }
        }

        #endregion
    }
}
