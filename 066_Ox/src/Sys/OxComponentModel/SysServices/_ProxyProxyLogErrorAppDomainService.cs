/*
 * Forwards error logging to an ILogErrorAppDomainService that is looked up on every call, so the
 * proxy itself holds no logger. Each Save overload resolves that service through the
 * AppDomainContext of the injected context and then passes the identity and the error data on
 * unchanged.
 */
using System;
using Ox.Sys.OxComponentModel.Attributes;
using Ox.Sys.OxComponentModel.SysServices;

namespace Ox.Sys.OxComponentModel.SysServices
{
	[Serializable]
	[OxAppDomainService( CrossDomain = false )]
	[OxServiceComponent( TypeOfContractService = typeof( IProxyLogErrorAppDomainService ) )]
	[OxManageInstanceService]
	[OxInternalSystemService]
	internal sealed class _ProxyProxyLogErrorAppDomainService : IProxyLogErrorAppDomainService
	{
		/// <summary>
		/// Set by the constructor and read by every Save through its AppDomainContext, so a null
		/// context fails on the first call.
		/// </summary>
		private readonly IOxSysServiceContext context = null;

		public _ProxyProxyLogErrorAppDomainService( IOxSysServiceContext context )
		{ this.context = context; }

		#region ILogErrorAppDomainService Members

		public void Save( IOxIdentityAppDomain identity, IOxAppDomainErrorArgs args )
		{
			ILogErrorAppDomainService sysService = OxAppDomainHelper.FindService<ILogErrorAppDomainService>( context.AppDomainContext, OxFindService.ThrowExcep );
			// When the lookup yields null, nothing is forwarded and the call simply returns.
			if( sysService != null )
				sysService.Save( identity, args );
		}

		public void Save( IOxIdentityAppDomain identity, UnhandledExceptionEventArgs e )
		{
			ILogErrorAppDomainService sysService = OxAppDomainHelper.FindService<ILogErrorAppDomainService>( context.AppDomainContext, OxFindService.ThrowExcep );
			if( sysService != null )
				sysService.Save( identity, e );
		}

		public void Save( IOxIdentityAppDomain identity, string log )
		{
			ILogErrorAppDomainService sysService = OxAppDomainHelper.FindService<ILogErrorAppDomainService>( context.AppDomainContext, OxFindService.ThrowExcep );
			if( sysService != null )
				sysService.Save( identity, log );
		}

		#endregion
	}
}
