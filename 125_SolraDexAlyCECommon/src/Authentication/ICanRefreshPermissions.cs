/*
 * Refreshes permissions for a context, optionally through a supplied permissions provider.
 */
using SolraDex.AlyCE.Common.Permissions;

namespace SolraDex.AlyCE.Common.Authentication
{
    public interface ICanRefreshPermissions
    {
        void RefreshPermission(string context);
        void RefreshPermission(string context, IPermissionsProvider provider);
    }
}
