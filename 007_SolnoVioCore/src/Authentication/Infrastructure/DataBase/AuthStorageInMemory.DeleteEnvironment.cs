/*
 * Marks an authentication environment as removed, found either by id or by scope, inside a
 * database transaction, and refreshes storage and the loaded environments before committing. Both
 * overloads refuse the environment with id 1. Each returns whether a lookup made after the commit
 * no longer finds the environment.
 */
namespace SolnoVio.Core.Authentication.Infrastructure.DataBase
{
    using System;

    using Microsoft.Owin.Security.OAuth;

    using WebApi.Shared;

    using Environments;
    using Model;

    public partial class AuthStorageInMemory : IAuthDataFactory, IConnectionStringSearcher, IStorageProvider
    {
        public bool DeleteEnvironment(int envId)
        {
            // Id 1 is refused before any transaction is opened.
            if (envId == 1)
                throw new InvalidOperationException("Is not possible to delete Environment with <ID> '1'!");

            using (_db.BeginTransaction())
            {
                AuthEnv env = _db.Environments.FindById(envId);

                // Throwing here leaves the using block without Commit, so nothing from this call
                // is committed.
                if (env == null)
                {
                    var msg = string.Format("Environment with ID: {0} not found!", envId);

                    throw new InvalidOperationException(msg);
                }

                // The record is flagged rather than deleted. UpdateStorage and ReloadEnvironments
                // run before Commit, inside the open transaction.
                env.MarkToRemoved = true;
                _db.Environments.Update(env);

                UpdateStorage();
                ReloadEnvironments();

                _db.Commit();
            }

            // Returns true only when this lookup after the commit returns null.
            return _db.Environments.FindById(envId) == null;
        }

        public bool DeleteEnvironment(string scope)
        {
            if (string.IsNullOrEmpty(scope))
                throw new ArgumentNullException("scope");

            using (_db.BeginTransaction())
            {
                AuthEnv env = _db.Environments.FindByScope(scope);

                if (env == null)
                {
                    var msg = string.Format("Environment with SCOPE: {0} not found!", scope);

                    throw new InvalidOperationException(msg);
                }

                // The id 1 check can only run after the scope lookup, so an unknown scope fails
                // with "not found" first.
                if (env.Id == 1)
                    throw new InvalidOperationException("Is not possible to delete Environment with <ID> '1'!");

                env.MarkToRemoved = true;
                _db.Environments.Update(env);

                UpdateStorage();
                ReloadEnvironments();

                _db.Commit();
            }

            return _db.Environments.FindByScope(scope) == null;
        }

        public bool TestEnvironmentConnection(int envId)
        {
            return _storage.TestEnvironmentConnection(envId);
        }
    }
}
