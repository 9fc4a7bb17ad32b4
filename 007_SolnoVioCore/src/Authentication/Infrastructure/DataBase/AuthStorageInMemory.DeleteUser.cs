/*
 * Deletes a user by name or by id, together with that user's claims, inside one _db transaction.
 * Each overload looks the user up first, throws KeyNotFoundException when nothing is found, then
 * deletes the user and claims, calls UpdateStorage, commits, and returns the count from the user
 * delete call.
 */
using System.Collections.Generic;
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;

namespace SolnoVio.Core.Authentication.Infrastructure.DataBase
{
    public partial class AuthStorageInMemory : IAuthDataFactory, WebApi.Shared.IConnectionStringSearcher, WebApi.Shared.IStorageProvider
    {
        public int DeleteUser(string username)
        {
            using (var transaction = _db.BeginTransaction())
            {
                // The lookup runs before any delete because claims are keyed by user Id, so the Id
                // must be read while the user record still exists.
                var user = (User)_db.Users.FindByName(username);
                if (user == null)
                {
                    string message = string.Format("User with Name: {0} not found!", username);
                    throw new KeyNotFoundException(message);
                }
                int result = _db.Users.DeleteByName(username);
                _db.UserClaims.DeleteByUserId(user.Id);
                // UpdateStorage runs before Commit; if it throws, leaving the using block disposes
                // the transaction without committing it.
                UpdateStorage();
                transaction.Commit();
                return result;
            }
        }

        public int DeleteUser(int id)
        {
            using (var transaction = _db.BeginTransaction())
            {
                var user = (User)_db.Users.FindById(id);
                if (user == null)
                {
                    string message = string.Format("User with ID: {0} not found!", id);
                    throw new KeyNotFoundException(message);
                }
                int result = _db.Users.DeleteById(id);
                // Here user.Id equals id, since the user was found by that id.
                _db.UserClaims.DeleteByUserId(user.Id);
                UpdateStorage();
                transaction.Commit();
                return result;
            }
        }
    }
}
