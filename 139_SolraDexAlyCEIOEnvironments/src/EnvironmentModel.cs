using System;
using System.Data.SqlClient;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;
using System.Text;
using System.Text.RegularExpressions;

namespace SolraDex.AlyCE.IO.Environments
{
    /// <summary>
    /// Represents an IEnvironmentModel
    /// </summary>
    [ComVisible(true)]
    [Guid("4e4c596a-73da-46b0-ba92-710f08920321")]
    [ClassInterface(ClassInterfaceType.None)]
    [DataContract]
    public class EnvironmentModel : IEnvironmentModel
    {
        #region Constants

        /// <summary>
        /// Matches a connection string like: Data Source=server;Initial Catalog=database;Persist Security Info=False;User ID=user;Password=password;MultipleActiveResultSets=True
        /// </summary>
        internal const string ConnectionStringTemplate = @"Data Source=(.*);Initial Catalog=(.*);Persist Security Info=False;User ID=(.*);Password=(.*);MultipleActiveResultSets=True";

        #endregion

        #region Field

        /// <summary>
        /// New models count as production until IsProduction is cleared.
        /// </summary>
        bool _isProduction = true;
        string _connectionString = "";

        #endregion

        #region Properties

        /// <summary>
        /// Gets or sets the Id related to the environment.
        /// </summary>
        [DataMember]
        public int Id { get; set; }

        /// <summary>
        /// Gets or sets the Scope related to the environment.
        /// </summary>
        [DataMember]
        public string Scope { get; set; }

        /// <summary>
        /// Gets or sets a friendly description of the environment.
        /// </summary>
        [DataMember]
        public string Description { get; set; }

        /// <summary>
        /// Gets or sets if the environment is for production use or not.
        /// </summary>
        [DataMember]
        public bool IsProduction { get { return _isProduction; } set { _isProduction = value; } }

        /// <summary>
        /// Gets or sets the connection string
        /// </summary>
        [DataMember]
        public string ConnectionString { get { return _connectionString; } set { _connectionString = value; } }

        /// <summary>
        /// Gets or sets if the environment has been removed or not.
        /// </summary>
        [DataMember]
        public bool IsRemoved { get; set; }

        /// <summary>
        /// Gets or sets the server related to the environment.
        /// </summary>
        public string Server
        {
            get
            {
                // With no connection string, all four parts read as null.
                if (string.IsNullOrEmpty(ConnectionString))
                {
                    return null;
                }

                // This is a case-insensitive match against ConnectionStringTemplate, where groups
                // 1 to 4 are server, database, user and password. A string with other keys or a
                // different key order does not match and is read by its keys.
                var match = Regex.Match(ConnectionString, ConnectionStringTemplate, RegexOptions.IgnoreCase);
                if (!match.Success)
                {
                    // The literal text "Matching error" is returned only when the string cannot be
                    // read by its keys either, and the other three getters do the same.
                    return ReadByKeys()?.DataSource ?? "Matching error";
                }

                return match.Groups[1].Value;
            }
            set
            {
                // This calls the static object.Equals, so an equal string leaves ConnectionString
                // untouched.
                if (Equals(Server, value))
                {
                    return; // no operations
                }

                // The other three parts are read back from the current string. On a fresh model
                // they are null and come out empty, so setting Server to "srv" gives "Data
                // Source=srv;Initial Catalog=;Persist Security Info=False;User
                // ID=;Password=;MultipleActiveResultSets=True".
                SetConnectionString(value, Database, Username, Password);
            }
        }

        /// <summary>
        /// Gets or sets the database related to the environment.
        /// </summary>
        public string Database
        {
            get
            {
                if (string.IsNullOrEmpty(ConnectionString))
                {
                    return null;
                }

                var match = Regex.Match(ConnectionString, ConnectionStringTemplate, RegexOptions.IgnoreCase);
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
                    return; // no operations
                }

                SetConnectionString(Server, value, Username, Password);
            }
        }

        /// <summary>
        /// Gets or sets the username related to the environment.
        /// </summary>
        public string Username
        {
            get
            {
                if (string.IsNullOrEmpty(ConnectionString))
                {
                    return null;
                }

                var match = Regex.Match(ConnectionString, ConnectionStringTemplate, RegexOptions.IgnoreCase);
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
                    return; // no operations
                }

                SetConnectionString(Server, Database, value, Password);
            }
        }

        /// <summary>
        /// Gets or sets the password related to the environment.
        /// </summary>
        public string Password
        {
            get
            {
                if (string.IsNullOrEmpty(ConnectionString))
                {
                    return null;
                }

                var match = Regex.Match(ConnectionString, ConnectionStringTemplate, RegexOptions.IgnoreCase);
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
                    return; // no operations
                }

                SetConnectionString(Server, Database, Username, value);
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
                return new SqlConnectionStringBuilder(ConnectionString);
            }
            catch (ArgumentException)
            {
                return null;
            }
        }

        /// <summary>
        /// Keys are written in the same order and spelling as ConnectionStringTemplate, so the
        /// getters can parse the result back. Changing one requires changing the other.
        /// </summary>
        private void SetConnectionString(string server, string database, string username, string password)
        {
            var builder = new StringBuilder();
            builder.Append(string.Format("Data Source={0};", server));
            builder.Append(string.Format("Initial Catalog={0};", database));
            builder.Append("Persist Security Info=False;");
            builder.Append(string.Format("User ID={0};", username));
            builder.Append(string.Format("Password={0};", password));
            builder.Append("MultipleActiveResultSets=True");

            this.ConnectionString = builder.ToString();
        }

        #endregion

        #region Public methods

        /// <summary>
        /// Describes the <see cref="IEnvironmentModel"/> information.
        /// </summary>
        public override string ToString()
        {
            return string.Format("Environment (Id: {0}, Scope: {1}, Description: {2}, For Production: {3}, Connection String: {4}", Id, Scope, Description, IsProduction, this.ConnectionString);
        }

        /// <summary>
        /// Compares the <see cref="IEnvironmentModel.Id"/> property for equality.
        /// </summary>
        /// <param name="obj">An object to compare with this instance.</param>
        /// <returns>Whether IDs are equals.</returns>
        public override bool Equals(object obj)
        {
            // Equality rests on Id alone, and the repository's IndexOf calls find records this
            // way. Any two models with Id 0 compare equal.
            var model = obj as EnvironmentModel;
            if (model == null)
            {
                return false;
            }

            return this.Id == model.Id;
        }

        /// <summary>
        /// Returns the hash code for the IEnvironmentModel ID.
        /// </summary>
        /// <returns> A 32-bit signed integer hash code.</returns>
        public override int GetHashCode()
        {
            // Only Id is hashed, to stay consistent with Equals.
            return Id.GetHashCode();
        }

        /// <summary>
        /// Check for the exist of connection with current environment.
        /// </summary>
        /// <returns>Whether the connection is established.</returns>
        public bool CheckConnection()
        {
            // Only SqlException turns into false. Any other exception from building or opening the
            // connection reaches the caller.
            using (var sqlConnection = new SqlConnection(this.ConnectionString))
            {                
                try
                {
                    sqlConnection.Open();
                    return true;
                }
                catch (SqlException)
                {                    
                    return false;
                }
                finally
                {
                    sqlConnection.Close();
                }
            }
        }

        #endregion
    }
}
