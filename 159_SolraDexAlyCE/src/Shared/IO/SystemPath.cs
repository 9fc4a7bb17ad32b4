/*
 * User-specific system folders used as roots by the SystemPath-based lookups.
 */
namespace SolraDex.AlyCE.Shared.IO
{
    public enum SystemPath
    {
        UserTemp = 0,
        UserDocuments,
        UserDesktop
    }
}
