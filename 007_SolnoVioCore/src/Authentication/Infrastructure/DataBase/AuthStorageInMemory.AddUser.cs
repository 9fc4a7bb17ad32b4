/*
 * Parses a JSON user payload and stores it, rejecting empty input, a missing name or password
 * hash, and a name or explicit ID already in use. Inside one transaction it checks for duplicates,
 * assigns a fresh ID when none is given, inserts the user, calls UpdateStorage and then commits.
 */
using System;
using SolnoVio.Core.Authentication.Infrastructure;
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;
using SolnoVio.Core.Authentication.Infrastructure.Exceptions;
using SolnoVio.Core.Authentication.Service.Model;
using Newtonsoft.Json;
using WebApi.Shared;
using User = SolnoVio.Core.Authentication.Infrastructure.DataBase.Model.User;

namespace SolnoVio.Core.Authentication.Infrastructure.DataBase
{
    public partial class AuthStorageInMemory : IAuthDataFactory, IConnectionStringSearcher, IStorageProvider
    {
        public User AddUser(string userDto)
        {
            if (string.IsNullOrEmpty(userDto))
                throw new ArgumentNullException(nameof(userDto));

            var user = JsonConvert.DeserializeObject<User>(userDto);

            if (string.IsNullOrEmpty(user.Name))
                throw new InvalidOperationException("User <Name> cannot be null or empty!");

            if (string.IsNullOrEmpty(user.PasswordHash))
                throw new InvalidOperationException("User <PasswordHash> cannot be null or empty!");

            User userDb;

            using (var transaction = _db.BeginTransaction())
            {
                // The name check runs first, so a payload whose name and ID both clash reports the
                // name clash.
                User payloadUser = _db.Users.FindByName(user.Name);

                if (payloadUser != null)
                    throw new InvalidOperationException($"User <{user.Name}> already exist with ID: {payloadUser.Id} ! ");

                // An Id of zero means no ID was supplied, so one is generated from the "Users"
                // key.
                if (user.Id != 0)
                {
                    payloadUser = _db.Users.FindById(user.Id);

                    if (payloadUser != null)
                        throw new InvalidOperationException($"User <{user.Name}> already exist with ID: {payloadUser.Id} ! ");
                }
                else
                    user.Id = GetNewID("Users");

                userDb = _db.Users.Insert(user);

                // This runs before Commit, so if it throws, the transaction is left uncommitted.
                UpdateStorage();

                transaction.Commit();
            }

            return userDb;
        }
    }
}
