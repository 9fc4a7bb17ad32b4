/*
 * Edits one environment record: its scope, description, production flag and SQL Server connection
 * string. The model is built from a DTO, from an IEnvironmentModel, or empty. Each constructor
 * snapshots the starting values into a memento, and UndoChanges restores them through the public
 * setters. Server, Database, Username and Password are not stored: each is parsed from the
 * connection string when read and, when written, rebuilds the whole string in the template layout.
 * Scope changes are checked by the validator only when one was supplied, which only the two
 * validator constructors do.
 */
using System;
using System.Data.SqlClient;
using System.Text;
using System.Text.RegularExpressions;
using FenriVia.Configurator.Models.Base;
using FenriVia.Configurator.Repositories.DTOs;
using SolraDex.AlyCE.IO.Environments;

namespace FenriVia.Configurator.Models
{
    public class AuthEnvModel : BaseAuthModelWithID
    {
        /// <summary>
        /// Four capture groups, in order: server, database, user, password. Matching ignores case
        /// and is not anchored. Example: "Data Source=srv;Initial Catalog=db;Persist Security
        /// Info=False;User ID=u;Password=p;MultipleActiveResultSets=True" gives srv, db, u and p.
        /// SetConnectionString writes exactly this layout, so the values it writes are read back
        /// through the same groups.
        /// </summary>
        public const string ConnectionStringTemplate = @"Data Source=(.*);Initial Catalog=(.*);Persist Security Info=False;User ID=(.*);Password=(.*);MultipleActiveResultSets=True";

        /// <summary>
        /// Null when the model is built from a DTO or with the parameterless constructor. In that
        /// case Scope accepts any value without a check.
        /// </summary>
        private readonly ICanValidateModel _validator;
        /// <summary>
        /// Holds the single snapshot taken by SaveState, which UndoChanges reads.
        /// </summary>
        private AuthEnvProspectMemory _prospectMemory;

        private string _scope;
        private string _description;
        private bool _isProduction;
        private string _connectionString;

        /// <summary>
        /// New environments start as production. The snapshot taken here is the state that
        /// UndoChanges returns to.
        /// </summary>
        public AuthEnvModel()
        {
            _isProduction = true;
            SaveState();
        }

        public AuthEnvModel(IAuthEnvDTO dto)
            : base(dto)
        {
            if (dto == null)
            {
                throw new ArgumentNullException("dto");
            }
            _scope = dto.scope;
            _description = dto.description;
            _isProduction = dto.isproduction;
            _connectionString = dto.connectionstring;
            SaveState();
        }

        /// <summary>
        /// Sets the inherited _id field directly instead of going through the Id property.
        /// </summary>
        public AuthEnvModel(IEnvironmentModel model, ICanValidateModel validator)
        {
            if (model == null)
            {
                throw new ArgumentNullException("model");
            }
            if (validator == null)
            {
                throw new ArgumentNullException("validator");
            }
            _validator = validator;
            _id = model.Id;
            _scope = model.Scope;
            _description = model.Description;
            _isProduction = model.IsProduction;
            _connectionString = model.ConnectionString;
            SaveState();
        }

        public AuthEnvModel(ICanValidateModel validator)
        {
            if (validator == null)
            {
                throw new ArgumentNullException("validator");
            }
            _validator = validator;
            _isProduction = true;
            SaveState();
        }

        /// <summary>
        /// Called only from the constructors, so undo returns to the values held at construction
        /// and not to any later point.
        /// </summary>
        private void SaveState()
        {
            var backup = new AuthEnvMemento(this);
            _prospectMemory = new AuthEnvProspectMemory {Memento = backup};
        }

        public string Scope
        {
            get { return _scope; }
            set
            {
                // The equality check runs before validation. Reassigning the current scope skips
                // the validator and raises nothing.
                if (Equals(_scope, value))
                {
                    return;
                }
                if (_validator != null)
                {
                    // When the scope is rejected, the field is cleared to null and the change is
                    // raised before the throw. The model is then left with no scope, not the old
                    // one. The message says that the identifier is already linked to an
                    // environment.
                    if (!_validator.IsValidScope(Id, value))
                    {
                        _scope = null;
                        OnPropertyChanged("Scope", true);
                        throw new Exception(string.Format("L'identificativo '{0}' è già stato associato ad un ambiente", value));
                    }
                }
                _scope = value;
                OnPropertyChanged("Scope", true);
            }
        }

        public string Description
        {
            get { return _description; }
            set
            {
                if (Equals(_description, value))
                {
                    return;
                }
                _description = value;
                OnPropertyChanged("Description", true);
            }
        }

        public bool IsProduction
        {
            get { return _isProduction; }
            set
            {
                if (Equals(_isProduction, value))
                {
                    return;
                }
                _isProduction = value;
                OnPropertyChanged("IsProduction", true);
            }
        }

        public string ConnectionString
        {
            get { return _connectionString; }
            set
            {
                if (Equals(_connectionString, value))
                {
                    return;
                }
                // Server, Database, Username and Password all read from this field, so one
                // assignment here changes all four.
                _connectionString = value;
                OnPropertyChanged("ConnectionString", true);
            }
        }

        public string Server
        {
            get
            {
                if (string.IsNullOrEmpty(ConnectionString))
                {
                    return null;
                }
                // An empty connection string gives null. A string that does not fit the template
                // is read by its keys, or gives the text "Matching error" when it cannot be.
                var match = Regex.Match(_connectionString, ConnectionStringTemplate, RegexOptions.IgnoreCase);
                if (!match.Success)
                {
                    return ReadByKeys()?.DataSource ?? "Matching error";
                }
                return match.Groups[1].Value;
            }
            set
            {
                // Compares with the parsed value. The other three parts are read back from the
                // current string, by their keys when it does not fit the template. When the string
                // is empty, the others are null and end up empty, as in "Data Source=x;Initial
                // Catalog=;...".
                if (Equals(Server, value))
                {
                    return;
                }
                // The write goes through the ConnectionString property, so that property's
                // notification is raised first and Server's second.
                SetConnectionString(value, Database, Username, Password);
                OnPropertyChanged("Server", true);
            }
        }

        public string Database
        {
            get
            {
                if (string.IsNullOrEmpty(ConnectionString))
                {
                    return null;
                }
                var match = Regex.Match(_connectionString, ConnectionStringTemplate, RegexOptions.IgnoreCase);
                if (!match.Success)
                {
                    return ReadByKeys()?.InitialCatalog ?? "Matching error";
                }
                return match.Groups[2].Value;
            }
            set
            {
                if (Equals(Database, value))
                {
                    return;
                }
                // Works like the Server setter. The other three values come from the current
                // string, and the ConnectionString notification comes before Database's.
                SetConnectionString(Server, value, Username, Password);
                OnPropertyChanged("Database", true);
            }
        }

        public string Username
        {
            get
            {
                if (string.IsNullOrEmpty(ConnectionString))
                {
                    return null;
                }
                var match = Regex.Match(_connectionString, ConnectionStringTemplate, RegexOptions.IgnoreCase);
                if (!match.Success)
                {
                    return ReadByKeys()?.UserID ?? "Matching error";
                }
                return match.Groups[3].Value;
            }
            set
            {
                if (Equals(Username, value))
                {
                    return;
                }
                SetConnectionString(Server, Database, value, Password);
                OnPropertyChanged("Username", true);
            }
        }

        public string Password
        {
            get
            {
                if (string.IsNullOrEmpty(ConnectionString))
                {
                    return null;
                }
                var match = Regex.Match(_connectionString, ConnectionStringTemplate, RegexOptions.IgnoreCase);
                if (!match.Success)
                {
                    return ReadByKeys()?.Password ?? "Matching error";
                }
                return match.Groups[4].Value;
            }
            set
            {
                if (Equals(Password, value))
                {
                    return;
                }
                SetConnectionString(Server, Database, Username, value);
                OnPropertyChanged("Password", true);
            }
        }

        /// <summary>
        /// A connection string in another layout or key order, read by its keys, e.g. "Server=srv;
        /// Database=db;User ID=u;Password=p"; null when it cannot be read.
        /// </summary>
        private SqlConnectionStringBuilder ReadByKeys()
        {
            try
            {
                // Keyword synonyms such as Server for Data Source, Database for Initial Catalog
                // and UID for User ID map to the same builder properties. An unknown keyword or
                // bad syntax raises ArgumentException.
                return new SqlConnectionStringBuilder(_connectionString);
            }
            catch (ArgumentException)
            {
                return null;
            }
        }

        /// <summary>
        /// Genera la stringa di connessione al database in base ai parametri
        /// </summary>
        /// <param name="server"></param>
        /// <param name="database"></param>
        /// <param name="username"></param>
        /// <param name="password"></param>
        private void SetConnectionString(string server, string database, string username, string password)
        {
            // Persist Security Info and MultipleActiveResultSets are fixed, so any other keyword
            // in a string read by keys is dropped on rebuild. Null parts become empty:
            // ("srv","db",null,null) gives "Data Source=srv;Initial Catalog=db;Persist Security
            // Info=False;User ID=;Password=;MultipleActiveResultSets=True".
            var cs = new StringBuilder();
            cs.Append($"Data Source={server};");
            cs.Append($"Initial Catalog={database};");
            cs.Append("Persist Security Info=False;");
            cs.Append($"User ID={username};");
            cs.Append($"Password={password};");
            cs.Append("MultipleActiveResultSets=True");
            // Goes through the property, so an identical result is ignored by its equality check
            // and a different one raises ConnectionString.
            ConnectionString = cs.ToString();
        }

        /// <summary>
        /// Display text, with "Server: srv" and "Database: db" on two lines. Unlike the four
        /// getters above, it has no fallback to reading by keys. A string in another layout shows
        /// "Matching error" here even when Server can still read it.
        /// </summary>
        public string ServerDatabase
        {
            get
            {
                if (string.IsNullOrEmpty(_connectionString))
                {
                    return "Connection not specified";
                }

                var match = Regex.Match(_connectionString, ConnectionStringTemplate, RegexOptions.IgnoreCase);
                if (!match.Success)
                {
                    return "Matching error";
                }
                var server = match.Groups[1].Value;
                var database = match.Groups[2].Value;
                return $"Server: {server}{Environment.NewLine}Database: {database}";
            }
        }

        /// <summary>
        /// Restores through the public setters, so each one raises its notification and Scope runs
        /// the validator. If the validator rejects the saved scope, this throws after Id and
        /// Description are already restored, with Scope cleared and the production flag and
        /// connection string unchanged. Changed is cleared only after every setter has run. The
        /// null checks cannot fire for instances made by the four constructors shown, because each
        /// one calls SaveState.
        /// </summary>
        public void UndoChanges()
        {
            if (_prospectMemory == null)
            {
                throw new InvalidOperationException("Expected NOT NULL ProspectMemory");
            }

            var backup = _prospectMemory.Memento;
            if (backup == null)
            {
                throw new InvalidOperationException("Expected NOT NULL Memento");
            }

            Id = backup.Id;
            Description = backup.Description;
            Scope = backup.Scope;
            IsProduction = backup.IsProduction;
            ConnectionString = backup.ConnectionString;
            Changed = false;
        }

        /// <summary>
        /// Builds a new EnvironmentModel from the current values. Later edits to this instance do
        /// not change it.
        /// </summary>
        public IEnvironmentModel ToModel()
        {
            return new EnvironmentModel
            {
                Id = Id,
                Scope = Scope,
                Description = Description,
                ConnectionString = ConnectionString,
                IsProduction = IsProduction
            };
        }

        public override string ToString()
        {
            return string.Format("{0}, Description: {1}, Scope: {2}, IsProduction: {3}, ConnectionString: {4}", base.ToString(), Description, Scope, IsProduction, ConnectionString);
        }

        /// <summary>
        /// Read-only copy of the five stored values. Its setters are private, so only the
        /// constructor fills a snapshot.
        /// </summary>
        private class AuthEnvMemento
        {
            public AuthEnvMemento(AuthEnvModel model)
            {
                if (model == null)
                {
                    throw new ArgumentNullException("model");
                }
                Id = model.Id;
                Scope = model.Scope;
                Description = model.Description;
                IsProduction = model.IsProduction;
                ConnectionString = model.ConnectionString;
            }

            public int Id { get; private set; }

            public string Scope { get; private set; }

            public string Description { get; private set; }

            public bool IsProduction { get; private set; }

            public string ConnectionString { get; private set; }
        }

        /// <summary>
        /// Holder for one memento. SaveState replaces the whole holder rather than its content.
        /// </summary>
        private class AuthEnvProspectMemory
        {
            public AuthEnvMemento Memento { get; set; }
        }
    }
}
