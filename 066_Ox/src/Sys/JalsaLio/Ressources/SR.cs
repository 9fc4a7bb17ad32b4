// The resource strings of this namespace (the generated resource class is missing): the
// strings are in SR.resx, written in plain form from the names the code reads.
using System.Globalization;
using System.Resources;

namespace Ox.Sys.JalsaLio.Ressources
{
    internal static class SR
    {
        private static ResourceManager resourceManager;

        internal static ResourceManager ResourceManager
        {
            get
            {
                if (resourceManager == null)
                    resourceManager = new ResourceManager("Ox.Sys.JalsaLio.Ressources.SR", typeof(SR).Assembly);
                return resourceManager;
            }
        }

        internal static CultureInfo Culture { get; set; }

        internal static string CultureInfoUnexpectedError
        {
            get { return ResourceManager.GetString("CultureInfoUnexpectedError", Culture); }
        }

        internal static string CultureInfoUnsuportedLanguage
        {
            get { return ResourceManager.GetString("CultureInfoUnsuportedLanguage", Culture); }
        }

        internal static string DirectoryNotFound
        {
            get { return ResourceManager.GetString("DirectoryNotFound", Culture); }
        }

        internal static string FileNotFound
        {
            get { return ResourceManager.GetString("FileNotFound", Culture); }
        }

        internal static string IOError
        {
            get { return ResourceManager.GetString("IOError", Culture); }
        }

        internal static string IOHelper_UnauthorizedSeeking
        {
            get { return ResourceManager.GetString("IOHelper_UnauthorizedSeeking", Culture); }
        }

        internal static string MaintenanceResultMessage
        {
            get { return ResourceManager.GetString("MaintenanceResultMessage", Culture); }
        }

        internal static string PathFileNotSupported
        {
            get { return ResourceManager.GetString("PathFileNotSupported", Culture); }
        }

        internal static string PathTooLong
        {
            get { return ResourceManager.GetString("PathTooLong", Culture); }
        }

        internal static string SRFileDialogDescription
        {
            get { return ResourceManager.GetString("SRFileDialogDescription", Culture); }
        }

        internal static string SecurityError
        {
            get { return ResourceManager.GetString("SecurityError", Culture); }
        }

        internal static string ServiceHelper_InvalidCast
        {
            get { return ResourceManager.GetString("ServiceHelper_InvalidCast", Culture); }
        }

        internal static string ServiceHelper_UnexpectedError
        {
            get { return ResourceManager.GetString("ServiceHelper_UnexpectedError", Culture); }
        }

        internal static string SocketException_SocketError
        {
            get { return ResourceManager.GetString("SocketException_SocketError", Culture); }
        }

        internal static string StreamObjectWebNameEncoding_UnknowWebNameEncoding
        {
            get { return ResourceManager.GetString("StreamObjectWebNameEncoding_UnknowWebNameEncoding", Culture); }
        }

        internal static string StreamObject_EncodingIsNull
        {
            get { return ResourceManager.GetString("StreamObject_EncodingIsNull", Culture); }
        }

        internal static string StreamObject_MediaTypeUndefined
        {
            get { return ResourceManager.GetString("StreamObject_MediaTypeUndefined", Culture); }
        }

        internal static string StreamObject_UrlUndefined
        {
            get { return ResourceManager.GetString("StreamObject_UrlUndefined", Culture); }
        }

        internal static string StreamObject_XmlSerializationImpossible
        {
            get { return ResourceManager.GetString("StreamObject_XmlSerializationImpossible", Culture); }
        }

        internal static string UnauthorizedAccess
        {
            get { return ResourceManager.GetString("UnauthorizedAccess", Culture); }
        }

        internal static string ValnetiaCultureInfo_InvalidIsoLang
        {
            get { return ResourceManager.GetString("ValnetiaCultureInfo_InvalidIsoLang", Culture); }
        }

        internal static string WebException_UnknownError
        {
            get { return ResourceManager.GetString("WebException_UnknownError", Culture); }
        }

        internal static string WebRequest_SecurityError
        {
            get { return ResourceManager.GetString("WebRequest_SecurityError", Culture); }
        }
    }
}
