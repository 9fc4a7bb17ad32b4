/*
 * Mirrors the authentication data held by a BaseAuthStorage in a Simple.Data in-memory database
 * and serves lookups and new ids from it. The constructor loads the storage, seeds the id counters
 * from the loaded rows, then builds the adapter and copies the tables in. Later calls read the
 * dynamic database handle that this setup creates.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;
using Simple.Data;
using WebApi.Shared;

namespace SolnoVio.Core.Authentication.Infrastructure.DataBase
{
    public partial class AuthStorageInMemory : IAuthDataFactory, IConnectionStringSearcher, IStorageProvider
    {
        readonly BaseAuthStorage _storage;
        /// <summary>
        /// Dynamic because Simple.Data resolves tables such as Users or Environments by member name
        /// at run time.
        /// </summary>
        dynamic _db;

        private int _userid;
        private int _claimid;
        private int _ucid;
        private int _envId;

        public string GetFirstConnectionStringAvailable()
        {
            // Returns the connection string of the first production environment whose string is
            // non-empty, or null when there is none.
            var envs = (IEnumerable<AuthEnv>)_db.Environments.All().ToList<AuthEnv>();
            AuthEnv env = envs.FirstOrDefault(e => e.IsProduction && !string.IsNullOrEmpty(e.ConnectionString));
            if (env != null)
            {
                if (HostLog.IsInfoEnabled())
                    HostLog.Info("SWAGGER CS: connection string available");
                return env.ConnectionString;
            }
            if (HostLog.IsWarnEnabled())
                HostLog.Warn("SWAGGER CS: 'NULL'");
            return null;
        }

        /// <summary>
        /// Each table has its own counter, so with a highest loaded user id of 7 the next two user
        /// calls return 8 and 9. An unknown table name returns -1, and Environments throws instead.
        /// </summary>
        int GetNewID(string table)
        {
            int newid = -1;
            switch (table)
            {
                case "Users": Interlocked.Increment(ref _userid); newid = _userid; break;
                case "Claims": Interlocked.Increment(ref _claimid); newid = _claimid; break;
                case "UserClaims": Interlocked.Increment(ref _ucid); newid = _ucid; break;
                case "Environments": throw new InvalidOperationException("The new ID is handled by the IO.Environments!");
            }
            return newid;
        }

        public AuthStorageInMemory(BaseAuthStorage storage)
        {
            if (storage == null) throw new ArgumentNullException("storage");
            _storage = storage;

            if (_storage.LoadData())
                if (HostLog.IsErrorEnabled())
                    HostLog.Error("AuthStorageInMemory errore caricamento dati");

            // Each counter starts at the highest loaded id so the next issued id is one above it;
            // an empty table starts its counter at zero.
            _userid     = _storage.Users.Max(u => (int?)u.Id ) ?? 0;
            _claimid    = _storage.Claims.Max(u => (int?)u.Id) ?? 0;
            _ucid       = _storage.UserClaims.Max(u => (int?)u.Id) ?? 0;
            _envId      = storage.Environments.Max(u => (int?)u.Id) ?? 0;

            InizializeDb();
        }

        void InizializeDb()
        {
            // The key columns and the Users.Id to UserClaims.UserID join are set before the
            // database is opened, so queries can go from a user to its claims.
            var adapter = new InMemoryAdapter();
            adapter.SetKeyColumn("Users", "Id");
            adapter.SetKeyColumn("Claims", "Id");
            adapter.SetKeyColumn("Environments", "Id");
            adapter.SetKeyColumn("UserClaims", "Id");

            adapter.Join.Master("Users", "Id").Detail("UserClaims", "UserID");

            Database.UseMockAdapter(adapter);
            _db = Database.Open();

            // These inserts copy the rows loaded by the storage into the in-memory tables.
            _db.Users.Insert(_storage.Users);
            _db.Claims.Insert(_storage.Claims);
            _db.Environments.Insert(_storage.Environments);
            _db.UserClaims.Insert(_storage.UserClaims);
        }

        public TypeOfStorage GetTypeAdapter()
        {
            // The storage kind comes from the wrapped storage.
            return _storage.GetTypeOfStorage();
        }
    }
}
