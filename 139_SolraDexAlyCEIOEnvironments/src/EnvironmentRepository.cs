using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using System.Xml.Serialization;
using SolraDex.AlyCE.Common.Diagnostics;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.IO.Environments
{
    /// <summary>
    /// Records repository for <see cref="IEnvironmentModel"/>.
    /// </summary>
    internal class EnvironmentRepository : IEnvironmentRepository
    {
        #region Private fields

        /// <summary>
        /// The log manager
        /// </summary>
        protected static readonly ILogManager Logger = CommonLogManager.FrameworkInstance;

        /// <summary>
        /// The <see cref="IEnvironmentModel"/> serializer
        /// </summary>
        private readonly XmlSerializer _serializer;

        /// <summary>
        /// Path to AlyCE storage directory. If null, the default root directory is used.
        /// </summary>
        private readonly string _rootPath;

        /// <summary>
        /// The name of the environments file
        /// </summary>
        private readonly string _environmentsFile;

        #endregion

        #region Constructors

        /// <summary>
        /// The default name is read from EnvironmentFactory.EnvironmentsFileName when this
        /// constructor runs. Later changes to that static field affect only repositories created
        /// afterwards.
        /// </summary>
        public EnvironmentRepository() : this(EnvironmentFactory.EnvironmentsFileName) { }

        public EnvironmentRepository(string envFileName)
        {
            if (string.IsNullOrEmpty(envFileName))
            {
                throw new ArgumentNullException("envFileName");
            }

            _environmentsFile = envFileName;
            // The file's root element is the whole list, so reading and writing must both use
            // List<EnvironmentModel>.
            _serializer = new XmlSerializer(typeof(List<EnvironmentModel>));
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="EnvironmentRepository"/>.
        /// </summary>
        /// <param name="envFileName">The name of XML file containing the 'IEnvironmentModel' models.</param>
        /// <param name="rootPath">The path to AlyCE deploy location.</param>
        public EnvironmentRepository(string envFileName, string rootPath)
            : this(envFileName)
        {
            if (string.IsNullOrEmpty(rootPath))
            {
                throw new ArgumentNullException("envFileName");
            }

            // When set, this folder replaces PathHelper.RootDir in GetFullXmlPath.
            _rootPath = rootPath;
        }

        #endregion

        #region Public methods        

        /// <summary>
        /// Marks the environment as removed.
        /// </summary>
        public bool Delete(IEnvironmentModel model)
        {
            if (model == null)
            {
                throw new ArgumentNullException("model");
            }

            var envModel = model as EnvironmentModel;
            if (envModel == null)
            {
                throw new InvalidOperationException("Expected model as 'EnvironmentModel'");
            }

            // All records are read so removed ones survive the save, but only live records are
            // searched, so a model already marked removed is reported as not present. Equals
            // matches by Id only.
            var records = ReadAll(true)
                .OfType<EnvironmentModel>()
                .ToList();

            var index = records.FindIndex(x => !x.IsRemoved && x.Equals(envModel));
            if (index < 0)
            {
                var msg = string.Format("Environment '{0}' with id '{1}' is not present in repository", model.Description, model.Id);

                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn(msg);
                }

                return false;
            }

            records[index].IsRemoved = true;
            return SaveAll(records);
        }

        /// <summary>
        /// Marks the environment with the specified id as removed.
        /// </summary>
        public bool Delete(int id)
        {
            // Only live records are searched, and SingleOrDefault throws if two of them share the
            // id. The change is written through Publish, which takes the update path because the
            // id is non-zero.
            var environment = ReadAll(false)
                .OfType<EnvironmentModel>()
                .ToList()
                .SingleOrDefault(e => e.Id == id);

            if (environment == null)
            {
                var msg = string.Format("Environment with id '{0}' is not present in repository", id);

                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn(msg);
                }

                return false;
            }

            environment.IsRemoved = true;

            return Publish(environment);
        }

        /// <summary>
        /// Finds the record described by the unique <see cref="IEnvironmentModel.Id"/>.
        /// </summary>
        /// <param name="id">The record unique <see cref="IEnvironmentModel.Id"/></param>
        /// <returns>The record found or 'null' if no records with the specified ID is not present.</returns>
        public IEnvironmentModel Read(int id)
        {
            // Ids are positive, so zero or a negative value is rejected by throwing.
            if (id <= 0)
            {
                throw new ArgumentNullException("id");
            }

            return ReadAll(false)
                .OfType<IEnvironmentModel>()
                .ToList()
                .SingleOrDefault(x => x.Id == id);
        }

        /// <summary>
        /// Finds the record described by the unique <see cref="IEnvironmentModel.Scope"/>.
        /// </summary>
        /// <param name="scope">The record unique <see cref="IEnvironmentModel.Scope"/></param>
        /// <returns>The record found or 'null' if no records with the specified Scope is not present.</returns>
        public IEnvironmentModel ReadByScope(string scope)
        {
            if (string.IsNullOrEmpty(scope))
            {
                throw new ArgumentNullException("scope");
            }

            // Scope is compared ignoring case. SingleOrDefault relies on Publish keeping live
            // scopes unique.
            return ReadAll(false)
                .OfType<IEnvironmentModel>()
                .ToList()
                .SingleOrDefault(x => string.Equals(x.Scope, scope, StringComparison.InvariantCultureIgnoreCase));
        }

        /// <summary>
        /// Gets all the records stored.
        /// </summary>
        /// <param name="includeRemoved">Whether to include or not the removed environments.</param>
        /// <returns>The list of 'IEnvironmentModel's</returns>
        public IEnumerable ReadAll(bool includeRemoved = false)
        {
            List<EnvironmentModel> models = null;

            var fullPath = GetFullXmlPath();
            string xml;

            // A missing file is not an error: the caller gets an empty list and a warning is
            // logged.
            if (!File.Exists(fullPath))
            {
                if (Logger.IsWarnEnabled())
                {
                    var msg = string.Format("File '{0}' not found.", fullPath);
                    Logger.Warn(msg);
                }

                return new List<IEnvironmentModel>();
            }

            using (var reader = new StreamReader(fullPath))
            {
                xml = reader.ReadToEnd();
            }

            if (xml.Length == 0)
            {
                return new List<IEnvironmentModel>();
            }

            // Content not starting with '<' is treated as encrypted, so a file holding plain XML
            // is read as is. SaveAll always writes it back encrypted.
            if (xml[0] != '<')
            {
                xml = CryptonEncDec.Decrypt(xml);
            }

            try
            {
                using (TextReader reader = new StringReader(xml))
                {
                    models = (List<EnvironmentModel>)_serializer.Deserialize(reader);
                }
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    var msg = string.Format("Error deserializing file '{0}'. Exception: {1}", fullPath, ex);
                    Logger.Error(msg);
                }

                throw;
            }

            // A file that deserializes to no list is treated as an empty repository.
            if (models == null)
            {
                return new List<IEnvironmentModel>();
            }

            if (!includeRemoved)
            {
                return models.Where(x => !x.IsRemoved);
            }

            return models;
        }        

        private string GetFullXmlPath()
        {
            string rootDir;
            if (string.IsNullOrEmpty(_rootPath))
            {
                rootDir = PathHelper.RootDir;
            }
            else
            {
                rootDir = _rootPath;
            }

            // If the file name is an absolute path, Path.Combine returns it unchanged and the root
            // folder is not used.
            return Path.Combine(rootDir, _environmentsFile);
        }

        /// <summary>
        /// Updates or inserts the specified model in this repository.
        /// </summary>
        /// <param name="model">The model to publish</param>
        /// <param name="forceInsert">Force to insert new item, even <see cref="IEnvironmentModel.Id"/> is not zero.</param>
        /// <returns>Whether the model is published or not.</returns>
        public bool Publish(IEnvironmentModel model, bool forceInsert = false)
        {
            if (model == null)
            {
                throw new ArgumentNullException("model");
            }

            var scope = model.Scope;
            // A bad scope returns false rather than throwing, and only the space character is
            // checked.
            if (string.IsNullOrEmpty(scope) || scope.Contains(" "))
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("INSERT FAILED: empty 'scope' value or with whitespace");
                }

                return false;
            }

            // IEnvironmentModel exposes Id as read-only, so the concrete type is needed to assign
            // a new Id on insert.
            var envModel = model as EnvironmentModel;
            if (envModel == null)
            {
                throw new InvalidOperationException("Expected model as 'EnvironmentModel'");
            }

            // Removed records are read too, so they survive the save and their ids count toward
            // the next new id.
            var records = ReadAll(true).OfType<EnvironmentModel>().ToList();

            if (model.Id == 0)
            {
                // Only live records block the scope, so the scope of a removed environment can be
                // reused.
                if (records.Any(x => !x.IsRemoved && string.Equals(x.Scope, scope, StringComparison.InvariantCultureIgnoreCase)))
                {
                    if (Logger.IsErrorEnabled())
                    {
                        var msg = string.Format("INSERT FAILED: an environment with scope '{0}' is already present in the repository.", model.Scope);
                        Logger.Error(msg);
                    }

                    return false;
                }

                // The new id is one more than the highest id, or 2 when the file is empty; for
                // example, ids {3, 7} give 8. Ids of removed records are not handed out again.
                var newId = (records.Any()
                    ? records.Max(x => x.Id)
                    : 1) + 1;

                envModel.Id = newId;
                records.Add(envModel);

                return SaveAll(records);
            }

            if (model.Id != 0 && forceInsert)
            {
                // The id must not be used by any record, removed ones included.
                if (records.Any(x => x.Id == model.Id))
                {
                    if (Logger.IsErrorEnabled())
                    {
                        var msg = string.Format("INSERT FAILED: an environment with ID '{0}' is already present in the repository", model.Id);
                        Logger.Error(msg);
                    }

                    return false;
                }

                if (records.Any(x => !x.IsRemoved && string.Equals(x.Scope, scope, StringComparison.InvariantCultureIgnoreCase)))
                {
                    if (Logger.IsErrorEnabled())
                    {
                        string msg = string.Format("INSERT FAILED: an environment with scope '{0}' is already present in the repository.", model.Scope);
                        Logger.Error(msg);
                    }

                    return false;
                }

                records.Add(envModel);
                return SaveAll(records);
            }

            // Otherwise this is an update. IndexOf finds the stored record by Id alone, including
            // removed ones.
            var index = records.IndexOf(envModel);
            if (index < 0)
            {
                if (Logger.IsErrorEnabled())
                {
                    var msg = string.Format("UPDATE FAILED: environment with ID '{0}' not found in repository", model.Id);
                    Logger.Error(msg);
                }

                return false;
            }

            // As on insert, only live records block the scope, so an update can keep or take the
            // scope of a removed environment.
            if (records.Any(x => !x.IsRemoved && string.Equals(scope, x.Scope, StringComparison.InvariantCultureIgnoreCase) && x.Id != model.Id))
            {
                if (Logger.IsErrorEnabled())
                {
                    var msg = string.Format("UPDATE FAILED: already found an environment with scope '{0}'", model.Scope);
                    Logger.Error(msg);
                }

                return false;
            }

            var record = records[index];
            record.Description = model.Description;
            // Each setter rebuilds the record's connection string from its own current parts, so
            // after the four assignments it holds the model's server, database, user and password.
            record.Server = model.Server;
            record.Database = model.Database;
            record.Username = model.Username;
            record.Password = model.Password;
            record.IsProduction = model.IsProduction;
            // IsRemoved is copied too, so publishing a removed record with IsRemoved false
            // restores it.
            record.IsRemoved = model.IsRemoved;

            return SaveAll(records);
        }

        #endregion

        #region Private methods

        /// <summary>
        /// Saves all the records.
        /// </summary>
        /// <param name="models">The model to be saved.</param>
        private bool SaveAll(IList<EnvironmentModel> models)
        {
            if (models == null)
            {
                throw new ArgumentNullException("models");
            }

            var fullPath = GetFullXmlPath();

            try
            {
                if (!File.Exists(fullPath))
                {
                    File.Create(fullPath).Close();
                }

                var sb = new StringBuilder();
                using (TextWriter writer = new StringWriter(sb))
                {
                    // The list is serialized in memory and encrypted before the file is opened, so
                    // a serialization error leaves the file as it was.
                    _serializer.Serialize(writer, models.OfType<EnvironmentModel>().ToList());
                }

                var cryptoXml = CryptonEncDec.Encrypt(sb.ToString());
                using (var writer = new StreamWriter(fullPath))
                {
                    writer.Write(cryptoXml);
                }
            }
            catch (Exception ex)
            {
                // Any failure, including I/O, is logged and reported as false instead of being
                // thrown.
                if (Logger.IsErrorEnabled())
                {
                    var msg = string.Format("Error serializing file '{0}'. Exception: {1}", fullPath, ex);
                    Logger.Error(msg);
                }
                
                return false;
            }

            return true;
        }

        #endregion
    }
}
