using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using Newtonsoft.Json;
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Environments;
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;
using SolraDex.AlyCE.IO.Environments;
using SolraDex.AlyCE.Shared;
using WebApi.Shared;

namespace SolnoVio.Core.Authentication.Infrastructure.DataBase
{
    /// <summary>
    /// Keeps the auth data as JSON files: users.json, claims.json and userclaims.json in the auth
    /// folder. The environments are those of the IO.Environments repository (environments.ini in the
    /// environments folder, the application folder when none is set), the one the configurator
    /// edits; environment 1, the host's own administration scope, is kept by the host.
    /// Relative folders are taken from the application folder.
    /// </summary>
    public class FileAuthStorage : BaseAuthStorage
    {
        private const string UsersFile = "users.json";
        private const string ClaimsFile = "claims.json";
        private const string UserClaimsFile = "userclaims.json";

        private readonly object _lock = new object();
        private readonly string _authPath;
        private readonly EnvironmentsFile _environments;

        public FileAuthStorage(string dbAuthPath, string dbEnvPath)
        {
            _authPath = ToFullPath(dbAuthPath);
            _environments = new EnvironmentsFile(string.IsNullOrEmpty(dbEnvPath) ? null : ToFullPath(dbEnvPath));
        }

        private static string ToFullPath(string path)
        {
            // The settings write folders Windows-style ("Authentication\master\").
            var normalized = (path ?? string.Empty).Replace('\\', Path.DirectorySeparatorChar).Replace('/', Path.DirectorySeparatorChar);
            return Path.IsPathRooted(normalized) ? normalized : Path.Combine(PathHelper.RootDir, normalized);
        }

        private static IList<T> Read<T>(string file)
        {
            return JsonConvert.DeserializeObject<List<T>>(File.ReadAllText(file)) ?? new List<T>();
        }

        private static void Write<T>(string file, IEnumerable<T> rows)
        {
            var temporary = file + ".tmp";
            File.WriteAllText(temporary, JsonConvert.SerializeObject(rows, Formatting.Indented));
            if (File.Exists(file)) File.Delete(file);
            File.Move(temporary, file);
        }

        /// <summary>True when the load failed (a file could not be read), as AuthStorageInMemory reads it.</summary>
        public override bool LoadData()
        {
            lock (_lock)
            {
                try
                {
                    Users = Read<User>(Path.Combine(_authPath, UsersFile));
                    Claims = Read<AuthClaim>(Path.Combine(_authPath, ClaimsFile));
                    UserClaims = Read<UserClaims>(Path.Combine(_authPath, UserClaimsFile));
                }
                catch (Exception ex)
                {
                    if (HostLog.IsErrorEnabled()) HostLog.Error(string.Format("FileAuthStorage: cannot read the auth data in '{0}'", _authPath), ex);
                    return true;
                }
                return !LoadEnvironments();
            }
        }

        /// <summary>True when every file was written.</summary>
        public override bool SaveData()
        {
            lock (_lock)
            {
                try
                {
                    Directory.CreateDirectory(_authPath);
                    Write(Path.Combine(_authPath, UsersFile), Users);
                    Write(Path.Combine(_authPath, ClaimsFile), Claims);
                    Write(Path.Combine(_authPath, UserClaimsFile), UserClaims);
                    _environments.Save(Environments);
                    return true;
                }
                catch (Exception ex)
                {
                    if (HostLog.IsErrorEnabled()) HostLog.Error(string.Format("FileAuthStorage: cannot write the auth data in '{0}'", _authPath), ex);
                    return false;
                }
            }
        }

        /// <summary>
        /// The environments of the storage that the service configuration (SolnoVio.ini) names, as
        /// the configurator reads them; null when they can't be read.
        /// </summary>
        public static IList<AuthEnv> TryLoadEnvironmentsFromIniFile()
        {
            try
            {
                CServerConfig.Load();
                return new FileAuthStorage(CServerConfig.Config.DbAuthPath, CServerConfig.Config.DbEnvPath)._environments.Load();
            }
            catch (Exception ex)
            {
                if (HostLog.IsWarnEnabled()) HostLog.Warn("FileAuthStorage: cannot read the environments of the configuration", ex);
                return null;
            }
        }

        public override bool LoadEnvironments()
        {
            lock (_lock)
            {
                try
                {
                    Environments = _environments.Load();
                    return true;
                }
                catch (Exception ex)
                {
                    if (HostLog.IsErrorEnabled()) HostLog.Error("FileAuthStorage: cannot read the environments", ex);
                    return false;
                }
            }
        }

        /// <summary>
        /// Opens the environment's SQL Server database; false when the environment is unknown, has no
        /// connection string or the server refuses the connection.
        /// </summary>
        public override bool TestEnvironmentConnection(int envId)
        {
            var env = Environments.FirstOrDefault(e => e.Id == envId);
            if (env == null || string.IsNullOrEmpty(env.ConnectionString)) return false;
            try
            {
                using (var connection = new SqlConnection(env.ConnectionString))
                {
                    connection.Open();
                    return true;
                }
            }
            catch (SqlException ex)
            {
                if (HostLog.IsWarnEnabled()) HostLog.Warn(string.Format("FileAuthStorage: connection test of environment {0} failed", envId), ex);
                return false;
            }
        }

        public override TypeOfStorage GetTypeOfStorage()
        {
            return TypeOfStorage.File;
        }
    }
}

namespace SolnoVio.Core.Authentication.Infrastructure.DataBase.Environments
{
    /// <summary>
    /// The host's environments: environment 1 (the administration scope, for internal use) and the
    /// environments of the IO.Environments repository, whose new ids start at 2. Saving publishes
    /// the environments that changed since the last load and removes those marked as removed, so
    /// that what the configurator changed in the repository meanwhile stays.
    /// </summary>
    public class EnvironmentsFile
    {
        private const int AdminEnvironmentId = 1;
        private readonly IEnvironmentRepository _repository;

        /// <summary>
        /// The environments as last loaded or published, by id: what a save compares with, and the
        /// host's own fields (istest, timestamp, ...) that the repository does not hold.
        /// </summary>
        private Dictionary<int, string> _known = new Dictionary<int, string>();

        /// <param name="folder">The folder of environments.ini; null: the repository's own (the application folder).</param>
        public EnvironmentsFile(string folder)
        {
            _repository = new EnvironmentFactory().CreateRepository(folder == null ? null : Path.Combine(folder, EnvironmentFactory.EnvironmentsFileName));
        }

        private static AuthEnv AdminEnvironment()
        {
            return new AuthEnv { Id = AdminEnvironmentId, Scope = "webapi_admin", Description = "Amministrazione WebApi" };
        }

        private static string DatabaseName(string connectionString)
        {
            try
            {
                return new SqlConnectionStringBuilder(connectionString).InitialCatalog;
            }
            catch (ArgumentException)
            {
                return string.Empty;
            }
        }

        public IList<AuthEnv> Load()
        {
            var environments = new List<AuthEnv> { AdminEnvironment() };
            foreach (var e in _repository.ReadAll(false).OfType<IEnvironmentModel>())
            {
                string known;
                var env = _known.TryGetValue(e.Id, out known) ? JsonConvert.DeserializeObject<AuthEnv>(known) : new AuthEnv();
                env.Id = e.Id;
                env.Scope = e.Scope;
                env.Description = e.Description;
                env.ConnectionString = e.ConnectionString;
                env.DatabaseName = DatabaseName(e.ConnectionString);
                env.IsProduction = e.IsProduction;
                environments.Add(env);
            }
            _known = environments.ToDictionary(e => e.Id, e => e.ToJson());
            return environments;
        }

        public void Save(IEnumerable<AuthEnv> environments)
        {
            foreach (var env in environments.Where(e => e.Id != AdminEnvironmentId))
            {
                if (env.MarkToRemoved)
                {
                    _repository.Delete(env.Id);
                    continue;
                }
                string known;
                var loaded = _known.TryGetValue(env.Id, out known);
                if (loaded && known == env.ToJson())
                    continue;
                var model = new EnvironmentModel
                {
                    Id = loaded ? env.Id : 0,
                    Scope = env.Scope,
                    Description = env.Description,
                    IsProduction = env.IsProduction,
                    ConnectionString = env.ConnectionString ?? string.Empty
                };
                if (!_repository.Publish(model))
                    throw new InvalidOperationException(string.Format("Environment '{0}' not saved", env.Scope));
                _known[model.Id] = env.ToJson();
            }
        }
    }
}
