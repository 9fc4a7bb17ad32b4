/*
 * Writes the table-and-field mapping of each mapped element of an EntityDefinition into
 * FW_ENTITY_MAP, one upsert per element on a single connection. It then appends a matching
 * insert-if-missing script to the shared generated script file. A row counts as existing when it
 * has the same entity and either the same property name or the same table and field. Elements
 * without a Mapping are skipped, and with no elements nothing is run or written.
 */
using System;
using System.IO;
using System.Linq;
using System.Data.SqlClient;

namespace SolraDex.AlyCE.ReverseEngineeringFromDB
{

    /// <summary>
    /// EntityDefinition data into the Entity map table
    /// </summary>
    internal class EntityMapDataMapper
    {
        /// <summary>
        /// Used to open a new connection for each SaveEntityMap call.
        /// </summary>
        private readonly string connectionString;

        //Data access is made through a direct connection and a SqlCommand
        //This method is adopted due to bad performance of matix-base O/R mapping tool

        /// <summary>
        /// The script generation path.
        /// </summary>
        private static string _generationPath;

        /// <summary>
        /// Also sets the static script path shared by all instances; the getter creates the script
        /// folder if it is missing.
        /// </summary>
        public EntityMapDataMapper(string connectionString)
        {
            this.connectionString = connectionString;
            _generationPath = ApplicationSettings.SqlGenerationPath;
        }

        /// <summary>
        /// Opens one connection per call and closes it after all elements are written.
        /// </summary>
        public void SaveEntityMap(EntityDefinition ed)
        {
            using (SqlConnection connection = new SqlConnection(connectionString))
            {
                connection.Open();
                InsertOrUpdateEntityMaps(ed, connection);
                connection.Close();
            }
        }

        private void InsertOrUpdateEntityMaps(EntityDefinition ed, SqlConnection connection)
        {

            string script = string.Empty;

            // Null or empty Elements leave the script empty, so the file is not touched.
            if (ed.Elements != null && ed.Elements.Count() > 0)
            {
                foreach (var el in ed.Elements)
                {
                    var elMap = el.Mapping;
                    // Elements without a mapping are left out of both the table and the script.
                    if (elMap != null)
                    {

                        using (SqlCommand command = connection.CreateCommand())
                        {
                            // The existence check matches by property name or by table and field,
                            // and the UPDATE uses the same filter, so a row matched only by table
                            // and field takes the new property name.
                            command.CommandText = "IF EXISTS(SELECT [PropertyName] \r\n" +
                                                          @"                          FROM [FW_ENTITY_MAP]
                                                          WHERE EntityName = @EntityName AND 
                                                                (PropertyName = @PropertyName OR 
                                                                    (TableName = @TableName AND FieldName = @FieldName)))
                                                        BEGIN
                                                            UPDATE FW_ENTITY_MAP 
                                                                SET PropertyName = @PropertyName,
                                                                    TableName = @TableName,
                                                                    FieldName = @FieldName,
                                                                    PrimaryKey = @PrimaryKey,
                                                                    AllowNull = @AllowNull,
                                                                    TypeName = @TypeName,
                                                                    FieldStoreType = @FieldStoreType
                                                                WHERE EntityName = @EntityName AND 
                                                                      (PropertyName = @PropertyName OR 
                                                                          (TableName = @TableName AND FieldName = @FieldName))
                                                        END
                                                    ELSE
                                                        BEGIN
                                                            INSERT INTO FW_ENTITY_MAP 
                                                            (EntityName, PropertyName, TableName, FieldName, PrimaryKey, AllowNull, TypeName, FieldStoreType) 
                                                            VALUES
                                                            (@EntityName, @PropertyName, @TableName, @FieldName, @PrimaryKey, @AllowNull, @TypeName, @FieldStoreType)
                                                        END";

                            // Values come from the element and its mapping: PrimaryKey and
                            // AllowNull from the mapping's Features, TypeName from
                            // ActualFieldTypeName and FieldStoreType from GetFieldStoredType.
                            var parameter = command.CreateParameter();
                            parameter.ParameterName = "@EntityName";
                            parameter.Value = ed.EntityName;
                            command.Parameters.Add(parameter);
                            parameter = command.CreateParameter();
                            parameter.ParameterName = "@PropertyName";
                            parameter.Value = el.PropertyName;
                            command.Parameters.Add(parameter);
                            parameter = command.CreateParameter();
                            parameter.ParameterName = "@TableName";
                            parameter.Value = elMap.TableName;
                            command.Parameters.Add(parameter);
                            parameter = command.CreateParameter();
                            parameter.ParameterName = "@FieldName";
                            parameter.Value = elMap.FieldName;
                            command.Parameters.Add(parameter);
                            parameter = command.CreateParameter();
                            parameter.ParameterName = "@PrimaryKey";
                            parameter.Value = elMap.Features.PrimaryKey;
                            command.Parameters.Add(parameter);
                            parameter = command.CreateParameter();
                            parameter.ParameterName = "@AllowNull";
                            parameter.Value = elMap.Features.Nullable;
                            command.Parameters.Add(parameter);
                            parameter = command.CreateParameter();
                            parameter.ParameterName = "@TypeName";
                            parameter.Value = elMap.ActualFieldTypeName;
                            command.Parameters.Add(parameter);
                            parameter = command.CreateParameter();
                            parameter.ParameterName = "@FieldStoreType";
                            parameter.Value = elMap.GetFieldStoredType();
                            command.Parameters.Add(parameter);
                            // Each element's command runs and commits before the next element is
                            // handled. A failure partway through leaves the earlier elements saved
                            // and writes no script.
                            command.ExecuteNonQuery();
                        }
                        
                        // Entity and property names have their single quotes doubled before going
                        // into script literals; the boolean flags become 1 or 0.
                        string entityName = ed.EntityName.Replace("'", "''"), EntityElementPropertyName = el.PropertyName.Replace("'", "''");
                        string tableName = elMap.TableName, fieldName = elMap.FieldName;
                        int isPrimaryKey = elMap.Features.PrimaryKey ? 1 : 0;
                        int allowNull = elMap.Features.Nullable ? 1 : 0;
                        string typeName = elMap.ActualFieldTypeName;
                        int fieldStoreType = elMap.GetFieldStoredType();

                        // The script repeats the live existence filter but only inserts, so
                        // running it never changes an existing row. Example: with entity "E",
                        // property "P", table "T" and field "F", the block inserts only when E has
                        // no row named P and no row on T and F.
                        script += String.Format("" +
                            @"IF NOT EXISTS(SELECT PropertyName
          FROM [FW_ENTITY_MAP]
          WHERE EntityName = '{0}' AND
                (PropertyName = '{1}' OR
                (TableName = '{2}' AND FieldName = '{3}')))
    BEGIN
        INSERT INTO [FW_ENTITY_MAP] (EntityName, PropertyName, TableName, FieldName, PrimaryKey, AllowNull, TypeName, FieldStoreType) VALUES ('{0}', '{1}', '{2}', '{3}', {4}, {5}, '{6}', '{7}')
    END
",
                        entityName, EntityElementPropertyName, tableName, fieldName, isPrimaryKey, allowNull, typeName, fieldStoreType);
                    }
                }
            }

            // Written in one append per call, only after all live commands have succeeded.
            if (!string.IsNullOrEmpty(script))
            {
                using (StreamWriter sw = new StreamWriter(_generationPath, true))
                {
                    sw.WriteLine(script);
                }
            }
        }
    }
}
