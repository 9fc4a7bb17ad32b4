/*
 * Both methods look up the _IOxRemoteRegistrationService system service in Host mode. IsEnabled
 * reports whether such a service exists, and the getter returns it cast to
 * IOxRemoteRegistrationService, or null.
 */
using Ox.Framework.Sys;

namespace Ox.Sys.OxComponentModel.SysServices
{
    public static class RemoteRegistrationServiceHelper
    {
        public static bool IsEnabled  ( IOxIdentityAppDomain identityAppDomain )
        {
            return OxAppDomainHelper.FindSysService <_IOxRemoteRegistrationService > ( identityAppDomain ) != null;
        }


        public static IOxRemoteRegistrationService  GetRemoteRegistrationService ( IOxIdentityAppDomain identityAppDomain )
        {
            return OxAppDomainHelper.FindSysService <_IOxRemoteRegistrationService > ( identityAppDomain ) as IOxRemoteRegistrationService;
        }
    }
}
