/*
 * Constants for access codes: a bracketed format with two placeholders, a star for all access in
 * plain and bracketed forms, and numeric action and group identifiers.
 */
using System.Security.Permissions;

namespace Ox.InternalConstants.Valnetia
{
    [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
    internal static class AccessCode
    {
        /// <summary>
        /// Filled by string.Format; for example, the arguments 15 and 0 give "[15:0]".
        /// </summary>
        public const string FormatAccessCode = "[{0}:{1}]";
        public const string AllAccess = "*";
        public const string FormatAllAccess = "[*]";

        public static class ActionId
        {
            public const int Read = 0;
            public const int Update = 1;
            public const int Insert = 2;
            public const int Delete = 3;
        }

        public static class GroupId
        {
            /// <summary>
            /// Group numbers are not contiguous, so refer to them by constant rather than by range.
            /// </summary>
            public const int None = 0;
            public const int Product = 15;
            public const int User = 47;
            public const int Image = 12;
            public const int Order = 27;
            public const int SalesRep = 48;
            public const int CampaignTracking = 59;
        }
    }
}
