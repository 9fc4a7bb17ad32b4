/*
 * Returns the environments a signed-in user may use. The user is looked up by identity name, and
 * that user's claims are kept when ClaimId is 10 and the value is null or parses as true. Each
 * kept claim's EnvId is then looked up in the environments table, and an unknown user yields an
 * empty result.
 */
using System;
using System.Security.Claims;
using System.Collections.Generic;
using System.Linq;
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;
using Simple.Data;
using WebApi.Shared;

namespace SolnoVio.Core.Authentication.Infrastructure.DataBase
{
    public partial class AuthStorageInMemory : IAuthDataFactory, IConnectionStringSearcher, IStorageProvider
    {
        private IEnumerable<UserClaims> InternalGetEnvironmentsForUser(ClaimsPrincipal currentUser)
        {
            User user;
            HostLog.Info("InternalGetEnvironmentsForUser: currentUser " + currentUser,null);
            if (currentUser == null) throw new ArgumentNullException("currentUser");

            string userName = currentUser.Identity.Name;
            IList<User> foundUser = _db.Users
                .FindAll( _db.Users.Name == userName)
                .ToList<User>();
            if (foundUser == null || !foundUser.Any())
            {
                return Enumerable.Empty<UserClaims>();
            }
            else
            {
                // If several users share the name, only the first match is used.
                user = foundUser.FirstOrDefault();
                if (user == null) return Enumerable.Empty<UserClaims>();

                IEnumerable<UserClaims> claims = GetIdentityUser(user.Id);
                // The filter is lazy; a non-null value that is not true or false makes bool.Parse
                // throw when enumerated.
                return claims.Where(c => user.Id == c.UserId && c.ClaimId == 10 && (c.Value == null || bool.Parse(c.Value)));
            }
        }

        public IEnumerable<AuthEnv> GetEnvironments(ClaimsPrincipal currentUser)
        {
            HostLog.Info("GetEnvironments method",null);
            // ToList runs the lazy filter here, so any parse error is thrown from this call.
            IEnumerable<UserClaims> claims = InternalGetEnvironmentsForUser(currentUser).ToList();

            IList<AuthEnv> auth = new List<AuthEnv>();
            foreach (UserClaims claim in claims)
            {
                AuthEnv env = _db.Environments.FindById(claim.EnvId);
                // Claims whose environment id has no row are skipped rather than failing the whole
                // list.
                if (env == null) { continue; }
                auth.Add(env);
            }

            return auth;
        }
    }
}
