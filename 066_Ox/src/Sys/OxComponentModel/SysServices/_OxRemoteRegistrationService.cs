/*
 * Registers and unregisters service instances for the app domain owning this service and records
 * them in a high-trust service provider. In the entry domain only, it also accepts remoting
 * proxies through its _IOxRemoteRegistrationService members. The constructor stores the context,
 * lets a subclass prepare through CheckAndInitContextService, takes the provider from the context,
 * then auto-installs services listed on the entry assembly through Registry. Registry and
 * UnRegistry validate with CheckedService, update the provider, then call DoSetService or
 * DoRemoveService so a subclass can mirror the change.
 */
using System;
using Ox.Framework.Sys;
using Ox.Framework.Sys.PRISATRORemoting;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;
using Ox.Sys.JalsaLio;

namespace Ox.Sys.OxComponentModel.SysServices
{
	#region _OxRemoteRegistrationService

	[OxAppDomainService(CrossDomain=true)]
	[OxServiceComponent(TypeOfContractService = typeof(Ox.Sys.OxComponentModel.SysServices._IOxRemoteRegistrationService))]
	[OxManageInstanceService]
	[OxInternalSystemService]
	[Serializable]
	internal class _OxRemoteRegistrationService : PRISATROMarshalByRefObject
                                                    , IOxRemoteRegistrationService 
                                                    , IOxSysService
                                                    , _IOxRemoteRegistrationService
	{
        #region Installation service distant

        [System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
        private void AutoInstallRemoteService()
        {
            // Nothing is installed unless the entry assembly carries
            // OxAutoInstallRemoteServiceAttribute; in that case one instance per
            // OxInstallRemoteServiceAttribute is created and registered for this domain's
            // identity.
            System.Reflection.Assembly entryAssembly = context.AppDomainContext.GetEntryAssembly();
            if (StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<OxAutoInstallRemoteServiceAttribute, System.Reflection.Assembly>(entryAssembly, false) != null)
            {
                OxInstallRemoteServiceAttribute[] installServiceAttributs = StandardAttributeUtils.GetCustomAttributes<OxInstallRemoteServiceAttribute, System.Reflection.Assembly>(entryAssembly, false);
                if (installServiceAttributs.IsElementArray<OxInstallRemoteServiceAttribute>())
                {
                    foreach (OxInstallRemoteServiceAttribute attrib in installServiceAttributs)
                    {
                        // Any registration failure, such as an already registered type or a
                        // service that does not manage its instance, escapes
                        // AutoInstallRemoteService and therefore the constructor.
                        Registry(ClassUtils.NewInstance(attrib.TypeOfService, true), context.AppDomainIdentity);
                    }
                }
            }
        }

        #endregion

        #region Gestion des services

        internal _IOxHighTrustServiceProvider HighTrustServiceProvider
        {
            [System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
            get { return _HighTrustServiceProvider; }
        }
        
        /// <summary>
        /// Subclass hook called from the constructor before _HighTrustServiceProvider is set, so an
        /// override must not use the provider.
        /// </summary>
        [System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
        protected virtual void CheckAndInitContextService(IOxSysServiceContext context)
        {
        }


        private _IOxHighTrustServiceProvider _HighTrustServiceProvider;
        private IOxSysServiceContext context;
		#endregion
		#region Constructeurs
        [System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
        internal _OxRemoteRegistrationService(IOxSysServiceContext context)
		{
            this.context = context;
		    CheckAndInitContextService(context);
            // Requires context.Context to implement _IOxHighTrustServiceProviderProxy; otherwise
            // the cast throws.
            _HighTrustServiceProvider = ((_IOxHighTrustServiceProviderProxy)context.Context).HighTrustServiceProvider;
            // Must stay last, because Registry needs the provider and any subclass state set
            // above.
            AutoInstallRemoteService();
		} 
		#endregion

        #region Méthodes de gestion des services

        [System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
        protected void CheckedService(object service, IOxIdentityAppDomain identityAppDomain, bool ifExsist)
        {

            if (identityAppDomain == null)
            {
                throw new OxArgumentNullException("identityAppDomain");
            }
            if (PRISATRORemotingServicesHelper.IsProxy(identityAppDomain))
            {
                throw new OxSecurityServiceTypeException("proxy " + identityAppDomain.FriendlyName);
            }

            // Uses reference equality, so only the identity instance from this context passes.
            if (!Object.ReferenceEquals(context.AppDomainIdentity, identityAppDomain))
            {
                throw new OxSecurityServiceTypeException( identityAppDomain.FriendlyName + " not authorized");
            }
            if (service == null)
            {
                throw new OxArgumentNullException("service");
            }
            if (PRISATRORemotingServicesHelper.IsProxy(service))
            {
                throw new OxSecurityServiceTypeException("proxy " + identityAppDomain.FriendlyName + " --> " + service.GetType());
            }
            if (ifExsist)
            {
                // The lookup uses the service's runtime type, so two instances of the same class
                // count as the same registration.
                if ( HighTrustServiceProvider.Contains( service.GetType(), identityAppDomain ) )
                {
                    throw new OxAlreadyRegisteredServiceTypeException(service.GetType().FullName);
                }
            }
            else
            {
                if ( !HighTrustServiceProvider.Contains( service.GetType(), identityAppDomain ) )
                {
                    throw new OxNotFoundServiceTypeException(service.GetType().FullName);
                }
            }
        }

        [System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
        protected virtual void DoSetService(IOxProxyServiceType proxyTypeService)
        {
        }

        [System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
        protected virtual void DoRemoveService(IOxProxyServiceType proxyTypeService)
        {
        }

        #endregion

        #region IOxRemoteRegistrationService Members

        [System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
        public void Registry(object service, IOxIdentityAppDomain identityAppDomain)
        {

            this.CheckedService(service, identityAppDomain, true);

            // Registration continues only when the proxy, built with
            // OxRegistrationServiceType.AllServiceType, reports ManageInstance.
            OxProxyServiceType proxyTypeService = new OxProxyServiceType(identityAppDomain, service, OxRegistrationServiceType.AllServiceType);
            if ( proxyTypeService.ManageInstance )
            {
                // The provider is updated first and the subclass hook second, so a subclass that
                // forwards the registration finds it already recorded locally.
                HighTrustServiceProvider.SetService(proxyTypeService);
                DoSetService(proxyTypeService);
            }
            else
            {
                // The unused proxy is released before throwing, so a refused service leaves no
                // registration behind.
                ClassUtils.FreeAndNull<OxProxyServiceType>(ref proxyTypeService);
                throw new OxManageInstanceMandatoryException(service.GetType().FullName);
            }
        }


        [System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
        public void UnRegistry(object service, IOxIdentityAppDomain identityAppDomain)
        {
            this.CheckedService(service, identityAppDomain, false);
            // Looks up the registered proxy by runtime type, then removes it locally before the
            // subclass hook sees it.
            IOxProxyServiceType proxyTypeService = HighTrustServiceProvider.GetProxy(service.GetType());
            HighTrustServiceProvider.RemoveService(proxyTypeService);
            DoRemoveService(proxyTypeService);
        }

        #endregion

        #region IOxServiceProvider Membres

        [System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
        protected virtual bool DoContains(Type typeofService )
        {
            return true;
        }

        [System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
        public bool Contains(Type typeofService)
        {
            // Both the provider and DoContains must agree; the base DoContains is always true.
            return _HighTrustServiceProvider.Contains(typeofService, context.AppDomainIdentity) && DoContains(typeofService) ;
        }

		[System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
		public bool Contains( object componentService )
		{
            // Tests by runtime type; a null componentService throws NullReferenceException.
            return Contains(componentService.GetType());
		}

		#endregion

        /// <summary>
        /// Guards the explicit interface members: they work only in the entry domain, and only for
        /// an object that PRISATRORemotingServicesHelper.IsProxy reports as a proxy.
        /// </summary>
        private void CheckContextAndProxy(IOxProxyServiceType proxyService)
        {
            if (!context.AppDomainIdentity.IsEntryAppDomain)
            {
                throw new OxSecurityServiceTypeException("Appdomain is not entry");
            }
            if (proxyService == null)
            {
                throw new OxArgumentNullException("proxyService");
            }
            if ( !PRISATRORemotingServicesHelper.IsProxy(proxyService) )
            {
                throw new OxSecurityServiceTypeException("not proxy " + proxyService.IdentityAppDomain.FriendlyName);
            }
        }
        #region _IOxRemoteRegistrationService Members

        void _IOxRemoteRegistrationService.RegistryProxyServiceType(IOxProxyServiceType proxyService)
        {
            CheckContextAndProxy(proxyService);

            // The provider stores the remote proxy itself, alongside the local services.
            _HighTrustServiceProvider.SetService(proxyService);
        }

        void _IOxRemoteRegistrationService.UnRegistryProxyServiceType(IOxProxyServiceType proxyService)
        {
            CheckContextAndProxy(proxyService);
            _HighTrustServiceProvider.RemoveService(proxyService);
        }

        bool _IOxRemoteRegistrationService.Contains(IOxProxyServiceType proxyService)
        {
            CheckContextAndProxy(proxyService);
            // Returns true whenever the checks pass; a failing check throws instead of returning
            // false.
            return true;
        }

        #endregion

    }

    #endregion

}
