/*
 * Reads and writes rows of FW_META_BIZ, which ties a BizName to a root entity and a component.
 * FindBizForEntityRoot returns the first BizName found for a root entity, or null. SaveMetaBiz
 * upserts the row keyed by BizName on its own connection, then appends an insert-if-missing script
 * for it to the shared generated script file.
 */
using System;
using System.IO;
using System.Text;
using System.Data.SqlClient;

namespace SolraDex.AlyCE.ReverseEngineeringFromDB
{
    internal class MetaBizDataMapper
    {

        //Data access is made through a direct connection and a SqlCommand
        //This method is adopted due to bad performance of matix-base O/R mapping tool

        /// <summary>
        /// The script generation path.
        /// </summary>
        private static string _generationPath;

        /// <summary>
        /// Used to open a new connection for each lookup or save.
        /// </summary>
        private readonly string _connectionString;

        /// <summary>
        /// Also sets the static script path shared by all instances; the getter creates the script
        /// folder if it is missing.
        /// </summary>
        public MetaBizDataMapper(string connectionString)
        {
            _connectionString = connectionString;
            _generationPath = ApplicationSettings.SqlGenerationPath;
        }

        internal string FindBizForEntityRoot(string entityName)
        {
            string bizName = null;
            using (SqlConnection connection = new SqlConnection(_connectionString))
            {
                connection.Open();

                using (SqlCommand command = connection.CreateCommand())
                {
                    // TOP 1 has no ORDER BY, so when several rows share the same root, the query
                    // does not fix which BizName comes back.
                    command.CommandText = "select top 1 BizName from [FW_META_BIZ] where [RootEntityName] = @RootEntityName";
                    var par = command.CreateParameter();
                    par.ParameterName = "@RootEntityName";
                    par.Value = entityName;
                    command.Parameters.Add(par);
                    using (var reader = command.ExecuteReader())
                    {
                        // bizName stays null when no row exists.
                        if (reader.Read()) bizName = reader.GetString(0);
                    }
                }
                connection.Close();
            }
            return bizName;
        }

        public void SaveMetaBiz(EntityDefinition ed)
        {
            using (SqlConnection connection = new SqlConnection(_connectionString))
            {
                connection.Open();
                InsertOrUpdateMetaBiz(ed, connection);
                connection.Close();
            }
        }

        private void InsertOrUpdateMetaBiz(EntityDefinition ed, SqlConnection connection)
        {
            using (SqlCommand command = connection.CreateCommand())
            {
                // Keyed by BizName. An insert sets IsRemoved to 0, BaseClassName to NULL and
                // EmbeddedBizType to 0. An update rewrites only RootEntityName and ComponentName
                // and leaves those other columns as they are.
                command.CommandText = "IF NOT EXISTS(SELECT [BizName] FROM FW_META_BIZ where BizName = @BizName)\r\n" +
                                                @"BEGIN
                                                    INSERT INTO FW_META_BIZ
							                                   ([BizName],
							                                [RootEntityName],
							                                [IsRemoved],
							                                [ComponentName],
							                                [BaseClassName],
							                                [EmbeddedBizType])
						                                 VALUES
							                                   (@BizName,
							                                @RootEntityName,
							                                0,
							                                @ComponentName,
							                                NULL,
							                                0)
                                                END
                                            ELSE
                                                BEGIN
                                                    UPDATE FW_META_BIZ
						                                SET BizName = @BizName, RootEntityName = @RootEntityName, ComponentName = @ComponentName
						                                WHERE BizName = @BizName
                                                END";

                var parameter = command.CreateParameter();
                parameter.ParameterName = "@BizName";
                parameter.Value = ed.BizName;
                command.Parameters.Add(parameter);
                parameter = command.CreateParameter();
                parameter.ParameterName = "@RootEntityName";
                parameter.Value = ed.EntityName;
                command.Parameters.Add(parameter);
                parameter = command.CreateParameter();
                parameter.ParameterName = "@ComponentName";
                parameter.Value = ed.Component;
                command.Parameters.Add(parameter);
                command.ExecuteNonQuery();
            }

            // The script only inserts a missing BizName. BizName and EntityName must be non-null
            // here, since Replace is called on both.
            var script = new StringBuilder(String.Format(
                @"IF NOT EXISTS(SELECT BizName FROM [FW_META_BIZ] where BizName = '{0}')
     BEGIN
         INSERT INTO [FW_META_BIZ] (BizName, RootEntityName, IsRemoved, ComponentName, BaseClassName, EmbeddedBizType)
         VALUES  ('{0}', '{1}', 0, '{2}', NULL, 0)
     END
", ed.BizName.Replace("'", "''"), ed.EntityName.Replace("'", "''"), ed.Component));

            // Appended to the same file that the other mappers' scripts go to.
            using (var sw = new StreamWriter(_generationPath, true))
            {
                sw.WriteLine(script);
            }
        }
    }
}
