/*
 * Seeds and queries an in-memory authentication store holding three demo users, eight claim
 * definitions, three module environments and the rows that link users to claim values. The four
 * lists stay null until a query finds its list null and calls initDatabase, which builds all four
 * in one pass, so the lookups need no setup call beforehand. Lookups by id, or by username and
 * password, return the first matching user or null. GetUsers pages the user list with Skip and
 * Take, and Authorization joins a user's claim rows through the users to the environments. The
 * data lives only in these fields, for as long as the instance exists.
 */
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;
using System;
using System.Collections.Generic;
using System.Linq;
using WebApi.Shared;

namespace SolnoVio.Core.Authentication.Infrastructure.DataBase
{
    /// <summary>
    /// An in memory storage
    /// </summary>
    public partial class AuthStorageInMemory : IAuthDataFactory, IConnectionStringSearcher, IStorageProvider
    {
        /// <summary>
        /// Demo users, filled by initDatabase; a null value here is what the lazy checks in the
        /// queries test for.
        /// </summary>
        IList<SolnoVio.Core.Authentication.Infrastructure.DataBase.Model.User> _users;
        /// <summary>
        /// Claim definitions. A row in _userClaims refers to one by ClaimId, and in the seed that
        /// id matches the definition's position in this list (0 to 7). Only the last definition
        /// sets Id explicitly.
        /// </summary>
        IList<SolnoVio.Core.Authentication.Infrastructure.DataBase.Model.AuthClaim> _claims;
        /// <summary>
        /// Module environments, each with an Id and a FunctionTime; Authorization reaches them
        /// through the EnvId of a user's claim rows.
        /// </summary>
        IList<SolnoVio.Core.Authentication.Infrastructure.DataBase.Model.AuthEnv> _environments;
        /// <summary>
        /// Join rows linking a user (UserId) to a claim (ClaimId) with a string Value. A user may
        /// hold several rows for the same claim, as user 1 does for claim 7 with both write and
        /// read; user 3 holds none.
        /// </summary>
        IList<SolnoVio.Core.Authentication.Infrastructure.DataBase.Model.UserClaims> _userClaims;

        /// <summary>
        /// Init the database
        /// </summary>
        private void initDatabase()
        {
            // Builds all four lists anew each time it runs, so a second call would discard any
            // change made to the previous lists. Users get ids 1 to 3 in list order, which is also
            // the order GetUsers pages through. Claim values are stored as strings whatever the
            // claim's ValueType. For example, the Logins claim (ClaimId 2) holds "23" for user 1
            // and "32" for user 2.
            this._users = new List<SolnoVio.Core.Authentication.Infrastructure.DataBase.Model.User>();
            // 1
            this._users.Add(new User()
                {
                    Address = "Via Esempio 1",
                    Email = "user@company.example",
                    City = "Sampletown",
                    Company = "Example Srl",
                    Country = "Italy",
                    Logins = 10,
                    Password = "password",
                    State = "Example Region",
                    Zip = "00000",
                    UserId = 1,
                    Year = "2010",
                    Username = "demowebapi",
                    Verified = true
                }
            );
            // 2
            this._users.Add(new User()
            {
                Address = "Via Esempio 1",
                Email = "user@company.example",
                City = "Sampletown",
                Company = "Example Srl",
                Country = "Italy",
                Logins = 10,
                Password = "password2",
                State = "Example Region",
                Zip = "00000",
                UserId = 2,
                Year = "2010",
                Username = "demowebapi2",
                Verified = true
            }
            );
            // 3
            this._users.Add(new User()
            {
                Address = "Via Esempio 1",
                Email = "user@company.example",
                City = "Sampletown",
                Company = "Example Srl",
                Country = "Italy",
                Logins = 10,
                Password = "password3",
                State = "Example Region",
                Zip = "00000",
                UserId = 3,
                Year = "2010",
                Username = "demowebapi3",
                Verified = true
            }
            );
            // Init claims
            this._claims = new List<AuthClaim>();

            // 0
            this._claims.Add(new AuthClaim()
                {
                    Mandatory = true,
                    Type = "Name",
                    ValueType = ClaimValueType.MultiString
                }
            );
            // 1
            this._claims.Add(new AuthClaim()
            {                
                Type = "Surname",
                ValueType = ClaimValueType.String
            }
            );
            // 2
            this._claims.Add(new AuthClaim()
            {
                Type = "Logins",
                ValueType = ClaimValueType.Integer                
            }
            );
            // 3
            this._claims.Add(new AuthClaim()
            {
                Type = "PasswordExpire",
                ValueType = ClaimValueType.DateTime            
            }
            );
            // 4
            this._claims.Add(new AuthClaim()
            {
                Type = "Decimals",
                ValueType = ClaimValueType.DotNumber
            }
            );
            // 5
            this._claims.Add(new AuthClaim()
            {
                Type = "Money",
                ValueType = ClaimValueType.MoneyNumber
            }
            );
            // 6
            this._claims.Add(new AuthClaim()
            {
                Type = "Enabled",
                ValueType = ClaimValueType.Bool
            }
            );
            // 7
            this._claims.Add(new AuthClaim()
            {
                Type = "Role",
                ValueType = ClaimValueType.MultiString,
                Mandatory = true,
                Id = 7
            }
            );
            // Init environments
            this._environments = new List<AuthEnv>();

            // 1
            this._environments.Add(new AuthEnv()
            {
                Id = 1,
                Module = "AlyNet.TimeBook",
                FunctionTime = 500,                
            }
            );
            // 2
            this._environments.Add(new AuthEnv()
            {
                Id = 2,
                Module = "AlyNet",
                FunctionTime = 250
            }
            );
            // 3
            this._environments.Add(new AuthEnv()
            {
                Id = 3,
                Module = "AlyNet.ExpenseAccounts",
                FunctionTime = 750
            }
            );

            // Init relation: Permessi per l'utente 1
            this._userClaims = new List<UserClaims>();

            // 0
            this._userClaims.Add(new UserClaims()
                {                    
                    ClaimId = 0,
                    UserId = 1,
                    Value = "Alpha Person,Beta Person"
                }
            );
            // 1
            this._userClaims.Add(new UserClaims()
                {
                    ClaimId = 1,
                    UserId = 1,
                    Value = "Sample"
                }
            );
            // 2
            this._userClaims.Add(new UserClaims()
                {
                    ClaimId = 2,
                    UserId = 1,
                    Value = "23"
                }
            );
            // 3
            this._userClaims.Add(new UserClaims()
                {
                    ClaimId = 3,
                    UserId = 1,
                    Value = "2014-01-01"
                }
            );
            // 4
            this._userClaims.Add(new UserClaims()
                {
                    ClaimId = 4,
                    UserId = 1,
                    Value = "1,50"
                }
            );
            // 5
            this._userClaims.Add(new UserClaims()
                {
                    ClaimId = 5,
                    UserId = 1,
                    Value = "123,0000,\u20AC"
                }
            );
            // 6
            this._userClaims.Add(new UserClaims()
                {
                    ClaimId = 6,
                    UserId = 1,
                    Value = "true"
                }
            );
            // 7
            this._userClaims.Add(new UserClaims()
                {
                    ClaimId = 7,
                    UserId = 1,
                    Value = "write"
                }
            );
            // Permessi per l'utente 2
            // 8
            this._userClaims.Add(new UserClaims()
                {                    
                    ClaimId = 0,
                    UserId = 2,
                    Value = "Jalvotro Person,Delta Person"
                }
            );
            // 9
            this._userClaims.Add(new UserClaims()
                {
                    ClaimId = 1,
                    UserId = 2,
                    Value = "Example"
                }
            );
            // 10
            this._userClaims.Add(new UserClaims()
                {
                    ClaimId = 2,
                    UserId = 2,
                    Value = "32"
                }
            );
            // 11
            this._userClaims.Add(new UserClaims()
                {
                    ClaimId = 3,
                    UserId = 2,
                    Value = "2015-03-01"
                }
            );
            // 12
            this._userClaims.Add(new UserClaims()
                {
                    ClaimId = 4,
                    UserId = 2,
                    Value = "22,1,2"
                }
            );
            // 13
            this._userClaims.Add(new UserClaims()
                {
                    ClaimId = 5,
                    UserId = 2,
                    Value = "233,13129,$"
                }
            );
            // 14
            this._userClaims.Add(new UserClaims()
                {
                    ClaimId = 6,
                    UserId = 2,
                    Value = "true"
                }
            );
            // 15
            this._userClaims.Add(new UserClaims()
                {
                    ClaimId = 7,
                    UserId = 2,
                    Value = "read"
                }
            );

            // 16
            this._userClaims.Add(new UserClaims()
                {
                    ClaimId = 7,
                    UserId = 1,
                    Value = "read"
                }
            );
        }

        /// <summary>
        /// Restituisce gli utenti
        /// </summary>
        /// <param name="offset"></param>
        /// <param name="limit"></param>
        /// <returns></returns>
        public IEnumerable<Model.User> GetUsers(int offset, int limit)
        {
            // Only _users is tested here, but initDatabase fills every list, so later queries of
            // any kind see the same seeded state.
            if (this._users == null)
            {
                this.initDatabase();
            }

            // The query is deferred: Skip and Take run only when the caller enumerates, against
            // the list as it is at that moment. With the three seed users, offset 1 and limit 1
            // yield only demowebapi2. An offset of 3 or more, or a limit of 0 or less, yields
            // nothing, and a negative offset counts as 0.
            var result = (
                   from user  
                   in _users
                   select user
                ).Skip(offset).Take(limit);

            return result;
        }
       
        /// <summary>
        /// Restituisce i claims
        /// </summary>
        /// <returns></returns>
        public IEnumerable<AuthClaim> GetClaims()
        {
            if (this._claims == null)
            {
                this.initDatabase();
            }

            // Hands back the stored list object itself rather than a copy, in insertion order, so
            // each claim's position lines up with the ClaimId used in _userClaims.
            return this._claims;            
        }

        /// <summary>
        /// Restituisce un utente
        /// </summary>
        /// <param name="userId"></param>
        /// <returns></returns>
        public SolnoVio.Core.Authentication.Infrastructure.DataBase.Model.User Get(int userId)
        {
            if (this._users == null)
            {
                this.initDatabase();
            }

            // Scans in list order and takes the first user whose UserId matches. With the seed
            // data, Get(2) returns demowebapi2 and Get(4) returns null, so callers must handle a
            // null result.
            var result = (
                   from user
                   in this._users
                   where (user.UserId == userId)
                   select user
                ).FirstOrDefault();

            return result;
        }

        #region Other

        /// <summary>
        /// Autentica un utente
        /// </summary>
        /// <param name="username"></param>
        /// <param name="password"></param>
        /// <returns></returns>
        public SolnoVio.Core.Authentication.Infrastructure.DataBase.Model.User Authenticate(string username, string password)
        {
            if (this._users == null)
            {
                this.initDatabase();
            }

            // Both fields must match with string ==, which is ordinal and case-sensitive. So
            // "DemoWebApi" with "password" finds no user, while "demowebapi" with "password"
            // returns user 1. A null argument matches no seed user, and no match gives null rather
            // than an exception.
            var result = (
                   from user
                   in this._users
                   where (user.Username == username) && (user.Password == password)
                   select user
                ).FirstOrDefault();

            return result;
            
        }

        /// <summary>
        /// Autrentica un'utente tramite il token jwt
        /// </summary>
        /// <param name="token"></param>
        /// <returns></returns>
        public Model.User Authenticate(string token)
        {
            return null;
        }

        /// <summary>
        /// Restituisce informazioni sui permessi /limitazioni
        /// </summary>
        /// <param name="username"></param>
        /// <returns></returns>
        public IEnumerable<AuthEnv> Authorization(string username)
        {
            // initDatabase fills _users and _userClaims in the same call that fills _environments,
            // so once it has run the joins below have all three lists.
            if (this._environments == null)
            {
                this.initDatabase();
            }

            // Each claim row of the user gives the environment that the row names (EnvId). The seed
            // rows name none, so every seed user, like an unknown username, gets an empty list.
            var result =
                    (from auth
                    in this._userClaims
                    join user
                    in this._users on auth.UserId equals user.UserId
                    join env
                    in this._environments on auth.EnvId equals env.Id
                    where (user.Username == username)
                    select env).ToList();

            // ToList runs the joins now, so the caller gets a fixed list. Both joins are inner: a
            // claim row whose user or environment is missing drops out. An environment named by
            // several of the user's rows appears once per row.
            return result;
            
        }

        #endregion
    }
}
