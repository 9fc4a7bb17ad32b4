/*
 * Holds the three values a system service is built from: an untyped context object, the app domain
 * identity and the app domain context. The constructor sets them once through private setters and
 * makes no null checks. Dispose clears them before running the base cleanup.
 */
using System;
using System.Security.Permissions;


namespace Ox.Sys.OxComponentModel
{

	[ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
    internal sealed class _OxSysServiceContext :OxObject, IOxSysServiceContext,IDisposable
    {
        /// <summary>
        /// Untyped, and this class never inspects it.
        /// </summary>
        private Object  _context;
        private IOxIdentityAppDomain _appDomainIdentity;
        private IOxAppDomainContext _appDomainContext;

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected override void ExpliciteDispose()
        {

            try
            {
                // Clearing the fields through the setters makes later reads return null instead of
                // the released objects.
                Context = null;
                AppDomainIdentity = null;
                AppDomainContext = null;
            }
            finally
            {
                base.ExpliciteDispose();
            }
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        internal _OxSysServiceContext(Object context,IOxIdentityAppDomain appDomainIdentity,IOxAppDomainContext appDomainContext)
        {

            Context = context;
            AppDomainIdentity = appDomainIdentity;
            AppDomainContext = appDomainContext;
        }

        public Object Context
        {
            [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
            get
            {
                return _context;
            }
            [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
            private set 
            {
                _context = value;            
            }
        }

        public IOxIdentityAppDomain AppDomainIdentity
        {
            [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]  
            get { return _appDomainIdentity; }
            [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
            private set { _appDomainIdentity = value; }
        }

        public IOxAppDomainContext AppDomainContext
        {
            [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
            get { return _appDomainContext; }
            [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
            private set { _appDomainContext = value; }
        }
    }
}
