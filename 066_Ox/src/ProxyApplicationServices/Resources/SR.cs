// The resource strings of this namespace (the generated resource class is missing): the
// strings are in SR.resx, written in plain form from the names the code reads.
using System.Globalization;
using System.Resources;

namespace Ox.ProxyApplicationServices.Resources
{
    internal static class SR
    {
        private static ResourceManager resourceManager;

        internal static ResourceManager ResourceManager
        {
            get
            {
                if (resourceManager == null)
                    resourceManager = new ResourceManager("Ox.ProxyApplicationServices.Resources.SR", typeof(SR).Assembly);
                return resourceManager;
            }
        }

        internal static CultureInfo Culture { get; set; }

        internal static string Deserialize_ValnetiaWebServicesInternalError
        {
            get { return ResourceManager.GetString("Deserialize_ValnetiaWebServicesInternalError", Culture); }
        }

        internal static string UrlAuthentication
        {
            get { return ResourceManager.GetString("UrlAuthentication", Culture); }
        }
    }
}
