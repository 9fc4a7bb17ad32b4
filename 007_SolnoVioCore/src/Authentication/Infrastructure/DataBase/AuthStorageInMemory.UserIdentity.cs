/*
 * Builds a claims-bearing identity for a stored user, gated by a Duo second-factor check when the
 * user has it enabled. A Duo result other than "allow" returns null; otherwise the user's
 * environment-0 claim rows are joined to their claim definitions and copied into the identity.
 */
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;
using SolnoVio.Core.Authentication.Model;
using WebApi.Shared;

using Duo;
using System;
using System.Security.Claims;
using System.Collections.Generic;


namespace SolnoVio.Core.Authentication.Infrastructure.DataBase
{
    public partial class AuthStorageInMemory : IAuthDataFactory, IConnectionStringSearcher, IStorageProvider
    {
        private UserIdentity InternalGetUserIdentity(User user)
        {
            if (user == null) return null;

            if(user.EnableDUO)
            {
                DuoApi LClientAuth = new DuoApi(CServerConfig.Config.Duo_ikey, CServerConfig.Config.Duo_skey, CServerConfig.Config.Duo_host);

                var LParameters = new Dictionary<string, string> {
                    { "username", user.Name },
                    { "factor", "auto" },
                    { "device", "auto" }
                };
                dynamic LResult = LClientAuth.JSONApiCall<dynamic>("POST", "/auth/v2/auth", LParameters);
                // Any result other than "allow", such as "deny", rejects the user.
                if (LResult["result"] != "allow")
                {
                    if(HostLog.IsWarnEnabled())
                        HostLog.Warn("DUO Authentication for user " + user.Name + " failed with result: " + LResult["result"]);

                    return null;
                }
            }

            var LIdentity = new UserIdentity();
            LIdentity.Name = user.Name;

            // Only claims stored under environment id 0 are loaded here.
            dynamic LClaims = _db.UserClaims.FindAllByUserIdAndEnvId(user.Id, 0);

            foreach (UserClaims LClaim in LClaims)
            {
                AuthClaim LAuthClaim = _db.Claims.FindById(LClaim.ClaimId);
                // A row whose claim definition no longer exists is skipped rather than failing the
                // lookup.
                if (LAuthClaim == null) continue;

                // A non-empty per-user value overrides the definition's default, so an empty user
                // value falls back to the claim's own Value.
                Claim LClaim2 = new Claim(LAuthClaim.Type, string.IsNullOrEmpty(LClaim.Value) ? LAuthClaim.Value : LClaim.Value);
                LIdentity.Claims.Add(LClaim2);
            }
            return LIdentity;
        }
    }
}
