/*
 * Reads install settings once, at construction, from the entry assembly's attributes, and later
 * builds the services those settings describe. The constructor sets three flags: auto-install of
 * ordinary services, install of system services, and whether the system installers come from this
 * library's own assembly instead of the entry assembly. GetSysServices and GetServices first
 * require the caller to pass the context's own non-remote identity, then return null when their
 * flag is off. System services are wrapped as local proxy entries and checked against the proxy
 * rule for the current domain.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Security.Permissions;

using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;
using Ox.Framework.Sys.PRISATRORemoting;
using Ox.Sys.JalsaLio;

namespace Ox.Sys.OxComponentModel
{
    [ Serializable]
    [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
    internal sealed class _OxControlerAddServices:OxObject,IOxControlerAddServices
    {
        /// <summary>
        /// These fields are set only by the constructor, and dispose clears the context.
        /// </summary>
        [NonSerialized]
        private IOxSysServiceContext context;
        [NonSerialized]
        private Boolean autoInstallServices;
        [NonSerialized]
        private Boolean installSysServices;
        [NonSerialized]
        private Boolean allInstallSysService;

         
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected override void ExpliciteDispose()
        {
            try
            {
                // Only the context reference is released, and the flags keep their values.
                context = null;
            }
            finally
            {
                base.ExpliciteDispose();
            }
        }

        internal _OxControlerAddServices(IOxSysServiceContext context)
        {
            this.context = context;

            // When there is no entry assembly, all three flags stay false, so both getters return
            // null.
            Assembly assemblyEntry = context.AppDomainContext.GetEntryAssembly();
            if (assemblyEntry != null)
            {
                // Only whether the attribute is present matters here, and its contents are not
                // read.
                autoInstallServices = StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<OxAutoInstallServiceAttribute, Assembly>(assemblyEntry) != null;
                OxInstallSysServiceAttribute oxInstallSysServiceAttribute =
                    StandardAttributeUtils.GetCustomAttributesNotAllowMultiple<OxInstallSysServiceAttribute, Assembly>(assemblyEntry);
                installSysServices = oxInstallSysServiceAttribute != null;
                // AllSysServices is read only when the install attribute exists, and is false
                // otherwise.
                allInstallSysService = (oxInstallSysServiceAttribute != null ? oxInstallSysServiceAttribute.AllSysServices : false);
            }
            else
            {
                autoInstallServices = false;
                installSysServices = false;
                allInstallSysService = false;
            }
        }

        #region IOxControlerAddServices Membres

        public bool AutoInstallServices
        {
            get
            {
                return autoInstallServices;
            }
        }

        public bool InstallSysServices
        {
            get
            {
                return installSysServices;
            }
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        public IOxProxyServiceType[] GetSysServices(IOxIdentityAppDomain identityAppDomain)
        {
            // validate security
            CheckIdentitySecurity(identityAppDomain);

            // not allow sys service ?
            if (!installSysServices)
            {
                return null;
            }

            Assembly assemblyEntry;
            // When this flag is true, installers are read from the assembly that defines this
            // class rather than from the entry assembly.
            if (allInstallSysService)
            {
                assemblyEntry = typeof(_OxControlerAddServices).Assembly;
            }
            else
            {
                assemblyEntry = context.AppDomainContext.GetEntryAssembly();
            }

            OxAbstractInstallerSysServiceAttribute[] installs = StandardAttributeUtils.GetCustomAttributes<OxAbstractInstallerSysServiceAttribute, Assembly>(assemblyEntry);

            // When there are no installer attributes, the method returns null rather than an empty
            // array.
            if (CollectionUtils.IsElementArray(installs) == false)
            {
                return null;
            }

            List<IOxProxyServiceType> list = new List<IOxProxyServiceType>();
            foreach (OxAbstractInstallerSysServiceAttribute inst in installs)
            {
                // Each installer creates its service from the context. The entry always takes the
                // context's identity, which the argument has already been checked to equal.
                OxProxyServiceType proxyType = new OxProxyServiceType(context.AppDomainIdentity, inst.GetService(context), OxRegistrationServiceType.LocalService);

                // validate security
                bool isProxy = proxyType.GetService() is _IOxSysServiceProxy;
                // In the entry app domain a service must not implement _IOxSysServiceProxy, and in
                // any other domain it must. A single violation throws and discards the entries
                // built so far.
                if (context.AppDomainIdentity.IsEntryAppDomain)
                {
                    if (isProxy)
                    {
                        throw new OxSecurityException(proxyType.GetService().GetType().FullName + " proxy not authorized");
                    }
                }
                else
                {
                    if (isProxy == false)
                    {
                        throw new OxSecurityException(proxyType.GetService().GetType().FullName + " not proxy");
                    }
                }

                list.Add (proxyType);
            }
            return list.ToArray();

        }

        /// <summary>
        /// Rejects a remoting proxy identity first, then any identity that does not equal the
        /// context's identity.
        /// </summary>
        private void CheckIdentitySecurity(IOxIdentityAppDomain identityAppDomain)
        {
            if (PRISATRORemotingServicesHelper.IsProxy(identityAppDomain))
            { 
                throw new OxSecurityException("inavalid identityAppDomain, remote identity");
            }
            if (!identityAppDomain.Equals(context.AppDomainIdentity))
            { 
                throw new OxSecurityException("inavalid identityAppDomain");
            }
        }

        /// <summary>
        /// Creates a new instance of each OxInstallServiceAttribute.TypeOfService found on the
        /// entry assembly on every call. The instances are not cached.
        /// </summary>
        public object[] GetServices(IOxIdentityAppDomain identityAppDomain)
        {
            // validate security
            CheckIdentitySecurity(identityAppDomain);  
            // not allow AutoInstallServices
            if (!autoInstallServices)
            {
                return null;
            }

            List<Object> list = new List<Object>();
            foreach (OxInstallServiceAttribute inst in StandardAttributeUtils.GetCustomAttributes<OxInstallServiceAttribute, Assembly>(context.AppDomainContext.GetEntryAssembly()))
            {
                list.Add(ClassUtils.NewInstance(inst.TypeOfService, true));

            }

            return list.ToArray();
        }

        #endregion
    }
}
