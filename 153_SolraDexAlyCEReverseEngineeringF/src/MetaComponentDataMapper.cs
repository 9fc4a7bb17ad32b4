/*
 * Upserts one row in FW_META_COMPONENT for an EntityDefinition, keyed by its component name, then
 * appends a matching insert script to the file at ApplicationSettings.SqlGenerationPath.
 * SaveMetaComponent opens a connection and passes it to InsertOrUpdateMetaComponent, which runs
 * the parameterised upsert before it writes the script text.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.Text;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.ReverseEngineeringFromDB
{
    public class MetaComponentDataMapper
    {
        #region Fields

        private readonly string _connectionString;
        /// <summary>
        /// This field is static, so all instances share one path, and each constructor call
        /// reassigns it from ApplicationSettings.SqlGenerationPath.
        /// </summary>
        private static string _generationPath;
        #endregion Fields

        public MetaComponentDataMapper(string connectionString)
        {
            _connectionString = connectionString;
            _generationPath = ApplicationSettings.SqlGenerationPath;

        }


        #region Methods

        /// <summary>
        /// The using block disposes the connection even when the upsert or the file write throws.
        /// </summary>
        public void SaveMetaComponent(EntityDefinition ed)
        {
            using (SqlConnection connection = new SqlConnection(_connectionString))
            {
                connection.Open();
                InsertOrUpdateMetaComponent(ed, connection);
                connection.Close();
            }
        }

        #endregion Methods

        #region Private Methods

        private void InsertOrUpdateMetaComponent(EntityDefinition ed, SqlConnection connection)
        {
            using (SqlCommand command = connection.CreateCommand())
            {
                // A new ComponentName is inserted with IsRemoved set to 0. An existing one has
                // Description, GroupName and CustomizationLevel overwritten, and its IsRemoved
                // value is left as it was.
                command.CommandText = @"IF NOT EXISTS(SELECT [ComponentName] FROM FW_META_COMPONENT where ComponentName = @ComponentName)
                                                BEGIN
                                                    INSERT INTO FW_META_COMPONENT
									           ([ComponentName],
									            [Description],
									            [GroupName],
									            [IsRemoved],
                                                [CustomizationLevel])
									        VALUES
									        (@ComponentName,
                                             @Description,
									         @GroupName,
									         0,
                                             @CustomizationLevel)
                                                END
                                            ELSE
                                                BEGIN
                                                    UPDATE FW_META_COMPONENT
									                SET	Description = @Description, GroupName = @GroupName, CustomizationLevel = @CustomizationLevel
									                WHERE ComponentName = @ComponentName
                                                END";

                IDataParameter parameter = command.CreateParameter();
                parameter.ParameterName = "@ComponentName";
                parameter.Value = ed.Component;
                command.Parameters.Add(parameter);

                parameter = command.CreateParameter();
                parameter.ParameterName = "@Description";
                // Description receives the component name, the same way the script below reuses
                // '{0}' for both columns.
                parameter.Value = ed.Component;
                command.Parameters.Add(parameter);

                parameter = command.CreateParameter();
                parameter.ParameterName = "@GroupName";
                parameter.Value = ed.Group;
                command.Parameters.Add(parameter);

                parameter = command.CreateParameter();
                parameter.ParameterName = "@CustomizationLevel";
                parameter.Value = ed.CustomizationLevel;
                command.Parameters.Add(parameter);


                // The batch returns no row set, so the result is discarded. The script is written
                // only after this call returns, so an exception here leaves the file unchanged.
                command.ExecuteScalar();
                
            }
            // Single quotes are doubled so the value stays a valid T-SQL literal, e.g. Sales'EU
            // becomes 'Sales''EU'. A null value is scripted as an empty string.
            string component = (ed.Component ?? string.Empty).Replace("'", "''");
            string group = (ed.Group ?? string.Empty).Replace("'", "''");
            // The script carries only the insert branch, so replaying it adds missing components
            // but never updates existing rows. CustomizationLevel is formatted unquoted.
            StringBuilder sb = new StringBuilder(string.Format(@"IF NOT EXISTS(SELECT ComponentName FROM [FW_META_COMPONENT] WHERE ComponentName = '{0}')
     BEGIN
         INSERT INTO [FW_META_COMPONENT] (ComponentName, Description, GroupName, IsRemoved, CustomizationLevel)
          VALUES ('{0}', '{0}', '{1}', 0, {2})
     END
", component, group, ed.CustomizationLevel));
            // Append mode places this block after any earlier output instead of overwriting the
            // file.
            using (StreamWriter sw = new StreamWriter(_generationPath, true))
            {
                sw.WriteLine(sb);
            }
        }

        #endregion Private Methods
    }
}
