/*
 * Constant strings: a marker string named for all languages, and internal names of startup
 * arguments whose class carries a reflection permission assertion.
 */
using System.Security.Permissions;

namespace Ox.InternalConstants.DataPlug
{
    public static class CharacteristicsConst
    {
        public const string SupportAllLanguages = ">>>***<<<";
    }

    /// <summary>
    /// Asserts member-access reflection permission for this class under code access security.
    /// </summary>
    [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
    internal static class StartupArgs
    {
        internal const string Debug = "Debug";
        internal const string PROD = "PROD";
        internal const string SANDBOX = "SANDBOX";
        internal const string URL = "URL";
        internal const string TESTURL = "TESTURL";
        internal const string OxCopieSite = "OXCOPIESITE";
        internal const string OxPlugIn = "OxPlugIn";
        internal const string NOSCHEDULER = "NOSCHEDULER";
        internal const string AUTOCONNECT = "AUTOCONNECT";
        internal const string EXTERNAL_STOP = "EXTERNAL_STOP";
    }
}
