/*
 * For any context, logs the request at debug level and returns a new, empty dictionary, so lookups
 * through this provider find no permissions.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Extension;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.Common.Diagnostics;

namespace SolraDex.AlyCE.Common.Permissions
{
    internal class DefaultPermissionsProvider : IPermissionsProvider
    {
        static readonly ILogManager Logger = CommonLogManager.FrameworkInstance;

        public Dictionary<string, IEnumerable<IPermission>> ReadPermissionsByContext(string context)
        {
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("Loading permissions for context {0}", context);
            }

            return new Dictionary<string, IEnumerable<IPermission>>();
        }
    }
}
