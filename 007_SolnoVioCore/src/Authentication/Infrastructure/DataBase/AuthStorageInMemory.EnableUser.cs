/*
 * Enables a user in one environment by making sure they hold three claims: a default company id of
 * "0", an application user value of "admin" and an authentication scope of "true". It first checks
 * the arguments, then looks up the environment, the user, that user's claims in the environment
 * and the three claim definitions. If any lookup yields null it logs a warning and returns false.
 * Only missing claims are inserted, inside a transaction, followed by UpdateStorage and then
 * Commit.
 */
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;
using SolnoVio.Core.Authorization;
using Simple.Data;
using System;
using System.Collections.Generic;
using System.Dynamic;
using System.Linq;
using System.Collections.Concurrent;
using System.Collections;
using System.Dynamic;
using System.IO.Compression;

namespace SolnoVio.Core.Authentication.Infrastructure.DataBase
{
    public partial class AuthStorageInMemory : IAuthDataFactory, WebApi.Shared.IConnectionStringSearcher, WebApi.Shared.IStorageProvider
    {
        public bool EnableUser(int environmentId, string username)
        {
            // Zero and negative ids are both rejected here, before any lookup, even though the
            // exception type names a null argument.
            if (environmentId <= 0) throw new ArgumentNullException("environmentId") { };
            if (string.IsNullOrEmpty(username)) throw new ArgumentNullException("username") { };

            var env = (AuthEnv)_db.Environments.FindById(environmentId);
            if (env == null)
            {
                var msg = string.Format("Expected not null environment with <ID> '{0}'. EnableUser failed!", environmentId);
                WebApi.Shared.HostLog.Warn(msg);
                return false;
            }

            // The name is lowered before the lookup, so "Alice" and "alice" as arguments find the
            // same stored row.
            var user = (User)_db.Users.FindByName(username.ToLower());
            if (user == null)
            {
                var msg = string.Format("Expected not null user with <ID> '{0}'. EnabledUser failed!", username);
                WebApi.Shared.HostLog.Warn(msg);
                return false;
            }

            // Only a null result stops here. An empty set passes, and then all three claims below
            // count as missing and are inserted.
            var userClaims = (IEnumerable<UserClaims>)_db.UserClaims.FindAllByUserIdAndEnvId(user.Id, env.Id);
            if (userClaims == null)
            {
                var msg = string.Format("UserClaims not found for user with <ID> '{0}' and environment with <ID> '{1}'", user.Id, env.Id);
                WebApi.Shared.HostLog.Warn(msg);
                return false;
            }

            //companyClaim
            var companyClaim = (AuthClaim)_db.Claims.FindByType("webapi:id_default_azienda");
            if (companyClaim == null)
            {
                var msg = string.Format("Expected not null claim with type '{0}'", "webapi:id_default_azienda");
                WebApi.Shared.HostLog.Warn(msg);
                return false;
            }

            //appUserClaim
            var appUserClaim = (AuthClaim)_db.Claims.FindByType("webapi:application_user");
            if (appUserClaim == null)
            {
                var msg = string.Format("Expected not null claim with type '{0}'", "webapi:application_user");
                WebApi.Shared.HostLog.Warn(msg);
                return false;
            }

            //appScopeClaim
            var authScopeClaim = (AuthClaim)_db.Claims.FindByType("webapi:authentication:scope");
            if (authScopeClaim == null)
            {
                var msg = string.Format("Expected not null claim with type '{0}'", "webapi:authentication:scope");
                WebApi.Shared.HostLog.Warn(msg);
                return false;
            }

            // All three inserts and the storage update happen before Commit, so they are committed
            // together in one step.
            var tx = _db.BeginTransaction();
            using (tx)
            {
                //IdDefaultAzienda
                UserClaims userclaim_idaz = userClaims.SingleOrDefault(x => x.ClaimId == companyClaim.Id);
                if (userclaim_idaz == null)
                {
                    userclaim_idaz = new UserClaims()
                    {
                        Id = GetNewID("UserClaims"),
                        ClaimId = companyClaim.Id,
                        EnvId = env.Id,
                        UserId = user.Id,
                        Value = "0",
                        TimeStamp = DateTime.UtcNow
                    };

                    _db.UserClaims.Insert(userclaim_idaz);
                }

                //ApplicationUser
                UserClaims user_admin = userClaims.SingleOrDefault(x => x.ClaimId == appUserClaim.Id);
                if (user_admin == null)
                {
                    user_admin = new UserClaims()
                    {
                        Id = GetNewID("UserClaims"),
                        ClaimId = appUserClaim.Id,
                        EnvId = env.Id,
                        UserId = user.Id,
                        Value = "admin",
                        TimeStamp = DateTime.UtcNow
                    };

                    _db.UserClaims.Insert(user_admin);
                }

                //AuthorizationScope
                UserClaims authScopeUserClaim = userClaims.SingleOrDefault(x => x.ClaimId == authScopeClaim.Id);
                if (authScopeUserClaim == null)
                {
                    authScopeUserClaim = new UserClaims()
                    {
                        Id = GetNewID("UserClaims"),
                        ClaimId = authScopeClaim.Id,
                        EnvId = env.Id,
                        UserId = user.Id,
                        Value = "true",
                        TimeStamp = DateTime.UtcNow
                    };

                    _db.UserClaims.Insert(authScopeUserClaim);
                }

                // This runs even when every claim already existed and nothing was inserted.
                UpdateStorage();

                tx.Commit();
            }

            // True means all three claims exist for the user in this environment, whether they
            // were just inserted or were already there.
            return true;
        }
    }
}
