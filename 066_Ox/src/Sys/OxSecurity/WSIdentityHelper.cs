/*
 * Supplies the shared not-authorized identity, a not-authorized authentication status built on it,
 * and access to business data contexts tied to an identity. Contexts hang off identities that
 * implement IWSIdentityContext. When the root context is an IWSDataContextExtended, its
 * WSIdentityContextCache holds further contexts, looked up by identity and type. The public
 * methods only read or add contexts. The internal overloads that take a factory create the root
 * context and then the typed context on first request. For an identity without IWSIdentityContext,
 * every method returns null or false, or does nothing.
 */
using System;
using System.Xml;
using System.Security;
using System.Security.Principal;
using System.Security.Permissions;
using Ox.Sys.ModelException;
using Ox.Sys.Network;
using Ox.Sys.OxSecurity.OxPrincipal;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.MelneLinInformations;
using Ox.Framework.Sys.ModelXML;

namespace Ox.Sys.OxSecurity
{
    /// <summary>
    /// Aide pour manipuler les WSIdentity.
    /// </summary>
    public static class WSIdentityHelper
    {
        /// <summary>
        /// Placeholder identity: AccountId, LangId and CurrencyCode are -1, strings are null,
        /// Status is Unauthorized and the flags are false. AppId is the only member that can be
        /// changed.
        /// </summary>
        sealed class InnerNotAuthorizedWSIdentity : OxObject, IWSIdentity, IWSIdentityApp
        {
            public string SiteName
            {
                get { return null; }
            }

            public string Token
            {
                get { return null; }
            }

            public Network.AuthenticationStatusCode Status
            {
                get { return AuthenticationStatusCode.Unauthorized; }
            }

            public int AccountId
            {
                get { return -1; }
            }

            public int LangId
            {
                get { return -1; }
            }

            public string IsoLang
            {
                get { return null; }
            }

            public string CountryISOCode
            {
                get { return null; }
            }

            public string Email
            {
                get { return null; }
            }

            public bool IsAdmin
            {
                get { return false; }
            }

            public InnerNotAuthorizedWSIdentity() : base() { }

            public bool IsOpenEntreprise
            {
                get { return false; }
            }

            #region IWSIdentityApp Members

            /// <summary>
            /// Get/set the AppId of the current identity.
            /// </summary>
            public string AppId
            {
                get
                {
                    return appId;
                }
                set
                {
                    appId = value;
                }
            }

            #endregion

            private string appId;

            #region IWSIdentity Members

            public int CurrencyCode
            {
                get { return -1; }
            }

            #endregion

            #region IWSIdentity Members


            public string SecurityKey
            {
                get { return null; }
            }

            #endregion
        }

        private static IWSIdentity _NotAuthorizedWSIdentity;
        
        /// <summary>
        /// Access to a not authorized ws identity (use it when nobody can be connecté.
        /// </summary>
        public static IWSIdentity NotAuthorizedWSIdentity
        {
            get { return _NotAuthorizedWSIdentity; }
        }

        static WSIdentityHelper()
        {
            // A single instance is created once. Every caller shares it, including any value
            // written to its AppId.
            _NotAuthorizedWSIdentity = new InnerNotAuthorizedWSIdentity();
        }

        #region Ouverture de session

        sealed class InnerNotAuthorizedAuthenticationStatus : DataResultService<IWSIdentity>, IAuthenticationStatus
        {
            #region IAuthenticationStatus Members
            
            public Network.AuthenticationStatusCode Status
            {
                get { return Network.AuthenticationStatusCode.Unauthorized; }
            }

            #endregion

            [System.Xml.Serialization.XmlIgnore]
            public IWSIdentity Identity
            {
                get { return this.Data; }
            }

            /// <summary>
            /// The status always carries the shared not-authorized identity as its data and passes
            /// 503 to the base, together with the caller's details and exception.
            /// </summary>
            public InnerNotAuthorizedAuthenticationStatus(string errorDetails, Exception error) : base(WSIdentityHelper._NotAuthorizedWSIdentity, 503, errorDetails, error) { }
        }

        /// <summary>
        /// Create the error information when we can't find any ws identity
        /// </summary>
        public static IAuthenticationStatus NotAuthorizedAuthenticationStatus(string errorDetails,Exception error)
        {
            return new InnerNotAuthorizedAuthenticationStatus(errorDetails, error);
        }

        #endregion

        #region Contextes métiers

        /// <summary>
        /// Retourne le context métier lorsque l'identity implémente IWSIdentityData
        /// </summary>
        /// <param name="identity"></param>
        /// <returns></returns>
        public static object GetDataContext(IWSIdentity identity, Type typeofData)
        {
            IWSDataContextExtended wsData = WSIdentityHelper.GetWSDataContextExtended(identity);
            // Returns null both when the identity has no extended context and when the cache holds
            // nothing for that type.
            if (wsData != null) return wsData.WSIdentityContextCache.GetDataContext(identity, typeofData);
            return null;
        }

        public static bool AddDataContext(IWSDataContext dataContext)
        {
            // Returns false and stores nothing when the context's identity has no extended root
            // context.
            IWSDataContextExtended wsData = WSIdentityHelper.GetWSDataContextExtended(dataContext.Identity);
            if (wsData != null)
            {
                wsData.WSIdentityContextCache.AddDataContext(dataContext);
                return true;
            }
            return false;
        }

        public static T GetDataContext<T>(IWSIdentity identity) where T : class,IWSDataContext
        {
            // A null result passes through the cast. A cached context of a different type causes
            // InvalidCastException.
            return (T)GetDataContext(identity, typeof(T));
        }

        public static IWSDataContextExtended GetWSDataContextExtended(IWSIdentity identity)
        {
            // The "as" cast gives null when the root context exists but is not an
            // IWSDataContextExtended.
            return WSIdentityHelper.GetWSDataContext(identity) as IWSDataContextExtended;
        }

        /// <summary>
        /// Retourne le context métier lorsque l'identity implémente IWSIdentityData
        /// </summary>
        /// <param name="identity"></param>
        /// <returns></returns>
        public static IWSDataContext GetWSDataContext(IWSIdentity identity)
        {
            IWSIdentityContext data = identity as IWSIdentityContext;
            if (data != null) return data.Context;
            return null;
        }

        /// <summary>
        /// Refresh the context
        /// </summary>
        /// <param name="identity"></param>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        public static void RefreshWSDataContext(IWSIdentity identity)
        {
            IWSDataContextExtended wsData = WSIdentityHelper.GetWSDataContextExtended(identity);
            // Does nothing when there is no extended context.
            if (wsData != null) wsData.Refresh();
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        internal static IWSDataContext GetWSDataContext(IWSIdentity identity, Type typeOfWSDataContext, IFactoryWSDataContextExtended factory, params object[] args)
        {
            IWSDataContextExtended wsData = GetWSDataContextExtended(identity,factory);
            if (wsData != null)
            {
                IWSDataContext dc=wsData.WSIdentityContextCache.GetDataContext(identity, typeOfWSDataContext);
                // Get-or-create: the factory runs only on a cache miss, so args only matter on the
                // first request. Later calls for the same identity and type return the cached
                // context whatever args they pass.
                if (dc == null) wsData.WSIdentityContextCache.AddDataContext(dc = factory.NewWSDataContext(identity, typeOfWSDataContext, args));
                return dc;
            }
            return null;
        }
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        internal static IWSDataContext GetWSDataContext(IWSIdentity identity, Type typeOfWSDataContext, IFactoryWSDataContextExtended factory)
        {
            IWSDataContextExtended wsData = GetWSDataContextExtended(identity, factory);
            if (wsData != null)
            {
                IWSDataContext dc = wsData.WSIdentityContextCache.GetDataContext(identity, typeOfWSDataContext);
                // Same get-or-create as the overload above, without extra arguments for the
                // factory.
                if (dc == null) wsData.WSIdentityContextCache.AddDataContext(dc = factory.NewWSDataContext(identity, typeOfWSDataContext));
                return dc;
            }
            return null;
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        internal static IWSDataContextExtended GetWSDataContextExtended(IWSIdentity identity, IFactoryWSDataContextExtended factory)
        {
            IWSIdentityContext data = identity as IWSIdentityContext;
            if (data != null)
            {
                // The root context is created at most once per identity and reused afterwards. If
                // the factory returns a context that is not an IWSDataContextExtended, it is still
                // stored, but this method returns null, so the callers above return null.
                if(data.Context==null) data.Context = factory.NewWSDataContextExtended(identity);
                return data.Context as IWSDataContextExtended;
            }
            return null;
        }

        #endregion
    }
}
