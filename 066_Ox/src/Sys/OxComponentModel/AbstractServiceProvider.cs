/*
 * Keeps a registry of service entries, each wrapped in an IOxProxyServiceType, and lets derived
 * classes add, remove and look up services by type. Registration and removal hold a Monitor on
 * syncObject, which is also handed to the list wrapper in the constructor and exposed as SyncRoot.
 * Lookups call the list's Find without taking that Monitor here. Derived classes supply GetService
 * and ValidateIdentity, and the identity-aware DoGetService asks ValidateIdentity before handing
 * out a service. Disposal empties the list, frees the extracted entries and then runs the base
 * cleanup.
 */
using System;
using System.Security.Permissions;

using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
using Ox.Framework.Sys.PRISATRORemoting;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.PRISATROCollection;
using Ox.Sys.JalsaLio;


namespace Ox.Sys.OxComponentModel
{
    [Serializable]
    public abstract class AbstractServiceProvider: PRISATROMarshalByRefObject,IOxServiceProvider
    {
        /// <summary>
        /// Excluded from serialization. The constructor builds the list with this object, and the
        /// add and remove methods lock on it.
        /// </summary>
        [NonSerialized]
        private Object syncObject = new Object();

        /// <summary>
        /// Holds one entry per registered service. Callers query Find with a Type, an
        /// IOxProxyServiceType or a service's runtime type.
        /// </summary>
        private IITCList<IOxProxyServiceType> _ServicesType;

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected AbstractServiceProvider()
        {
            // Passing syncObject here gives the list wrapper and this class's Monitor blocks one
            // shared lock object. The field initializer has already run by this point, because C#
            // runs initializers before the constructor body.
            _ServicesType = PRISATROSyncListHelper.SyncPRISATROList<IOxProxyServiceType>(syncObject,new PRISATROList<IOxProxyServiceType>());
        }

        /// <summary>
        /// Decides whether identityAppDomain may receive the service held in serviceType. Returning
        /// false makes the identity-aware DoGetService return null.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected abstract bool ValidateIdentity(
            IOxProxyServiceType serviceType,
            IOxIdentityAppDomain identityAppDomain);


        #region Location Remote/Domain Methode

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        public abstract object GetService(Type serviceType);

        public abstract object GetService(Type serviceType, IOxIdentityAppDomain identityAppDomain);

        #endregion 

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected override void ExpliciteDispose()
        {
            try
            {
                // Takes every entry out before the list is disposed, so the entries can still be
                // freed afterwards.
                IOxProxyServiceType[] services =_ServicesType.Extract();
                _ServicesType.Dispose();
                _ServicesType = null;
                // The try covers the whole loop. A RemotingException from any free ends the loop
                // and is discarded, and disposal carries on.
                try
                { 
                    foreach (IOxProxyServiceType st in services)
                    {
                        PRISATRORemotingServicesHelper.FreeObject(st);
                    }
                }
                catch (System.Runtime.Remoting.RemotingException)
                {
                }

            }
            finally
            {
                // The finally block makes sure the base cleanup runs even if extraction or list
                // disposal throws.
                base.ExpliciteDispose();
            }

        }

        /// <summary>
        /// The caller must hold the lock, and both RemoveService overloads do. The entry is looked
        /// up by type, and OxArgumentException is thrown when nothing matches.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        private void innerRemoveService(Type serviceType)
        {
            // recupere le proxy à supprimer
            IOxProxyServiceType proxyServiceType = _ServicesType.Find(serviceType);

            // test de son existent
            if (proxyServiceType == null)
            {
                throw new OxArgumentException("not found"+serviceType.FullName);
            }

            _ServicesType.Extract(proxyServiceType);

            // liberer le descripteur
            PRISATRORemotingServicesHelper.FreeAndNull(ref proxyServiceType);
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected void RemoveService(Object service)
        {
            if(service==null)
            { 
                throw new OxArgumentNullException("service");
            }
            // Copying the field to a local makes Monitor.Exit release exactly the object that was
            // entered.
            Object _syncObject = syncObject;
            System.Threading.Monitor.Enter(_syncObject);
            try
            { 
                // Removal is keyed by service.GetType(), which is the same key that
                // AddServiceType(Object, ...) uses for its duplicate check.
                innerRemoveService(service.GetType());
            }
            finally
            {
                System.Threading.Monitor.Exit(_syncObject);
            }
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected void RemoveService(Type serviceType)
        {
            if (serviceType == null)
            {
                throw new OxArgumentNullException("serviceType");
            }
            Object _syncObject = syncObject;
            System.Threading.Monitor.Enter(_syncObject);
            try
            {
                innerRemoveService(serviceType);
            }
            finally
            {
                System.Threading.Monitor.Exit(_syncObject);
            }
        }

        /// <summary>
        /// Virtual factory used by AddServiceType(Object, ...). The default wraps the service with
        /// the caller's identity as OxRegistrationServiceType.LocalService, and an override can
        /// build a different entry.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected virtual IOxProxyServiceType NewProxyServiceType(
            Object service, 
            IOxIdentityAppDomain identityAppDomain)
        {
            return new OxProxyServiceType(
                identityAppDomain,
                service, 
                OxRegistrationServiceType.LocalService);
        }

        /// <summary>
        /// A null entry throws OxArgumentNullException, and an entry that Find already matches
        /// throws OxAlreadyRegisteredServiceTypeException naming its contract type. The check and
        /// the Add run under one lock, so two concurrent adds cannot both pass the check.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected  void AddServiceType(IOxProxyServiceType proxyServiceType)
        {
            Object _syncObject = syncObject;
            System.Threading.Monitor.Enter(_syncObject);
            try
            {
                // check params
                if (proxyServiceType == null)
                {
                    throw new OxArgumentNullException("proxyServiceType");
                }
                
                // does the service exist?
                if (_ServicesType.Find(proxyServiceType)!=null)
                {
                    throw new  OxAlreadyRegisteredServiceTypeException(proxyServiceType.Id.TypeOfContract.FullName);
                }

                _ServicesType.Add(proxyServiceType);
            }
            finally
            {
                System.Threading.Monitor.Exit(_syncObject);
            }
        }

        /// <summary>
        /// Works like the overload above, but builds the entry through NewProxyServiceType and
        /// checks for duplicates by the service's runtime type.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected void AddServiceType(Object service,IOxIdentityAppDomain identityAppDomain)
        {
            Object _syncObject = syncObject;
            System.Threading.Monitor.Enter(_syncObject);
            try
            {
                // check params
                if (service == null)
                {
                    throw new OxArgumentNullException("service");
                }

                // does the service exist?
                if (_ServicesType.Find(service.GetType()) != null)
                {
                    throw new OxAlreadyRegisteredServiceTypeException(service.GetType().FullName);
                }

                _ServicesType.Add(NewProxyServiceType(service,identityAppDomain));
            }
            finally
            {
                System.Threading.Monitor.Exit(_syncObject);
            }
        }

        /// <summary>
        /// Returns null when nothing is registered for the type, and takes no lock.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected IOxProxyServiceType GetProxyServiceType(Type typeOfService)
        {
            return _ServicesType.Find(typeOfService);
        }

        /// <summary>
        /// Returns the registered service, or null when the type is unknown. No identity check is
        /// made.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected Object DoGetService(Type serviceType)
        {
            IOxProxyServiceType proxyServiceType = _ServicesType.Find(serviceType);

            if (proxyServiceType != null)
            {
                return proxyServiceType.GetService();
            }
            return null;
        }

        /// <summary>
        /// A null result means either that nothing is registered or that ValidateIdentity refused,
        /// and the caller cannot tell which.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected Object DoGetService(Type serviceType,IOxIdentityAppDomain identityAppDomain)
        {
            IOxProxyServiceType proxyServiceType = _ServicesType.Find(serviceType);

            if (proxyServiceType == null)
            {
                return null;
            }
            
            if (ValidateIdentity(proxyServiceType, identityAppDomain))
            {
                return proxyServiceType.GetService();
            }
            return null;
        }

        #region IITCSyncClasse Membres 

        public Object SyncRoot
        {
            [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
            get { return syncObject; }
        }

        /// <summary>
        /// Reports true unconditionally because every add and remove locks on SyncRoot.
        /// </summary>
        public bool IsSynchronized
        {
            get { return true; }
        }

        #endregion

        #region IOxServiceProvider Membres

        public bool Contains(Type serviceType)
        {
            return _ServicesType.Find(serviceType) != null;
        }
   
        /// <summary>
        /// Returns false both for unregistered types and for entries that are not cross-domain.
        /// </summary>
        public bool IsCrossDomain(Type serviceType)
        {
            IOxProxyServiceType v = _ServicesType.Find(serviceType);

            return v != null && v.Id.IsCrossDomain;
        }

        /// <summary>
        /// Returns the entry's Id, or null when the type is not registered.
        /// </summary>
        public IOxInfosServiceComponent GetInfosService(
            Type serviceType)
        {
            IOxProxyServiceType v = _ServicesType.Find(serviceType);

            return (v!=null?v.Id:null);
        }

        #endregion        
  }

}
