/*
 * Holds the settings that ICWSCaller.Initialize receives: a user name and password, endpoint
 * address strings, identifier strings and the SaveServiceRequests flag. Every member is a plain
 * auto-property with no checks, so any string left unset stays null.
 */
using System.Runtime.InteropServices;

namespace SOLVEVIO
{
    /// <summary>
    /// With ClassInterfaceType.None, COM generates no class interface, so late-bound clients reach
    /// these members only through IWSCallerInitParameters.
    /// </summary>
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    public class CWSCallerInitParameters : IWSCallerInitParameters
    {
        public string EndPointRegistry { get; set; }
        public string EndPointSignersWrite { get; set; }
        public string EndPointSignersRead { get; set; }
        public string UserAgent { get; set; }
        public string XCorrelationID { get; set; }
        public string XRequestID { get; set; }
        public string XUserID { get; set; }
        public string CompanyCF { get; set; }
        public string XAppVersion { get; set; }
        public string XAppName { get; set; }
        public string Password { get; set; }
        public string UserName { get; set; }
        public bool SaveServiceRequests { get; set; }
        public string EndPointAuth { get; set; }
        public string EndPointRead { get; set; }
        public string EndPointWrite { get; set; }
    }
}
