/*
 * Persists the elements of an EntityDefinition into FW_ENTITY_ELEMENT and rebuilds that entity's
 * rows in FW_ENTITY_ELEMENT_LINKED. It also appends an insert-if-missing SQL script for the
 * elements to the shared generated script file. SaveEntityElements runs two steps in order on one
 * open connection: an upsert for each element, then a delete followed by fresh link inserts
 * derived from FW_ENTITY_MAP. Each command commits on its own, so a failure in the link step
 * leaves the element rows already written. PropertiesAlreadyMapped and FindMappedProperty are
 * lookups against FW_ENTITY_MAP; the first works on a caller's open connection, while the second
 * opens its own and requires exactly one match.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.IO;
using System.Linq;

namespace SolraDex.AlyCE.ReverseEngineeringFromDB
{
    internal class EntityElementDataMapper
    {
        /// <summary>
        /// Used by SaveEntityElements and FindMappedProperty, each of which opens and closes its
        /// own connection.
        /// </summary>
        private readonly string _connectionString;
        /// <summary>
        /// Static, so every instance shares one path. Each constructor overwrites it and the static
        /// insert method reads it, so an instance must be created before any save writes the
        /// script.
        /// </summary>
        private static string _generationPath;

        //Data access is made through a direct connection and a SqlCommand
        //This method is adopted due to bad performance of matix-base O/R mapping tool

        /// <summary>
        /// Initializes a new instance of the EntityElementDataMapper class.
        /// </summary>
        /// <param name="connectionString">The connection string.</param>
        public EntityElementDataMapper(string connectionString)
        {
            _connectionString = connectionString;
            // The SqlGenerationPath getter creates the GeneratedScripts folder under the root
            // directory when it is missing and returns the file inside it.
            _generationPath = ApplicationSettings.SqlGenerationPath;
        }

        /// <summary>
        /// This method open a SqlConnection, checks whether the EntityDefinitions elements
        /// already exists and store it into the database
        /// </summary>
        /// <param name="ed"></param>
        public void SaveEntityElements(EntityDefinition ed)
        {
            using (SqlConnection connection = new SqlConnection(_connectionString))
            {
                connection.Open();
                InsertOrUpdateEntityElements(ed, connection);

                // Runs after the element upsert on the same connection. It does not read the rows
                // just written, only FW_ENTITY_MAP and ed.FieldList.
                ReplaceEntityLinked(ed, connection);

                connection.Close();
            }
        }

        /// <summary>
        /// Finds the entityname and the property name of the given table.
        /// </summary>
        /// <param name="ed">The entity definition to search the table into.</param>
        /// <param name="connection">The open connection to be used to perform the SELECT.</param>
        /// <returns>
        /// A collection containing the entityname and the propertyname
        /// </returns>
        public static IEnumerable<string> PropertiesAlreadyMapped(EntityDefinition ed, SqlConnection connection)
        {

            // Can hold the same property name more than once when several map rows match one
            // element.
            List<string> results = new List<string>();
            using (SqlCommand command = connection.CreateCommand())
            {
                command.CommandText = "SELECT PropertyName, TableName, FieldName FROM FW_ENTITY_MAP WHERE EntityName = @EntityName";

                var parameter = command.CreateParameter();
                parameter.ParameterName = "@EntityName";
                parameter.Value = ed.EntityName;
                command.Parameters.Add(parameter);

                using (SqlDataReader reader = command.ExecuteReader())
                {
                    while (reader.Read())
                    {
                        string propertyName = reader.GetString(0);
                        string tableName = reader.GetString(1);
                        string fieldName = reader.GetString(2);

                        // A map row matches an element either through the element's mapping for
                        // that table and field, or through an exact, case-sensitive equality of
                        // property names. The first matching element wins, and rows that match
                        // nothing are dropped. Elements without a mapping can still match by name.
                        // GetString throws if any of the three columns is NULL.
                        var fond = ed.Elements.FirstOrDefault(el => (el.Mapping != null && el.Mapping.IsMapping(tableName, fieldName)) || el.PropertyName.Equals(propertyName));
                        if (fond != null) results.Add(fond.PropertyName);
                    }
                }
            }
            return results;
        }

        /// <summary>
        /// Inserts the or updates the database with the given EntityDefinition data.
        /// </summary>
        /// <param name="ed">The EntityDefinition object to be reflected into the database.</param>
        /// <param name="connection">The open connection to be used for insert/update operations.</param>
        private static void InsertOrUpdateEntityElements(EntityDefinition ed, SqlConnection connection)
        {

            string script = string.Empty;

            // With null or empty Elements no command runs and the script stays empty, so nothing
            // is appended to the file either.
            if (ed.Elements != null && ed.Elements.Count() > 0)
            {
                foreach (var el in ed.Elements)
                {
                    EntityElementMapping elMap = el.Mapping;
                    // Elements without a mapping are left out of both the database and the script.
                    if (elMap != null)
                    {
                        using (SqlCommand command = connection.CreateCommand())
                        {
                            // The upsert key is EntityName plus PropertyName. DescriptionId is
                            // taken from FW1A_TESTIITA by matching FW1A_OBBERA to the property
                            // name, and it is NULL when no row matches. An update leaves
                            // GetterModifier and SetterModifier as they are, while an insert sets
                            // both to 0.
                            command.CommandText = "IF EXISTS(SELECT [PropertyName] \r\n" +
                                                          @"                          FROM [FW_ENTITY_ELEMENT]
                                                          WHERE EntityName = @EntityName AND PropertyName = @PropertyName)
                                                        BEGIN
                                                            UPDATE [FW_ENTITY_ELEMENT]
                                                                SET  PropertyType = @PropertyType,
                                                                        IsEntityKey = @IsEntityKey,
                                                                        Mandatory = @Mandatory,
                                                                        DefaultValue = @DefaultValue,
                                                                        MaxLength = @MaxLength,
                                                                        Scale = @Scale,
                                                                        GEType = @GEType,
                                                                        ConcurencyStrategy = @ConcurencyStrategy,
                                                                        DescriptionId = (SELECT TOP 1 [FW1A_IDTESTO] FROM [FW1A_TESTIITA] WHERE FW1A_OBBERA = @PropertyName)
                                                                WHERE EntityName = @EntityName AND 
                                                                        PropertyName = @PropertyName
                                                        END
                                                    ELSE
                                                        BEGIN
                                                            INSERT INTO [FW_ENTITY_ELEMENT]
                                                                (EntityName, PropertyName, PropertyType, IsEntityKey, Mandatory, DefaultValue, MaxLength, Scale,
                                                                 GEType, ConcurencyStrategy, GetterModifier, SetterModifier, DescriptionId) 
                                                                VALUES (@EntityName, @PropertyName, @PropertyType, @IsEntityKey, @Mandatory, @DefaultValue, @MaxLength, @Scale,
                                                                        @GEType, @ConcurencyStrategy, 0, 0, (SELECT TOP 1 [FW1A_IDTESTO] FROM [FW1A_TESTIITA] WHERE FW1A_OBBERA = @PropertyName))                                       
                                                        END";

                            var parameter = command.CreateParameter();
                            parameter.ParameterName = "@EntityName";
                            parameter.Value = ed.EntityName;
                            command.Parameters.Add(parameter);
                            parameter = command.CreateParameter();
                            parameter.ParameterName = "@PropertyName";
                            parameter.Value = el.PropertyName;
                            command.Parameters.Add(parameter);
                            parameter = command.CreateParameter();
                            parameter.ParameterName = "@PropertyType";
                            parameter.Value = el.PropertyType;
                            command.Parameters.Add(parameter);
                            parameter = command.CreateParameter();
                            parameter.ParameterName = "@IsEntityKey";
                            parameter.Value = el.IsPrimaryKey;
                            command.Parameters.Add(parameter);
                            parameter = command.CreateParameter();
                            parameter.ParameterName = "@Mandatory";
                            parameter.Value = el.Mandatory;
                            command.Parameters.Add(parameter);
                            parameter = command.CreateParameter();
                            parameter.ParameterName = "@DefaultValue";
                            // Missing optional values are sent as DBNull, so the columns receive
                            // SQL NULL.
                            parameter.Value = el.DefaultValue == null ? DBNull.Value : (object)el.DefaultValue;
                            command.Parameters.Add(parameter);
                            parameter = command.CreateParameter();
                            parameter.ParameterName = "@MaxLength";
                            parameter.Value = el.MaxLength == null ? DBNull.Value : (object)el.MaxLength; ;
                            command.Parameters.Add(parameter);
                            parameter = command.CreateParameter();
                            parameter.ParameterName = "@Scale";
                            parameter.Value = el.Scale == null ? DBNull.Value : (object)el.Scale;
                            command.Parameters.Add(parameter);
                            parameter = command.CreateParameter();
                            parameter.ParameterName = "@GEType";
                            parameter.Value = el.GEType;
                            command.Parameters.Add(parameter);
                            parameter = command.CreateParameter();
                            parameter.ParameterName = "@ConcurencyStrategy";
                            parameter.Value = el.ConcurencyStrategy == null ? DBNull.Value : (object)el.ConcurencyStrategy;
                            command.Parameters.Add(parameter);
                            command.ExecuteNonQuery();
                        }

                        // Quotes are doubled so the values can sit inside string literals in the
                        // script; for example, a value it's becomes it''s.
                        string entityName = EscapeSqlLiteral(ed.EntityName), propertyName = EscapeSqlLiteral(el.PropertyName), propertyType = EscapeSqlLiteral(el.PropertyType);
                        int isPrimaryKey = el.IsPrimaryKey ? 1 : 0;
                        int mandatory = el.Mandatory ? 1 : 0;

                        // The default value is always written as a quoted string, so a default of
                        // 5 becomes '5'. An absent value becomes the bare word NULL.
                        string defaultValue = (el.DefaultValue == null) ? "NULL" : ("'" + EscapeSqlLiteral(el.DefaultValue.ToString()) + "'");
                        string maxLenth = ((el.MaxLength == null) ? "NULL" : el.MaxLength.ToString()).ToString();
                        string scale = (el.Scale == null) ? "NULL" : el.Scale.ToString();
                        string geType = el.GEType.ToString();
                        // Numeric and optional values are written unquoted; a null MaxLength,
                        // Scale or ConcurencyStrategy becomes NULL.
                        string concurency = (el.ConcurencyStrategy == null) ? "NULL" : el.ConcurencyStrategy.Value.ToString();

                        // Unlike the live command, the script only inserts missing rows and never
                        // updates existing ones, and it leaves out DescriptionId. The blocks for
                        // all mapped elements are concatenated before a single write.
                        script += String.Format("" +
                            @"IF NOT EXISTS(SELECT PropertyName
          FROM [FW_ENTITY_ELEMENT]
          WHERE EntityName = '{0}' AND PropertyName = '{1}')
    BEGIN
        INSERT INTO [FW_ENTITY_ELEMENT] (EntityName, PropertyName, PropertyType, IsEntityKey, Mandatory, DefaultValue, MaxLength, Scale, GEType, ConcurencyStrategy,  GetterModifier, SetterModifier) VALUES ('{0}', '{1}', '{2}', {3}, {4}, {5}, {6}, {7}, {8}, {9}, 0, 0)
    END
", entityName, propertyName, propertyType, isPrimaryKey, mandatory, defaultValue, maxLenth, scale, geType, concurency);
                    }
                }
            }

            // The StreamWriter opens in append mode, so the file keeps growing across calls and is
            // shared with the other mappers that use the same path.
            if (!string.IsNullOrEmpty(script))
            {
                using (StreamWriter sw = new StreamWriter(_generationPath, true))
                {
                    sw.WriteLine(script);
                }
            }
        }

        /// <summary>
        /// Doubles single quotes. A null value passes through, and String.Format then renders it as
        /// empty text, which gives '' in the script.
        /// </summary>
        private static string EscapeSqlLiteral(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }

        private Dictionary<string, string> propertiesByField(SqlConnection connection, IList<string> fields)
        {
            var result = new Dictionary<string, string>();
            using (SqlCommand command = connection.CreateCommand())
            {
                var parameterNames = new List<string>();
                for (int index = 0; index < fields.Count; index++)
                {
                    var parameterName = "@Field" + index;
                    parameterNames.Add(parameterName);
                    command.Parameters.AddWithValue(parameterName, fields[index] ?? string.Empty);
                }
                // An empty field list still gets one placeholder so the IN list is never empty,
                // which SQL Server would reject as a syntax error. The placeholder matches only
                // rows whose FieldName is an empty string.
                if (parameterNames.Count == 0)
                {
                    parameterNames.Add("@Field0");
                    command.Parameters.AddWithValue("@Field0", string.Empty);
                }
                command.CommandText = string.Format(@"SELECT [EntityName],[PropertyName] FROM [FW_ENTITY_MAP] WHERE [FieldName] IN ({0})", string.Join(",", parameterNames));
                var reader = command.ExecuteReader();
                while (reader.Read())
                {
                    string entityName = reader.GetString(0);
                    string property = reader.GetString(1);
                    result[property] = entityName;
                }
                reader.Close();
            }
            return result;
        }

        private void ReplaceEntityLinked(EntityDefinition ed, SqlConnection connection)
        {

            // ok, here the 4gl weirdness comes to the spotlight
            // for every dataitem belogging to this entity we
            // save the property-entity that this dataitem is linked to
            // this is make both for normal and custom properties

            // delete priors

            using (SqlCommand command = connection.CreateCommand())
            {
                // Removing the earlier links first makes each save replace this entity's link set
                // rather than add to it.
                command.CommandText = "DELETE FROM FW_ENTITY_ELEMENT_LINKED WHERE EntityNameRoot=@EntityNameRoot";
                var parameter = command.CreateParameter();
                parameter.ParameterName = "@EntityNameRoot";
                parameter.Value = ed.EntityName;
                command.Parameters.Add(parameter);
                command.ExecuteNonQuery();
            }

            // One command is prepared once and executed once per link, with only the two linked
            // values changing between executions.
            using (SqlCommand command = connection.CreateCommand())
            {
                command.CommandText = "INSERT INTO FW_ENTITY_ELEMENT_LINKED\r\n" +
                                                @"                              (EntityNameRoot, EntityNameLinked,PropertyNameLinked) VALUES
                                                    (@EntityNameRoot , @EntityNameLinked, @PropertyNameLinked)";
                var p = command.CreateParameter();
                p.ParameterName = "@EntityNameRoot";
                p.Value = ed.EntityName;
                command.Parameters.Add(p);
                var linkedEntity = command.CreateParameter();
                linkedEntity.ParameterName = "@EntityNameLinked";
                command.Parameters.Add(linkedEntity);
                var linkedProperty = command.CreateParameter();
                linkedProperty.ParameterName = "@PropertyNameLinked";
                command.Parameters.Add(linkedProperty);
                // Example: a map row with EntityName "Orders", PropertyName "Code" and FieldName
                // "F1", with "F1" in ed.FieldList, yields a link row of the root entity, "Orders"
                // and "Code".
                var result = propertiesByField(connection, ed.FieldList);
                // When no map rows match, nothing is inserted, and the entity is left with no link
                // rows after the delete.
                foreach (var item in result)
                {
                    var field = item.Key;
                    var entity = item.Value;
                    linkedEntity.Value = entity;
                    linkedProperty.Value = field;
                    command.ExecuteNonQuery();
                }

            }

        }

        /// <summary>
        /// Returns the single PropertyName mapped to the given table and field, using a connection
        /// of its own.
        /// </summary>
        internal string FindMappedProperty(string tableName, string fieldName)
        {
            string propertyName = null;
            using (SqlConnection connection = new SqlConnection(_connectionString))
            {
                connection.Open();
                using (SqlCommand command = connection.CreateCommand())
                {
                    command.CommandText = "SELECT [PropertyName] FROM FW_ENTITY_MAP WHERE TableName = @TableName AND FieldName = @FieldName";
                    var p = command.CreateParameter();
                    p.ParameterName = "@TableName";
                    p.Value = tableName;
                    command.Parameters.Add(p);

                    p = command.CreateParameter();
                    p.ParameterName = "@FieldName";
                    p.Value = fieldName;
                    command.Parameters.Add(p);

                    using (var reader = command.ExecuteReader())
                    {
                        // All rows are read so the count is exact. propertyName holds the last one
                        // read, but it is returned only when the count is one; zero matches or
                        // more than one throws, naming the table and field.
                        int count = 0;
                        while (reader.Read())
                        {
                            propertyName = reader.GetString(0);
                            count++;
                        }
                        if (count > 1)
                        {
                            throw new Exception("Too many property mapped on " + tableName + " " + fieldName);
                        }
                        else if (count == 0)
                        {
                            throw new Exception("No property mapped on " + tableName + " " + fieldName);
                        }
                    }
                }
                connection.Close();
            }
            return propertyName;
        }
    }
}
