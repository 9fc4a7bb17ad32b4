/*
 * Deletes claims by ID or by type, and lists the users whose identity for a given scope carries
 * the "webapi:application_user" claim with a value from a given list of names. Each delete opens a
 * transaction on _db, throws KeyNotFoundException when nothing matches, and calls UpdateStorage
 * before Commit.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;
using WebApi.Shared;
namespace SolnoVio.Core.Authentication.Infrastructure.DataBase
{    
    
    public partial class AuthStorageInMemory : IAuthDataFactory, IConnectionStringSearcher,IStorageProvider
    {
        /// <summary>
        ///     Elimina il claim con l'ID specificato.
        /// </summary>
        /// <returns>Il numero di elementi eliminati.</returns>
        public int DeleteClaim(int claimId)
        {

            var tn = _db.BeginTransaction();
            // If the lookup throws, Commit is never reached and the transaction is only disposed.
            using (tn)
            {
                AuthEnv claim = _db.Claims.FindById(claimId);

                if (claim == null)
                    throw new KeyNotFoundException(string.Format("Claim with ID: {0} not found ! ", claimId));

                // The returned count comes straight from DeleteById, since a missing claim has
                // already thrown.
                int value = _db.Claims.DeleteById(claimId);

                UpdateStorage();
                tn.Commit();
                return value;
            }            
        }

        public int DeleteClaim(string type)
        {

            var tn = _db.BeginTransaction();
            using (tn)
            {
                AuthEnv claim = _db.Claims.FindByType(type);

                if (claim == null)
                    throw new KeyNotFoundException(string.Format("Claim with Type: {0} not found ! ", type));

                int value = _db.Claims.DeleteByType(type);

                UpdateStorage();
                tn.Commit();
                return value;
            }
        }


    IList<string> IStorageProvider.GetWebApiUsers(string[] alyanteUsers, string scope)
        {
            // Scope is checked before the empty-list shortcut, so a null scope throws even when no
            // names are passed.
            if (string.IsNullOrEmpty(scope))
                throw new ArgumentNullException("scope");

            IList<string> users = new List<string>();
            if (alyanteUsers == null || !alyanteUsers.Any())
                return users;

            //Verrà estratto solo il claim che ha type "webapi:application_user"
            var userClaim = GetClaims("webapi:application_user").SingleOrDefault();

            if (userClaim == null)
            {
                var msgEx = string.Format("Expected not null claim with type '{0}'", "webapi:application_user");
                throw new InvalidOperationException(msgEx);
            }


            var allUsers = GetUsers(0);
            foreach (var user in allUsers)
            {
                var identity = GetClientID(user.Name, scope);
                // Users with no identity for this scope are skipped.
                if (identity == null)
                    continue;

                var identityClaims = identity.Claims;
                //gli utenti non di tipo webapi non hanno claims
                if (identityClaims == null || !identityClaims.Any())
                    continue;

                 //cerca il claim dell'utente corrente
                var canAccess = identityClaims.SingleOrDefault(x => string.Equals(x.Type, userClaim.Type, StringComparison.InvariantCultureIgnoreCase) && alyanteUsers.Any(y => string.Equals(y, x.Value,StringComparison.InvariantCultureIgnoreCase)));
                if (canAccess == null)
                    continue;

                // Names keep the order in which GetUsers returned them.
                users.Add(user.Name);
            }

            return users;
        }
    }
}
