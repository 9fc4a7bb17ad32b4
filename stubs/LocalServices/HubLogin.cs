// Stand-in (not the product's service) of the hub's sign-in and company registry, for the examples of the hub REST
// clients (012, 013, 015, 018, 063, 064), answered on a LocalServer. It knows one account: POST /v2/nonces issues a
// fresh nonce for the login; POST /v2/tokens checks the digest sha256(sha256(lower(user)+lower(password)) + nonce)
// against the nonce it issued and issues a token; POST /v3/tokens exchanges a token it issued; GET /v3/items gives
// the registry id of the company whose tax id is asked, an item it then holds (Holds). Every other call must carry a
// token it issued (Authorized).
using System;
using System.Collections.Generic;
using Newtonsoft.Json.Linq;

namespace LocalServices
{
    public sealed class HubLogin
    {
        private readonly string user;
        private readonly string password;
        private readonly Dictionary<string, string> nonces = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        private readonly HashSet<string> tokens = new HashSet<string>();
        private readonly HashSet<string> registered = new HashSet<string>();

        public HubLogin(string user, string password)
        {
            this.user = user;
            this.password = password;
        }

        /// <summary>The registry id the hub gives the company with this tax id.</summary>
        public static string CompanyId(string taxId)
        {
            return "COMPANY-" + taxId;
        }

        /// <summary>The answer to a sign-in or registry call; null for any other call.</summary>
        public Reply Answer(Recorded r)
        {
            JObject body = r.Method == "POST" && r.Body.StartsWith("{") ? JObject.Parse(r.Body) : new JObject();
            string login = (string)(body["login"] ?? body["username"]) ?? "";
            switch (r.Method + " " + r.Path.TrimEnd('/'))
            {
                case "POST /v2/nonces":
                    string nonce = Guid.NewGuid().ToString("N");
                    nonces[login] = nonce;
                    return Reply.Json(new JObject { ["nonce"] = nonce }.ToString());
                case "POST /v2/tokens":
                    string issued;
                    string digest = (string)(body["digest"] ?? body["password"]);
                    if (!nonces.TryGetValue(login, out issued) || !string.Equals(login, user, StringComparison.OrdinalIgnoreCase)
                        || digest != Hash.Digest(user, password, issued))
                        return Reply.Code(401, "{\"message\":\"invalid credentials for " + login + "\"}");
                    nonces.Remove(login);
                    return Reply.Json(new JObject { ["accessToken"] = Issue() }.ToString());
                case "POST /v3/tokens":
                    if (!tokens.Contains((string)body["token"] ?? ""))
                        return Reply.Code(401, "{\"message\":\"token not valid\"}");
                    return Reply.Json(new JObject { ["accessToken"] = Issue(), ["refreshToken"] = Issue() }.ToString());
                case "GET /v3/items":
                    if (!Authorized(r))
                        return Refused();
                    string taxId = r.Query["identifier.taxId"];
                    if (!string.IsNullOrEmpty(taxId)) registered.Add(CompanyId(taxId));
                    JArray items = string.IsNullOrEmpty(taxId) ? new JArray()
                        : new JArray(new JObject { ["item"] = new JObject { ["base"] = new JObject { ["id"] = CompanyId(taxId) } } });
                    return Reply.Json(new JObject { ["totalItems"] = items.Count, ["items"] = items }.ToString());
            }
            return null;
        }

        /// <summary>True when the call carries "Authorization: Bearer" with a token this stand-in issued.</summary>
        public bool Authorized(Recorded r)
        {
            string header = r.Headers["Authorization"] ?? "";
            return header.StartsWith("Bearer ") && tokens.Contains(header.Substring(7));
        }

        /// <summary>True when the registry gave out this item id.</summary>
        public bool Holds(string itemId)
        {
            return registered.Contains(itemId ?? "");
        }

        public static Reply Refused()
        {
            return Reply.Code(401, "{\"message\":\"token not valid\"}");
        }

        private string Issue()
        {
            string token = Guid.NewGuid().ToString("N");
            tokens.Add(token);
            return token;
        }
    }
}
