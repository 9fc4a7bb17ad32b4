/*
 * Builds a user's identity for one scope. It starts from the scope-less identity and adds the
 * claims stored for that user in the scope's environment. A stored scope claim becomes a scope
 * claim plus a connection string, with the user's own stored value taking priority over the
 * environment's. Other stored claims replace a claim of the same type.
 */
using System;
using System.Linq;
using System.Security.Claims;
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;
using SolnoVio.Core.Authentication.Model;
using WebApi.Shared;

namespace SolnoVio.Core.Authentication.Infrastructure.DataBase
{
    public partial class AuthStorageInMemory : IAuthDataFactory, IConnectionStringSearcher, IStorageProvider
    {
        private UserIdentity InternalGetUserIdentity(User user, string scope)
        {
            if (user == null) return null;
            var userIdentity = InternalGetUserIdentity(user);
            AuthEnv se = _db.Environments.FindByScope(scope);
            // An unknown scope leaves envid at 0, so the claim lookups below use environment id 0.
            var envid = se?.Id ?? 0;
            AuthClaim ac = _db.Claims.FindByType("webapi:authentication:scope");
            var scopeClaimId = ac?.Id ?? 0;
            AuthClaim csc = _db.Claims.FindByType("webapi:connection_string");
            var connectionStringClaimId = csc?.Id ?? 0;
            var userClaims = _db.UserClaims.FindAllByUserIdAndEnvId(user.Id, envid).ToList();

            foreach (UserClaims userClaim in userClaims)
            {
                // Stored connection-string claims are not copied directly; they are added only
                // through the scope branch below.
                if (userClaim.ClaimId == connectionStringClaimId)
                    continue;


                // The nonzero check stops claims with id 0 from entering this branch when no scope
                // claim type is defined.
                if (userClaim.ClaimId == scopeClaimId && scopeClaimId != 0)
                {
                    userIdentity.Claims.Add(new Claim("webapi:authentication:scope", scope));
                    string userConnectionString = se?.ConnectionString;
                    var cs = _db.UserClaims.FindByUserIdAndEnvIdAndClaimId(user.Id, envid, connectionStringClaimId);
                    if (cs != null)
                    {
                        userConnectionString = cs.Value;
                    }
                    if (userConnectionString != null)
                    {
                        var claimconn = new Claim("webapi:connection_string", userConnectionString);
                        userIdentity.Claims.Add(claimconn);
                    }
                    continue;
                }
                AuthClaim claim = _db.Claims.FindById(userClaim.ClaimId);
                if (claim == null)
                {
                    continue;
                }
                // An empty stored value falls back to the claim definition's default value.
                var userClaims1 = new Claim(claim.Type, string.IsNullOrEmpty(userClaim.Value) ? claim.Value : userClaim.Value);
                // Only the first claim of the same type is removed before the stored one is added.
                var findClaim = userIdentity.Claims.FirstOrDefault(x => x.Type.Equals(claim.Type));
                if (findClaim != null) userIdentity.Claims.Remove(findClaim);
                userIdentity.Claims.Add(userClaims1);
            }

            return userIdentity;
        }
    }
}
