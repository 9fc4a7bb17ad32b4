/*
 * Reloads users, user claims, environments and claims from the database into the in-memory
 * storage, each ordered by id, then saves that storage.
 */
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;

namespace SolnoVio.Core.Authentication.Infrastructure.DataBase
{
    public partial class AuthStorageInMemory : IAuthDataFactory, WebApi.Shared.IConnectionStringSearcher, WebApi.Shared.IStorageProvider
    {
        private bool UpdateStorage()
        {
            // Each collection is replaced as a whole, not merged.
            _storage.Users = _db.Users.All().OrderById().ToList<User>();
            _storage.UserClaims = _db.UserClaims.All().OrderById().ToList<UserClaims>();
            _storage.Environments = _db.Environments.All().OrderById().ToList<AuthEnv>();
            _storage.Claims = _db.Claims.All().OrderById().ToList<AuthClaim>();

            // Returns the inverse of SaveData's result.
            return !_storage.SaveData();
        }
    }
}
