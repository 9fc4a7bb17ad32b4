/*
 * Upserts one row in FW_META_COMPONENT_GROUP for an EntityDefinition, keyed by its group name,
 * then appends a matching insert script to the file at ApplicationSettings.SqlGenerationPath.
 * SaveMetaGroup opens a connection and passes it to InsertOrUpdateMetaGroup, which runs the
 * parameterised upsert before it writes the script text. The group name supplies both GroupName
 * and Description.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.Text;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.ReverseEngineeringFromDB
{
    public class MetaGroupDataMapper
    {
        #region Fields

        private readonly string connectionString;
        /// <summary>
        /// This field is static and every constructor reassigns it, so all instances write to the
        /// path that was read most recently.
        /// </summary>
        private static string _generationPath;
        #endregion Fields

        public MetaGroupDataMapper(string connectionString)
        {
            this.connectionString = connectionString;
            _generationPath = ApplicationSettings.SqlGenerationPath;
        }


        #region Methods

        public void SaveMetaGroup(EntityDefinition ed)
        {
            using (var conn = new SqlConnection(connectionString))
            {
                conn.Open();
                InsertOrUpdateMetaGroup( ed, conn);
                conn.Close();
            }
        }

        #endregion Methods

        #region Private Methods

        private void InsertOrUpdateMetaGroup(EntityDefinition ed, SqlConnection connection)
        {
            using (var cmd = connection.CreateCommand())
            {
                // An existing group keeps its IsRemoved value; only Description and
                // CustomizationLevel are overwritten.
                cmd.CommandText = @"IF NOT EXISTS(SELECT [GroupName] FROM FW_META_COMPONENT_GROUP WHERE GroupName = @GroupName)
                                                BEGIN
                                                    INSERT INTO FW_META_COMPONENT_GROUP
									               ([GroupName]
									               ,[Description]
									               ,[IsRemoved]
                                                   ,[CustomizationLevel])
									             VALUES
									               (@GroupName
									               ,@Description
									               ,0
                                                   ,@CustomizationLevel)
                                                END
                                            ELSE
                                                BEGIN
                                                    UPDATE FW_META_COMPONENT_GROUP
									                SET Description = @Description, CustomizationLevel = @CustomizationLevel
									                WHERE GroupName = @GroupName
                                                END";


                IDataParameter parameter = cmd.CreateParameter();
                parameter.ParameterName = "@GroupName";
                parameter.Value = ed.Group;
                cmd.Parameters.Add(parameter);

                parameter = cmd.CreateParameter();
                parameter.ParameterName = "@Description";
                // Description repeats the group name, just as the script below reuses '{0}' for
                // both columns.
                parameter.Value = ed.Group;
                cmd.Parameters.Add(parameter);

                parameter = cmd.CreateParameter();
                parameter.ParameterName = "@CustomizationLevel";
                parameter.Value = ed.CustomizationLevel;
                cmd.Parameters.Add(parameter);

                // Runs the whole IF/ELSE batch. The file is appended only if this call returns
                // without throwing.
                cmd.ExecuteScalar();
               
            }
            // Single quotes are doubled so the name survives as a T-SQL literal, e.g. A'B is
            // written as 'A''B'. A null group is scripted as an empty string.
            string group = (ed.Group ?? string.Empty).Replace("'", "''");
            StringBuilder sb = new StringBuilder();
            // Only the insert branch is scripted, so replaying the file creates missing groups and
            // leaves existing rows as they are.
            sb.AppendFormat(@"IF NOT EXISTS(SELECT GroupName FROM [FW_META_COMPONENT_GROUP] WHERE GroupName = '{0}')
    BEGIN
        INSERT INTO [FW_META_COMPONENT_GROUP] (GroupName, Description, IsRemoved, CustomizationLevel)
        VALUES ('{0}', '{0}', 0, {1})
    END
", group, ed.CustomizationLevel);
            // Repeated saves add more blocks to the file. The IF NOT EXISTS guard stops a replayed
            // block from inserting the same group twice.
            using (StreamWriter sw = new StreamWriter(_generationPath, true))
            {
                sw.WriteLine(sb);
            }

        }

        #endregion Private Methods
    }
}
