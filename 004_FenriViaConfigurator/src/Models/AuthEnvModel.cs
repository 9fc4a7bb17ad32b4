/*
 * Holds one environment's connection settings as an editable model that can be built from a DTO,
 * from an IEnvironmentModel, or empty. Every constructor ends by taking a snapshot of the current
 * values. UndoChanges copies that snapshot back through the property setters and then clears
 * Changed. When a validator is supplied, the Scope setter asks it whether the scope is allowed for
 * this Id. ToModel turns the current values into an EnvironmentModel, which also supplies
 * ConnectionString.
 */
namespace FenriVia.Configurator.Models
{
    using System;

    using FenriVia.Configurator.Models.Base;
    using FenriVia.Configurator.Repositories.DTOs;

    using SolraDex.AlyCE.IO.Environments;

    public class AuthEnvModel : BaseAuthModelWithID
    {
        /// <summary>
        /// Set only by the two constructors that take a validator, so models built from a DTO or
        /// with the parameterless constructor skip scope validation.
        /// </summary>
        private readonly ICanValidateModel _validator;
        /// <summary>
        /// Holds the snapshot that UndoChanges restores; SaveState replaces it.
        /// </summary>
        private AuthEnvProspectMemory _prospectMemory;

        private string _scope;
        private string _description;
        private bool _isProduction;
        private string _server;
        private string _database;
        private string _username;
        private string _password;

        public AuthEnvModel()
        {
            _isProduction = true; // metto true di default

            // The snapshot is taken after the defaults are set, so an undo returns IsProduction to
            // true.
            SaveState();
        }

        public AuthEnvModel(IAuthEnvDTO dto)
            : base(dto)
        {
            if (dto == null)
                throw new ArgumentNullException("dto");

            _scope = dto.scope;
            _description = dto.description;
            _isProduction = dto.isproduction;
            _server = dto.server;
            _database = dto.database;
            _username = dto.username;
            _password = dto.password;

            SaveState();
        }

        public AuthEnvModel(IEnvironmentModel model, ICanValidateModel validator)
        {
            if (model == null)
                throw new ArgumentNullException("model");
            if (validator == null)
                throw new ArgumentNullException("validator");

            _validator = validator;

            // Assigns the base class's _id field directly, so no change notification is raised
            // while the model is being built.
            _id = model.Id;
            _scope = model.Scope;
            _description = model.Description;
            _isProduction = model.IsProduction;
            _server = model.Server;
            _database = model.Database;
            _username = model.Username;
            _password = model.Password;

            SaveState();
        }

        public AuthEnvModel(ICanValidateModel validator)
        {
            if (validator == null)
                throw new ArgumentNullException("validator");
            _validator = validator;

            _isProduction = true; // metto true di default

            SaveState();
        }

        /// <summary>
        /// Creates a new holder on each call, so only the latest snapshot is kept. In this class it
        /// is called only from constructors, so undo always goes back to the values the model was
        /// created with.
        /// </summary>
        private void SaveState()
        {
            var memento = new AuthEnvMemento(this);
            _prospectMemory = new AuthEnvProspectMemory();
            _prospectMemory.Memento = memento;
        }

        public string Scope
        {
            get { return _scope; }
            set
            {
                // Assigning the current value again returns early, with no notification and no
                // call to the validator.
                if (Equals(_scope, value))
                    return;

                // A rejected scope first clears the field and raises a notification, then throws.
                // The caller sees Scope as null, not as the old value.
                if (_validator != null && !_validator.IsValidScope(Id, value))
                {
                    _scope = null;
                    OnPropertyChanged("Scope", true);

                    var error = String.Format("L'identificativo '{0}' è già stato associato ad un ambiente", value);
                    throw new InvalidOperationException(error);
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
                    return;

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
                    return;

                _isProduction = value;
                OnPropertyChanged("IsProduction", true);
            }
        }

        public string Server
        {
            get { return _server; }
            set
            {
                if (Equals(_server, value))
                    return;

                _server = value;
                OnPropertyChanged("Server", true);
            }
        }

        public string Database
        {
            get { return _database; }
            set
            {
                if (Equals(_database, value))
                    return;

                _database = value;
                OnPropertyChanged("Database", true);
            }
        }

        public string Username
        {
            get { return _username; }
            set
            {
                if (Equals(_username, value))
                    return;

                _username = value;
                OnPropertyChanged("Username", true);
            }
        }

        public string Password
        {
            get { return _password; }
            set
            {
                if (Equals(_password, value))
                    return;

                _password = value;
                OnPropertyChanged("Password", true);
            }
        }

        public string ServerDatabase
        {
            // Produces two lines, for example "Server: srv1" and "Database: db1", separated by the
            // platform's newline.
            get { return string.Format("Server: {0}{1}Database: {2}", Server, System.Environment.NewLine, Database); }
        }

        public string ConnectionString
        {
            // Builds a full EnvironmentModel on each read and returns its ConnectionString.
            get { return ToModel().ConnectionString; }
        }

        /// <summary>
        /// Both checks throw InvalidOperationException; after any constructor the holder and its
        /// memento are set.
        /// </summary>
        public void UndoChanges()
        {
            if (_prospectMemory == null)
                throw new InvalidOperationException("Expected NOT NULL ProspectMemory");

            var memento = _prospectMemory.Memento;
            if (memento == null)
                throw new InvalidOperationException("Expected NOT NULL Memento");


            // Id is restored before Scope, so a validator call inside the Scope setter checks the
            // scope against the restored Id. Each property goes through its setter, so only the
            // values that differ raise notifications.
            Id = memento.Id;
            Description = memento.Description;
            Scope = memento.Scope;
            IsProduction = memento.IsProduction;
            Server = memento.Server;
            Database = memento.Database;
            Username = memento.Username;
            Password = memento.Password;

            // The setters above pass true to OnPropertyChanged. Clearing Changed afterwards
            // reports the restored model as unmodified.
            Changed = false;
        }

        public IEnvironmentModel ToModel()
        {
            // Returns a new object on every call, so later edits to this model do not reach a
            // model that was already returned.
            IEnvironmentModel model = new EnvironmentModel
                {
                    Id = this.Id,
                    Scope = this.Scope,
                    Description = this.Description,
                    Server = this.Server,
                    Database = this.Database,
                    Username = this.Username,
                    Password = this.Password,
                    IsProduction = this.IsProduction
                };

            return model;
        }

        public override string ToString()
        {
            // Username and Password are left out of the text.
            return
                String.Format(
                    "{0}, Description: {1}, Scope: {2}, IsProduction: {3}, Server: {4}, Database: {5}",
                    base.ToString(),
                    Description,
                    Scope,
                    IsProduction,
                    Server,
                    Database);
        }

        /// <summary>
        /// Immutable copy of all eight values, read from the model's public properties when it is
        /// constructed.
        /// </summary>
        private class AuthEnvMemento
        {
            public AuthEnvMemento(AuthEnvModel model)
            {
                if (model == null)
                    throw new ArgumentNullException("model");
                Id = model.Id;
                Scope = model.Scope;
                Description = model.Description;
                IsProduction = model.IsProduction;
                Server = model.Server;
                Database = model.Database;
                Username = model.Username;
                Password = model.Password;
            }

            public int Id { get; private set; }

            public string Scope { get; private set; }

            public string Description { get; private set; }

            public bool IsProduction { get; private set; }

            public string Server { get; private set; }

            public string Database { get; private set; }

            public string Username { get; private set; }

            public string Password { get; private set; }
        }

        /// <summary>
        /// Mutable holder, so SaveState can swap in a new snapshot.
        /// </summary>
        private class AuthEnvProspectMemory
        {
            public AuthEnvMemento Memento { get; set; }
        }
    }
}
