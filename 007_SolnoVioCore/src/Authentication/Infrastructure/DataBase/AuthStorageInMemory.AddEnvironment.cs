/*
 * Adds an environment from a JSON string: it validates the input, then, inside a transaction,
 * rejects a duplicate scope, inserts the record, runs UpdateStorage and ReloadEnvironments,
 * commits, and returns the stored record.
 */
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;
using Newtonsoft.Json;
using System;
using WebApi.Shared;

namespace SolnoVio.Core.Authentication.Infrastructure.DataBase
{
    public partial class AuthStorageInMemory : IAuthDataFactory, IConnectionStringSearcher, IStorageProvider
    {
        public AuthEnv AddEnvironment(string envDto)
        {
            if (String.IsNullOrEmpty(envDto)) throw new System.ArgumentNullException("envDto");
            AuthEnv objAuthEnv = JsonConvert.DeserializeObject<AuthEnv>(envDto);
            // Any Id above zero is rejected, so {"Id":5,...} throws, while an omitted, zero or
            // negative Id passes.
            if (objAuthEnv.Id > 0) throw new System.InvalidOperationException("Sorry but you cannot handle the ID of an environment in insert operation!");
            if (String.IsNullOrEmpty(objAuthEnv.Scope)) throw new System.InvalidOperationException("Environment <Scope> cannot be null or empty");
            if (String.IsNullOrEmpty(objAuthEnv.Description)) throw new System.InvalidOperationException("Environment <Description> cannot be null or empty");
            dynamic transaction = _db.BeginTransaction();
            using (transaction)
            {
                // Scope acts as the uniqueness key, checked inside the transaction before
                // inserting.
                AuthEnv objExist = _db.Environments.FindByScope(objAuthEnv.Scope);
                if (objExist != null)
                {
                    string message = string.Format("Environment <{0}> already exist with ID: {1}!", objAuthEnv.Scope, objExist.Id);
                    throw new System.InvalidOperationException(message);
                }
                _db.Environments.Insert(objAuthEnv);
                // Both calls run before Commit, so if either throws, Commit is never reached.
                UpdateStorage();
                ReloadEnvironments();
                transaction.Commit();
            }
            // Returns a fresh lookup by scope rather than the deserialized input object.
            return _db.Environments.FindByScope(objAuthEnv.Scope);
        }
    }
}
