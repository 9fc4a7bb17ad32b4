/*
 * Holds process-wide shared state: a session-data dictionary keyed by string and one load-balancer
 * server reference.
 */
using System.Collections.Generic;

namespace QuaveVan
{
    static class Global
    {
        public static Dictionary<string,CSessionData> GlobalSessionDataDictionary = new Dictionary<string, CSessionData>();

        internal static LoadBalanceServer LoadBalancerServer = null;
    }
}
