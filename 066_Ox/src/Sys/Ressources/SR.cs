// The resource strings of this namespace (the generated resource class is missing): the
// strings are in SR.resx, written in plain form from the names the code reads.
using System.Globalization;
using System.Resources;

namespace Ox.Sys.Ressources
{
    internal static class SR
    {
        private static ResourceManager resourceManager;

        internal static ResourceManager ResourceManager
        {
            get
            {
                if (resourceManager == null)
                    resourceManager = new ResourceManager("Ox.Sys.Ressources.SR", typeof(SR).Assembly);
                return resourceManager;
            }
        }

        internal static CultureInfo Culture { get; set; }

        internal static string EnumImageHeaderException
        {
            get { return ResourceManager.GetString("EnumImageHeaderException", Culture); }
        }

        internal static string ImageNotSupportedException
        {
            get { return ResourceManager.GetString("ImageNotSupportedException", Culture); }
        }

        internal static string OxWrapValConverter_DateTimeError
        {
            get { return ResourceManager.GetString("OxWrapValConverter_DateTimeError", Culture); }
        }

        internal static string OxWrapValConverter_NumberError
        {
            get { return ResourceManager.GetString("OxWrapValConverter_NumberError", Culture); }
        }

        internal static string OxWrapValConverter_StringError
        {
            get { return ResourceManager.GetString("OxWrapValConverter_StringError", Culture); }
        }
    }
}
