/*
 * Finds services for an app-domain identity by first choosing a provider according to an
 * OxFindService mode. A static table maps each mode to a function that picks the identity itself,
 * its Owner or its Root, cast to IOxProxyServiceProvider. FindService rejects remoting proxies,
 * forces Current mode for the entry domain, and then asks the chosen provider's service provider
 * for the type. The generic overloads cast the result, and FindSysService uses Host mode.
 */
using System;
using System.Collections;
using Ox.Framework.Sys;
using Ox.Sys.Ressources;
using System.Security.Permissions;
using Ox.Sys.ModelException;
using Ox.Framework.Sys.PRISATRORemoting;

namespace Ox.Sys.OxComponentModel.SysServices
{
    [ReflectionPermission(SecurityAction.Assert , Flags= ReflectionPermissionFlag.MemberAccess )]
    public static class OxAppDomainHelper
    {
        #region private delegate IOxProxyServiceProvider FindServiceProviderByHandler(IOxIdentityAppDomain identityAppDomain)

        /// <summary>
        /// Signature shared by the three provider-picking functions stored in the handlers table.
        /// </summary>
        private  delegate IOxProxyServiceProvider FindServiceProviderByHandler ( IOxIdentityAppDomain identityAppDomain );
        #endregion

         #region	private static readonly System.Collections.Hashtable handlers
		
		/// <summary>
		/// Filled once by the static constructor and only read afterwards, keyed by the boxed
		/// OxFindService value.
		/// </summary>
		private static readonly System.Collections.Hashtable handlers;
		#endregion


		static OxAppDomainHelper( )
		{
			handlers = init ( );
		}
		#region	private static System.Collections.Hashtable init ( ) 

		[ReflectionPermission(SecurityAction.Assert , Flags= ReflectionPermissionFlag.MemberAccess )]
		private static  System.Collections.Hashtable init ( ) 
		{
			// The Host entry resolves to the root domain. When the identity is the entry domain,
			// the lookup is remapped to Current first.
			return new System.Collections.Hashtable
				{
					{ OxFindService.Owner   , new FindServiceProviderByHandler ( FindServiceByOwner ) }, 
					{ OxFindService.Host    , new FindServiceProviderByHandler ( FindServiceByRoot  ) }, 
					{ OxFindService.Root    , new FindServiceProviderByHandler ( FindServiceByRoot  ) }, 
					{ OxFindService.Current     , new FindServiceProviderByHandler ( FindServiceByCurrent   ) }

				};
		}
		#endregion

        [ReflectionPermission(SecurityAction.Assert , Flags= ReflectionPermissionFlag.MemberAccess )]
        private static IOxProxyServiceProvider FindServiceByRoot   ( IOxIdentityAppDomain identityAppDomain )
        {
            // Returns null when the root does not implement IOxProxyServiceProvider, which makes
            // FindService return null.
            return identityAppDomain.Root as IOxProxyServiceProvider;
        }

        [ReflectionPermission(SecurityAction.Assert , Flags= ReflectionPermissionFlag.MemberAccess )]
        private static IOxProxyServiceProvider FindServiceByCurrent ( IOxIdentityAppDomain identityAppDomain )
        {
            return identityAppDomain as IOxProxyServiceProvider;
        }

        [ReflectionPermission(SecurityAction.Assert , Flags= ReflectionPermissionFlag.MemberAccess )]
        private static IOxProxyServiceProvider FindServiceByOwner   ( IOxIdentityAppDomain identityAppDomain )
        {
            return identityAppDomain.Owner as IOxProxyServiceProvider;
        }

        [ReflectionPermission(SecurityAction.Assert , Flags= ReflectionPermissionFlag.MemberAccess )]
        public static object FindService ( Type typeOfService, IOxAppDomainContext appDomainContext, OxFindService findType )
        {
            return FindService ( typeOfService, appDomainContext.IdentityAppDomain, findType );
        }

        [ReflectionPermission(SecurityAction.Assert , Flags= ReflectionPermissionFlag.MemberAccess )]
        public static object FindService ( Type typeOfService, IOxIdentityAppDomain identityAppDomain, OxFindService findType )
        {
            // A proxy identity is refused with OxServiceException before any of its properties are
            // used for mode mapping.
            if ( PRISATRORemotingServicesHelper.IsProxy ( identityAppDomain ) )
            {
                throw new OxServiceException("identityAppDomain is Proxy : "+identityAppDomain.FriendlyName);
            }

            // In the entry domain, every mode becomes Current. For example, a Host request made
            // from the entry domain is answered by the entry identity's own provider.
            if ( identityAppDomain.IsEntryAppDomain)
            {
                findType =  OxFindService.Current;
            }


            // A mode outside the four table keys yields a null delegate here.
            FindServiceProviderByHandler Handler =  (FindServiceProviderByHandler)handlers[findType];

            // A null provider, or a null service provider below, ends the search with null rather
            // than an exception.
            IOxProxyServiceProvider    _proxy = Handler (identityAppDomain );
            if ( _proxy  != null )
            {
                IOxServiceProvider _serviceProvider = _proxy.GetServiceProvider();
                if ( _serviceProvider	!= null )
				{
                    // Current mode asks with the type alone. Every other mode also passes the
                    // requesting identity to the foreign domain's provider.
                    if ( findType ==  OxFindService.Current)
                    {
                        return _serviceProvider.GetService (typeOfService );
                    }
                    else
                    {
                        return _serviceProvider.GetService (typeOfService, identityAppDomain );
                    }
				}
			}
			return null;
        }

        [ReflectionPermission(SecurityAction.Assert , Flags= ReflectionPermissionFlag.MemberAccess )]
        public static T FindService < T > ( IOxAppDomainContext appDomainContext, OxFindService findType ) where T : class
        {
            return FindService <T> ( appDomainContext.IdentityAppDomain, findType );
        }

        [ReflectionPermission(SecurityAction.Assert , Flags= ReflectionPermissionFlag.MemberAccess )]
        public static T FindService < T > ( IOxIdentityAppDomain identityAppDomain, OxFindService findType ) where T : class
        {
            // The cast throws InvalidCastException if the provider returns an object that is not a
            // T.
            return ( T ) FindService ( typeof ( T ), identityAppDomain, findType );
        }

        [ReflectionPermission(SecurityAction.Assert , Flags= ReflectionPermissionFlag.MemberAccess )]
        public static T FindSysService < T > ( IOxIdentityAppDomain identityAppDomain ) where T : IOxSysService
        {
            // Host mode is fixed here, but the entry-domain rule above still turns it into Current
            // when called from the entry domain.
            object _service = FindService ( typeof ( T ), identityAppDomain , OxFindService.Host );
            if ( _service != null )
            {
                return ( T ) _service;
            }

            // With no service found, the result is default(T), which is null for reference-type
            // service contracts.
            return default ( T );
        }
    }


}
