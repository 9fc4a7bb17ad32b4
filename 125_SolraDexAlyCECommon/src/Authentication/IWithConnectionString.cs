/*
 * Exposes a settable connection string named RealConnectionString.
 */
namespace SolraDex.AlyCE.Common.Authentication {
    public interface IWithConnectionString {
        string RealConnectionString { get; set; }
    }
}
