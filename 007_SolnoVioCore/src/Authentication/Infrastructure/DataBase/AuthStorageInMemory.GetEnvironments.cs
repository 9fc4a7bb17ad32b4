/*
 * Answers environment lookups from the in-memory _db table, refreshing it from _storage first when
 * reload is set; a zero id or blank scope returns every row.
 */
using System.Collections.Generic;
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;
using WebApi.Shared;

namespace SolnoVio.Core.Authentication.Infrastructure.DataBase
{
    public partial class AuthStorageInMemory : IAuthDataFactory, IConnectionStringSearcher, IStorageProvider
    {
        public IEnumerable<AuthEnv> GetEnvironments(int id, bool reload = false)
        {
            if (reload) ReloadEnvironments();

            // An id of 0 means no filter, so GetEnvironments(0) lists all rows.
            return 0 == id
                ? _db.Environments.All().ToList<AuthEnv>()
                : _db.Environments.FindAllById(id).ToList<AuthEnv>();
        }

        public IEnumerable<AuthEnv> GetEnvironments(string scope, bool reload = false)
        {
            if (reload) ReloadEnvironments();

            // A null, empty or whitespace scope also means no filter.
            return string.IsNullOrWhiteSpace(scope)
                ? _db.Environments.All().ToList<AuthEnv>()
                : _db.Environments.FindAllByScope(scope).ToList<AuthEnv>();
        }

        private void ReloadEnvironments()
        {
            _storage.LoadEnvironments();

            // Clearing before inserting leaves only the freshly loaded set in the table.
            _db.Environments.DeleteAll();
            _db.Environments.Insert(_storage.Environments);
        }
    }
}
