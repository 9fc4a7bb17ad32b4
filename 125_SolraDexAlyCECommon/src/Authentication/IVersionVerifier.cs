/*
 * Decides whether a given version is acceptable.
 */
namespace SolraDex.AlyCE.Common.Authentication {
    public interface IVersionVerifier {
        bool IsValidVersion(IVersionInfo versionInfo);
    }
}
