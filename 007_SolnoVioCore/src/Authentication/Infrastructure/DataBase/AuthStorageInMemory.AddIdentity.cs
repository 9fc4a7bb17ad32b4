/*
 * Creates a user and links its known claim types inside one transaction: the name must be
 * non-empty and unused, the user gets a new ID from GetNewID, and each claim whose type is found
 * in Claims becomes a UserClaims row. Storage is updated before the commit.
 */
using System;
using System.Security.Claims;
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;
using SolnoVio.Core.Authentication.Model;
using Simple.Data;
using WebApi.Shared;

namespace SolnoVio.Core.Authentication.Infrastructure.DataBase
{
    public partial class AuthStorageInMemory : IAuthDataFactory, IConnectionStringSearcher, IStorageProvider
    {
        /// <summary>
        /// Returns true on success; an empty or already-used name throws instead of returning
        /// false.
        /// </summary>
        public bool AddIdentity(UserIdentity userIdentity)
        {
            var transaction = _db.BeginTransaction();
            using (transaction)
            {
                var user = new User { Name = userIdentity.Name};
                if (string.IsNullOrEmpty(user.Name))
                    throw new InvalidOperationException("User <Name> cannot be null or empty!");
                User dbuser = _db.Users.FindByName(user.Name);
                // A throw here leaves the using block without a commit.
                if (dbuser != null)
                    throw new InvalidOperationException(string.Format("User <{0}> already exist with ID: {1}! ", user.Name, dbuser.Id));
                user.Id = GetNewID("Users");
                _db.Users.Insert(user);

                foreach (Claim userClaim in userIdentity.Claims)
                {
                    // Claims whose type has no Claims row are skipped silently rather than added.
                    AuthClaim claim = _db.Claims.FindByType(userClaim.Type);
                    if (claim == null)
                        continue;
                    _db.UserClaims.Insert(
                        Id: GetNewID("UserClaims"), 
                        UserId: user.Id,
                        EnvId: 0,
                        ClaimId: claim.Id,
                        Value: userClaim.Value);
                }
                UpdateStorage();
                transaction.Commit();
            }
            return true;
        }
    }
}
