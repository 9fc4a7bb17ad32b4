using System;

using System.Net;
using System.Net.Sockets;
using System.Text;
using Ox.Framework.Sys.Utils;
using System.Globalization;
using Ox.Sys.JalsaLio.Ressources;

namespace Ox.Sys.ModelException
{
    /// <summary>
    /// aide à la gestion des exceptions de type WebException
    /// </summary>
    public sealed class WebExceptionHelper
    {
        const string cst_Format_WebException = "WebException_{0}";
        const string cst_Format_SocketException = "SocketException_{0}";

        /// <summary>
        /// Obtient le message érreur associé à l'exception de type web
        /// </summary>
        /// <param name="error">Exception à traduire</param>
        /// <returns>Message d'erreur correspondant à <paramref name="error"/></returns>
        public static String GetWebException(WebException error)
        {
            // The status name is turned into a resource key, for example Timeout gives
            // "WebException_Timeout", looked up in the current culture.
            string key = EnumUtils.EnumToString<WebExceptionStatus>(error.Status, FormatStringEnum.F, false);
            if (!STRUtils.IsNullOrEmpty(key))
            {
                key = STRUtils.Format(CultureInfo.InvariantCulture, cst_Format_WebException, key);
                return RessourceUtils.GetString(SR.ResourceManager, key, CultureInfo.CurrentCulture);
            }
            // Used when the status gives no name.
            return SR.WebException_UnknownError;
        }

        /// <summary>
        /// Obtient le message érreur associé à l'exception de type socket
        /// </summary>
        /// <param name="error">Exception à traduire</param>
        /// <returns>Message d'erreur correspondant à <paramref name="error"/></returns>
        public static String GetSocketException(SocketException error)
        {
            // Same scheme for sockets: the error name gives a key such as
            // "SocketException_TimedOut".
            string key = EnumUtils.EnumToString<SocketError>(error.SocketErrorCode, FormatStringEnum.F, false);
            if (!STRUtils.IsNullOrEmpty(key))
            {
                key = STRUtils.Format(CultureInfo.InvariantCulture, cst_Format_SocketException, key);
                return RessourceUtils.GetString(SR.ResourceManager, key, CultureInfo.CurrentCulture);
            }
            return SR.SocketException_SocketError;
        }
    }
}
