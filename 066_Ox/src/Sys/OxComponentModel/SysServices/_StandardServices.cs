/*
 * Two installer attributes, each allowed once per assembly and not inherited, pass a contract type
 * to their base and build the implementation for each app domain. The entry domain gets the direct
 * service object, and every other domain gets a proxy class. GetService receives the
 * IOxSysServiceContext, hands it to the new object's constructor and returns a new instance on
 * each call.
 */
using System;
using System.Reflection;
using Ox.Sys.Ressources;
using Ox.Sys.ModelException;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.PRISATRORemoting;
using System.Security.Permissions;

namespace Ox.Sys.OxComponentModel.SysServices
{
	[Serializable]
	[AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false , Inherited=false )]
	public sealed class OxRemoteRegistrationServiceInstallerAttribute : OxAbstractInstallerSysServiceAttribute
	{
		public OxRemoteRegistrationServiceInstallerAttribute() :  base ( typeof ( IOxRemoteRegistrationService ) )
        {
        }

		[ReflectionPermission(SecurityAction.Assert , Flags= ReflectionPermissionFlag.MemberAccess )]
        internal override object GetService(IOxSysServiceContext context)
        {

            // The entry domain is where the real registration service lives; the proxy variant is
            // created everywhere else.
            if ( context.AppDomainIdentity.IsEntryAppDomain )
            {
                return new _OxRemoteRegistrationService ( context );
            }

            return new _OxProxyRemoteRegistrationService ( context );
        }
	}

	[Serializable]
	[AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false, Inherited = false )]
	public sealed class OxProxyLogErrorInstallerAttribute : OxAbstractInstallerSysServiceAttribute
	{
		public OxProxyLogErrorInstallerAttribute ( ) : base ( typeof ( IProxyLogErrorAppDomainService ) )
		{
		}

		internal override object GetService ( IOxSysServiceContext context )
		{
			// Mirrors the registration installer: _ProxyLogErrorAppDomainService for the entry
			// domain, and _ProxyProxyLogErrorAppDomainService for all others.
			if ( context.AppDomainIdentity.IsEntryAppDomain )
			{
				return new  _ProxyLogErrorAppDomainService ( context );
			}

            return new _ProxyProxyLogErrorAppDomainService ( context );
		}
	}
}
