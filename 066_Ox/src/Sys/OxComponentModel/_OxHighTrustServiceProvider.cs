/*
 * Wraps an _IOxCahedServicesType cache with add, remove, contains and get operations. Removal by
 * type or by service instance goes through CheckAndGet, which requires the cached entry's identity
 * to equal the caller's. Adding or removing a prebuilt proxy goes straight to the cache after a
 * null check.
 */
using System;
using System.Security.Permissions;

using Ox.Sys.ModelException;

namespace Ox.Sys.OxComponentModel
{
    [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
    internal sealed class _OxHighTrustServiceProvider : OxObject,_IOxHighTrustServiceProvider
    {
        private _IOxCahedServicesType cached;
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        internal _OxHighTrustServiceProvider( _IOxCahedServicesType cached)
        {
            this.cached = cached;        
        }

        /// <summary>
        /// Checks run in this order: null arguments, then a missing entry
        /// (OxNotFoundServiceTypeException), then an identity mismatch
        /// (OxSecurityServiceTypeException). Only the identity-taking RemoveService overloads call
        /// this method.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        private IOxProxyServiceType CheckAndGet(Type tyepOfService, IOxIdentityAppDomain identityAppDomain)
        {   
            if (tyepOfService == null)
            { 
                throw new OxArgumentNullException("tyepOfService");
            }
            if (identityAppDomain == null)
            { 
                throw new OxArgumentNullException("identityAppDomain");
            }

            IOxProxyServiceType proxy = cached.GetProxyServiceType(tyepOfService);
            if (proxy == null)
            {
                throw new OxNotFoundServiceTypeException(tyepOfService.FullName);
            }
            if (!proxy.IdentityAppDomain.Equals(identityAppDomain))
            {
                throw new OxSecurityServiceTypeException("the service does not belong to this domain");
            }

            return proxy; 
       }   
    
    #region _OxHighTrustServiceProvider Membres

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        public void SetService(
            IOxProxyServiceType proxyService
            )
    {
        if (proxyService == null)
        {
            throw new OxArgumentNullException("proxyService");
        }
        // Any duplicate handling is left to the cache.
        cached.AddProxyServiceType(proxyService);
    }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
    public void RemoveService(
        IOxProxyServiceType proxyService
        )
    {
        if (proxyService == null)
        {
            throw new OxArgumentNullException("proxyService");
        }
        // Unlike the type-based overloads, this overload makes no identity check.
        cached.RemoveProxyServiceType(proxyService);   
    }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        public void RemoveService(Type serviceType, 
            IOxIdentityAppDomain identityAppDomain
            )
    {
       IOxProxyServiceType proxy=CheckAndGet(serviceType, identityAppDomain);
       cached.RemoveProxyServiceType(proxy);
    }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        public void RemoveService(Object service,
           IOxIdentityAppDomain identityAppDomain
           )
    {
        if (service == null)
        {
            throw new OxArgumentNullException("");
        }
        // The service is keyed by the instance's runtime type, then removed through the
        // identity-checked overload.
        RemoveService(service.GetType(), identityAppDomain);
    }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        public Boolean Contains(
            Type serviceType, 
            IOxIdentityAppDomain identityAppDomain)
    {
        // Answers by type alone, and the identity argument is not used.
        return cached.Contains(serviceType);
    }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        public IOxProxyServiceType GetProxy(Type typeOfService)
         {
             // Returns the cache's result directly, with no null or identity checks.
             return cached.GetProxyServiceType(typeOfService);       
         }
    #endregion
}
}
