/*
 * Publishes ContextUrl's string context through IOxProxyService, registered as a cross-domain
 * app-domain service.
 */
using System;
using Ox.Framework.Sys;
using Ox.Sys;
using Ox.Sys.OxComponentModel;
using Ox.ProxyApplicationServices.RuntimeServices.Contracts;
using Ox.ProxyApplicationServices.Configuration;

namespace Ox.ProxyApplicationServices.RuntimeServices
{
	[Serializable()]
	[OxAppDomainService(CrossDomain = true)]
	[OxServiceComponent(TypeOfContractService = typeof(IOxProxyService))]
	[OxManageInstanceService]
	internal sealed class _InnerProxyService : PRISATROMarshalByRefObject, IOxProxyService
	{
		public _InnerProxyService() : base()
		{
		}

		public string GetContext
		{
			// Read afresh on each access rather than captured at construction.
			get { return ContextUrl.GetStringContext; }
		}
	}
}
