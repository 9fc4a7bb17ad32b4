using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using Newtonsoft.Json;
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Environments;
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;
using SolraDex.AlyCE.Shared;
using WebApi.Shared;

namespace SolnoVio.Core.Authentication.Infrastructure.DataBase
{
    /// <summary>
    /// Keeps the auth data as JSON files: users.json, claims.json and userclaims.json in the auth
    /// folder, environments.json in the environments folder (the auth folder when none is set).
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
            _environments = new EnvironmentsFile(string.IsNullOrEmpty(dbEnvPath) ? _authPath : ToFullPath(dbEnvPath));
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
    /// The environments file. Saving drops the environments marked as removed and gives each new
    /// environment (id 0) the next free id.
    /// </summary>
    public class EnvironmentsFile
    {
        private const string FileName = "environments.json";
        private readonly string _path;

        public EnvironmentsFile(string folder)
        {
            _path = Path.Combine(folder, FileName);
        }

        public IList<AuthEnv> Load()
        {
            return JsonConvert.DeserializeObject<List<AuthEnv>>(File.ReadAllText(_path)) ?? new List<AuthEnv>();
        }

        public void Save(IEnumerable<AuthEnv> environments)
        {
            var kept = environments.Where(e => !e.MarkToRemoved).ToList();
            var next = kept.Count == 0 ? 1 : Math.Max(1, kept.Max(e => e.Id) + 1);
            foreach (var env in kept.Where(e => e.Id <= 0))
                env.Id = next++;
            Directory.CreateDirectory(Path.GetDirectoryName(_path));
            var temporary = _path + ".tmp";
            File.WriteAllText(temporary, JsonConvert.SerializeObject(kept.OrderBy(e => e.Id), Formatting.Indented));
            if (File.Exists(_path)) File.Delete(_path);
            File.Move(temporary, _path);
        }
    }
}
