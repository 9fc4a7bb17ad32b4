/*
 * Resolves the log-error service for the current app domain. A static constructor reads the entry
 * assembly once. The proxy path is chosen when that assembly carries OxInstallSysServiceAttribute
 * and either has AllSysServices set or also carries OxProxyLogErrorInstallerAttribute. On the
 * proxy path the Host-mode IProxyLogErrorAppDomainService is returned. Otherwise the lookup tries
 * Host, then Owner, then Root, and returns the first non-null result.
 */
using Ox.Framework.Sys;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;
using Ox.Sys.OxComponentModel.SysServices;
using Ox.Sys.Ressources;
using System;
using System.Reflection;
using System.Security.Permissions;

namespace Ox.Sys.OxComponentModel.SysServices
{
	[ReflectionPermission(SecurityAction.Assert , Flags= ReflectionPermissionFlag.MemberAccess )]
	public static class JalsaLioHelper
	{
		static JalsaLioHelper( )
		{
			isProxyLogErrorInstalled = Init( );
		}

		
		

		private static  bool Init ( ) 
		{
			Assembly _assembly = AssemblyUtils.GetEntryAssembly ( );

			OxInstallSysServiceAttribute _installSysServiceAttribute = StandardAttributeUtils.GetCustomAttributesNotAllowMultiple <OxInstallSysServiceAttribute,Assembly> ( _assembly,  false);
			
			// Without the install attribute the answer is false, even if the proxy installer
			// attribute is present.
			return  _installSysServiceAttribute == null  ? false : 
					_installSysServiceAttribute.AllSysServices || 
					StandardAttributeUtils.GetCustomAttributesNotAllowMultiple <OxProxyLogErrorInstallerAttribute,Assembly> ( _assembly,  false) != null ;
		}

		/// <summary>
		/// Set only by the static constructor, so the choice holds for the lifetime of the loaded
		/// type.
		/// </summary>
		private static  bool isProxyLogErrorInstalled;

		public static ILogErrorAppDomainService GetLogErrorAppDomainService ( ) 
		{
			if ( isProxyLogErrorInstalled )
			{
				// On this path the Host/Owner/Root fallback is skipped entirely, and a missing
				// proxy service yields null.
				return OxAppDomainHelper.FindSysService <IProxyLogErrorAppDomainService> ( OxAppDomainManager.CurrentIdentity );
			}

			// try global service ?
			ILogErrorAppDomainService _service = OxAppDomainHelper.FindService <ILogErrorAppDomainService> ( OxAppDomainManager.CurrentAppDomainContext, OxFindService.Host );

			if ( _service == null )
			{
				// try current service ?
				_service = OxAppDomainHelper.FindService <ILogErrorAppDomainService> ( OxAppDomainManager.CurrentAppDomainContext, OxFindService.Owner );

				if ( _service == null )
				{
					// try entry service ?
					_service = OxAppDomainHelper.FindService <ILogErrorAppDomainService> ( OxAppDomainManager.CurrentAppDomainContext, OxFindService.Root );
				}
			}
			
			return _service;

			
		}
	}


}
