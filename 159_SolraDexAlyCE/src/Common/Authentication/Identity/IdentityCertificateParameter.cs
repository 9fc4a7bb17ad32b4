/*
 * Bundles what an X509 store lookup needs: the store name and location, plus the find type and
 * value to match.
 */
using System.Security.Cryptography.X509Certificates;

namespace SolraDex.AlyCE.Common.Authentication.Identity
{
    public class IdentityCertificateParameter
    {
        public object FindValue { get; set; }
        public X509FindType FindType { get; set; }
        public StoreLocation StoreLocation { get; set; }
        public StoreName StoreName { get; set; }
    }
}
