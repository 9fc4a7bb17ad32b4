/*
 * When initialized, looks up the proxy service through the root provider of the current identity
 * app domain. If it is found, copies that service's context string into ContextUrl.SetContext.
 */
using Ox.Sys.OxComponentModel;
using Ox.ProxyApplicationServices.RuntimeServices.Contracts;
using Ox.ProxyApplicationServices.Configuration;

namespace Ox.ProxyApplicationServices.Handler {
	/// <summary>
	/// A handler for an Ox application domain. 
	/// </summary>
	internal sealed class ProxyApplicationServiceHandler : AbstractAppDomainHandler {
		protected override void DoInitialize(object sender) {
			IOxProxyServiceProvider root = OxAppDomainManager.CurrentAppDomainContext.IdentityAppDomain.Root as IOxProxyServiceProvider;
			if(root != null) {
				IOxProxyService proxyService = root.GetServiceProvider().GetService(typeof(IOxProxyService), OxAppDomainManager.CurrentAppDomainContext.IdentityAppDomain) as IOxProxyService;
				// Skipped silently if the root is not a proxy service provider or the lookup
				// returns nothing, leaving ContextUrl untouched.
				if(proxyService != null)
					ContextUrl.SetContext = proxyService.GetContext;
			}
		}

		protected override void DoFinalize(object sender) {
		}
	}
}
