// Stand-in for the Duo two-factor API client (class Duo.DuoApi). The Duo service is a sign-in host
// that cannot be reached here, so this client is joined up to the host named in the settings but
// never calls it: every call is answered with a refusal ("deny"), so a user who needs the second
// factor is never let in.
using System.Collections.Generic;
using Newtonsoft.Json.Linq;

namespace Duo
{
    public class DuoApi
    {
        public DuoApi(string ikey, string skey, string host)
        {
            IntegrationKey = ikey;
            SecretKey = skey;
            Host = host;
        }

        public string IntegrationKey { get; private set; }
        public string SecretKey { get; private set; }
        public string Host { get; private set; }

        /// <summary>The "response" part of a Duo answer; here always a refusal.</summary>
        public T JSONApiCall<T>(string method, string path, Dictionary<string, string> parameters) where T : class
        {
            var response = new JObject
            {
                ["result"] = "deny",
                ["status"] = "deny",
                ["status_msg"] = string.Format("Two-factor service '{0}' is not available: {1} {2} refused", Host, method, path)
            };
            return response as T ?? response.ToObject<T>();
        }
    }
}
