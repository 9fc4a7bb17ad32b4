using System;
using System.Collections.Generic;
using System.Dynamic;
using System.Linq;
using System.Security.Claims;
using SolnoVio.Core.Authentication.Model;
using WebApi.Shared;
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;

namespace SolnoVio.Core.Authentication.Infrastructure.DataBase
{
    public partial class AuthStorageInMemory : IAuthDataFactory, IConnectionStringSearcher, IStorageProvider
    {
        /// <summary>
        ///     Restistuisce le identità (username, clientId) lette dal database
        /// </summary>
        /// <returns></returns>
        public IEnumerable<UserIdentity> GetIdentities()
        {
            var l = new List<UserIdentity>();
            var lUser = _db.Users.All().ToList<User>();

            foreach (User user in lUser)
            {
                if (user == null)
                    continue;

                var i = new UserIdentity
                {
                    Name = user.Name
                };

                // Prende i claim di questo utente per l'ambiente associato
                var userClaims = _db.UserClaims.FindAllByUserIdAndEnvId(user.Id, 0);
                
                foreach (UserClaims uc in userClaims)
                {
                    // Prende i dettagli sul tipo di claim...
                    AuthClaim claim = _db.Claims.FindById(uc.ClaimId);
                    // ...e li associa alla identità
                    Claim c = new Claim(claim.Type, string.IsNullOrEmpty(uc.Value) ? claim.Value : uc.Value);
                    i.Claims.Add(c);
                }

                l.Add(i);
            }

            return l;
        }

        /// <summary>
        ///     Cerca nel database l'utente specificato e ne restituisce i claim
        /// </summary>
        /// <param name="credential">Username</param>
        /// <returns>User identity da utilizzare come blocco potenzialmente Autentication da WebAPI</returns>
        public UserIdentity GetIdentity(Credentials credential)
        {
            User user = _db.Users.FindByNameAndPasswordHash(credential.UserName.ToLower(), credential.Password);
            return InternalGetUserIdentity(user);
        }

        /// <summary>
        ///     Cerca nel database l'utente specificato e ne restituisce i claim
        /// </summary>
        /// <param name="credential">Username</param>
        /// <param name="scope">Ambiente da cui estrarre i claims di quest'utente</param>
        /// <returns>User identity da utilizzare come blocco potenzialmente Autentication da WebAPI</returns>
        public UserIdentity GetIdentity(Credentials credential, string scope)
        {
            User user = _db.Users.FindByNameAndPasswordHash(credential.UserName.ToLower(), credential.Password);
            return InternalGetUserIdentity(user, scope);
        }

        /// <summary>
        ///     Ottiene le USerIdentities per un clientID
        /// </summary>
        /// <param name="clientId">nome del client</param>
        /// <returns>User identity da utilizzare come blocco potenzialmente Autentication da WebAPI</returns>
        public UserIdentity GetClientID(string clientId)
        {
            User user = _db.Users.FindByName(clientId.ToLower());
            return InternalGetUserIdentity(user);
        }

        /// <summary>
        ///     Ottiene le USerIdentities per un clientID
        /// </summary>
        /// <param name="clientId">nome del client</param>
        /// <param name="scope">Scope/ambiente di esecuzione richiesto</param>
        /// <returns>User identity da utilizzare come blocco potenzialmente Autentication da WebAPI</returns>
        public UserIdentity GetClientID(string clientId, string scope)
        {
            User user = _db.Users.FindByName(clientId.ToLower());
            return InternalGetUserIdentity(user, scope);
        }
    }
}
