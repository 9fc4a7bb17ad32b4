using System;
using System.IO;
using System.Text;
using System.Data.SqlClient;

namespace SolraDex.AlyCE.ReverseEngineeringFromDB
{
    /// <summary>
    /// Writes FW_ENTITY_DEFINITION rows and appends a matching insert script to the generated file.
    /// </summary>
    internal class EntityDefinitionDataMapper
    {
        private readonly string _connectionString;

        //Data access is made through a direct connection and a SqlCommand
        //This method is adopted due to bad performance of matix-base O/R mapping tool

        /// <summary>
        /// The script generation path.
        /// </summary>
        private static string _generationPath;

        /// <summary>
        /// Initializes a new instance of the EntityDefinitionDataMapper class.
        /// </summary>
        /// <param name="connectionString">The connection string.</param>
        public EntityDefinitionDataMapper(string connectionString)
        {
            this._connectionString = connectionString;
            // The path is static, so every new instance overwrites it. All instances resolve the
            // same value.
            _generationPath = ApplicationSettings.SqlGenerationPath;
        }

        /// <summary>
        /// This method open a SqlConnection, checks wheter the EntityDefinitions
        /// already exists and store it into the database
        /// </summary>
        /// <param name="ed"></param>
        public void SaveEntityDefinition(EntityDefinition ed)
        {
            using (SqlConnection connection = new SqlConnection(_connectionString))
            {
                connection.Open();
                InsertOrUpdateEntityDefinition(ed, connection);
                connection.Close();
            }
        }

        private static void InsertOrUpdateEntityDefinition(EntityDefinition ed, SqlConnection connection)
        {
            using (SqlCommand command = connection.CreateCommand())
            {
                // Upsert keyed by EntityName. Inserts always set IsRemoved to 0, and updates leave
                // it untouched.
                command.CommandText = "IF NOT EXISTS(SELECT [EntityName] FROM FW_ENTITY_DEFINITION WHERE EntityName = @EntityName)\r\n" + 
                                                @"BEGIN
                                                    INSERT INTO FW_ENTITY_DEFINITION 
                                                    (EntityName, BizName, EmbeddedEntityType, IsRemoved)
                                                    VALUES
                                                    (@EntityName, @BizName, @EmbeddedEntityType, 0)
                                                END
                                            ELSE
                                                BEGIN
                                                    UPDATE FW_ENTITY_DEFINITION 
                                                            SET  BizName = @BizName,
                                                                 EmbeddedEntityType = @EmbeddedEntityType
                                                            WHERE FW_ENTITY_DEFINITION.EntityName = @EntityName
                                                END";

                var parameter = command.CreateParameter();
                parameter.ParameterName = "@EntityName";
                parameter.Value = ed.EntityName;
                command.Parameters.Add(parameter);
                parameter = command.CreateParameter();
                parameter.ParameterName = "@BizName";
                // Empty and null BizName are both stored as NULL, which is the same rule the
                // script below uses.
                if (!string.IsNullOrEmpty(ed.BizName)) parameter.Value = ed.BizName;
                else parameter.Value = DBNull.Value;
                command.Parameters.Add(parameter);
                parameter = command.CreateParameter();
                parameter.ParameterName = "@EmbeddedEntityType";
                parameter.Value = ed.EntityType;
                command.Parameters.Add(parameter);
                command.ExecuteNonQuery();
            }

            // The script only inserts and never updates an existing row. Values become literals;
            // for example, entity "Order" with no BizName and type 2 gives VALUES ('Order', NULL,
            // 2, 0).
            StringBuilder script = new StringBuilder(String.Format("" +
                @"IF NOT EXISTS(SELECT EntityName FROM [FW_ENTITY_DEFINITION] WHERE EntityName = '{0}')
   BEGIN
       INSERT INTO [FW_ENTITY_DEFINITION]
       (EntityName, BizName, EmbeddedEntityType, IsRemoved)
       VALUES ('{0}', {1}, {2}, 0)
   END
",
                ed.EntityName.Replace("'", "''"),
                !string.IsNullOrEmpty(ed.BizName) ? ("\'" + ed.BizName.Replace("'", "''") + "\'") : "NULL",
                (int)ed.EntityType));

            // Runs only after the database command succeeded, and always appends, so the file
            // grows across runs.
            using (StreamWriter sw = new StreamWriter(_generationPath, true))
            {
                sw.WriteLine(script);
            }
        }

        /// <summary>
        /// Search a table into FW_ENTITY_MAP table and return an associated entity
        /// </summary>
        /// <param name="tableName">The table name needing the association.</param>
        /// <param name="connection">The db connection open.</param>
        /// <returns>The matching EntityName in the map.</returns>
        internal static string FindMappedEntity(string tableName, SqlConnection connection)
        {
            string entityName = null;
            using (SqlCommand command = connection.CreateCommand())
            {
                command.CommandText = "SELECT TOP 1 EntityName FROM FW_ENTITY_MAP WHERE TableName = @TableName";
                var p = command.CreateParameter();
                p.ParameterName = "@TableName";
                p.Value = tableName;
                command.Parameters.Add(p);
                var result = command.ExecuteScalar();
                if (result != null) entityName = (string)result;
            }
            return entityName;
        }

        /// <summary>
        /// Search a table into FW_ENTITY_MAP table and return an associated entity
        /// </summary>
        /// <param name="tableName">The table name needing the association.</param>
        /// <returns>The matching EntityName in the map.</returns>
        public string FindMappedEntity(string tableName)
        {
            string entityName = null;
            using (SqlConnection connection = new SqlConnection(_connectionString))
            {
                connection.Open();
                entityName = FindMappedEntity(tableName, connection);
                connection.Close();
            }
            return entityName;
        }
    }
}
