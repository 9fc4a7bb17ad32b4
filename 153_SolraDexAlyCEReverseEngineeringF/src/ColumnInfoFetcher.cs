/*
 * Reads the column metadata of one SQL Server table or view from the system catalog and turns each
 * column into an EntityElement with its type, nullability, key and size features. FetchColumns
 * first asks FindPrimaryKeyColumns for the key column names on a connection of its own, then opens
 * a second connection to list the columns and marks each one whose name is in that key list. For
 * custom entries, columns whose names follow a two-digit pattern are set aside in PropertyLinked
 * instead of becoming elements, so PropertyLinked reflects only the latest FetchColumns call.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;

namespace SolraDex.AlyCE.ReverseEngineeringFromDB
{
    public class ColumnInfoFetcher
    {
        /// <summary>
        /// Used to open a new connection for each query; the constructor rejects a null or empty
        /// value.
        /// </summary>
        private readonly string _connectionString;

        public ColumnInfoFetcher(string connectionString)
        {
            if (string.IsNullOrEmpty(connectionString)) throw new ArgumentNullException("connectionString");
            _connectionString = connectionString;
        }

        /// <summary>
        /// Names of the columns set aside by the last FetchColumns call. It is null until a call
        /// completes, and each call replaces it rather than adding to it.
        /// </summary>
        public IList<string> PropertyLinked { get; private set; }

        public IEnumerable<EntityElement> FetchColumns(TablesEntityPair rowData)
        {
            var tableName = rowData.TableName;
            // Key columns are fetched before the column query so every row can be tested against
            // them. For a view the list is empty, because views carry no primary key index.
            var pk = FindPrimaryKeyColumns(tableName);

            IList<EntityElement> elements = new List<EntityElement>();
            IList<string> links = new List<string>();

            using (var con = new SqlConnection(_connectionString))
            {
                con.Open();
                using (var cmd = con.CreateCommand())
                {
                    // Joining on both system_type_id and user_type_id gives one type row per
                    // column, so alias types appear under their alias name. The OR lets the same
                    // query serve a user table or a view with that name.
                    cmd.CommandText = @"select c.name, ty.name, c.max_length, c.is_nullable, object_definition(c.default_object_id), c.scale, c.precision, c.is_identity, c.is_computed
from sys.columns c 
left outer join sys.tables t on t.object_id = c.object_id 
left outer join sys.views v on v.object_id = c.object_id 
inner join sys.types ty on ty.system_type_id = c.system_type_id and ty.user_type_id = c.user_type_id  
where
(t.name = @TableName and t.type = 'U') OR 
(v.name = @TableName and v.type = 'V')";

                    var par = cmd.CreateParameter();
                    par.ParameterName = "@TableName";
                    par.Value = tableName;
                    cmd.Parameters.Add(par);
                    using (var reader = cmd.ExecuteReader())
                    {
                        while (reader.Read())
                        {
                            var propertyName = reader.GetString(0);


                            if (rowData.IsCustom)
                            {
                                // Example for custom entries: "AB12_CODE" has first five
                                // characters "AB12_", which end in an underscore. The first four,
                                // "AB12", are kept, and the characters at index 2 and 3, "12",
                                // parse as a number, so the column goes into the linked list and
                                // is not mapped. "ABCD_X" gives "CD", which does not parse, so it
                                // stays a normal element. Names of five characters or fewer never
                                // qualify.
                                if (propertyName.Length > 5)
                                {
                                    var suffix = propertyName.Substring(0, 5);
                                    if (suffix.EndsWith("_"))
                                    {
                                        suffix = suffix.Substring(0, 4);
                                        var part = suffix.Substring(2, 2);
                                        int num;
                                        if (Int32.TryParse(part, out num))
                                        {
                                            links.Add(propertyName);
                                            continue;
                                        }
                                    }
                                }
                            }

                            // Custom entries keep the raw column name as the property name; all
                            // others go through NamingConvention.
                            string name;
                            if (rowData.IsCustom)
                            {
                                name = propertyName;
                            }
                            else
                            {
                                name = NamingConvention.BuildPropertyName(propertyName);
                            }

                            // Ordinals follow the SELECT list: 1 is the type name, 2 max_length, 3
                            // is_nullable, 5 scale, 6 precision and 7 is_identity. max_length is a
                            // smallint counted in bytes and is -1 for max types, while scale and
                            // precision are tinyints, hence GetInt16 and GetByte. PrimaryKey
                            // compares the raw column name, not the converted property name.
                            var features = new EntityElementMapping.FieldFeatures
                            {
                                DBTypeName = reader.GetString(1),
                                Nullable = reader.GetBoolean(3),
                                PrimaryKey = pk.Contains(propertyName),
                                IsIdentity = reader.GetBoolean(7),
                                Scale = reader.GetByte(5),
                                Precision = reader.GetByte(6),
                                MaxLength = reader.GetInt16(2)
                            };

                            // The mapping keeps the raw table and column names, even when the
                            // property name was converted.
                            var mapping = new EntityElementMapping(tableName, propertyName, features);
                            var el = new EntityElement(name, mapping);
                            elements.Add(el);
                        }
                    }
                }
                con.Close();
            }
            // Assigned only after the reader finishes, so if the query throws, PropertyLinked
            // keeps its previous value.
            PropertyLinked = links;
            return elements.ToArray();
        }

        /// <summary>
        /// Returns the key column names of the object that OBJECT_ID resolves for the name. The
        /// array is empty when no object or no primary key is found.
        /// </summary>
        private IEnumerable<string> FindPrimaryKeyColumns(string tableName)
        {
            List<string> cols = new List<string>();
            using (SqlConnection con = new SqlConnection(_connectionString))
            {
                using (SqlCommand cmd = con.CreateCommand())
                {
                    cmd.CommandText = @"SELECT c.name AS column_name
								            FROM sys.indexes AS i 
								            INNER JOIN sys.index_columns AS ic ON i.object_id = ic.object_id AND i.index_id = ic.index_id 
								            INNER JOIN sys.columns AS c        ON ic.object_id = c.object_id AND c.column_id = ic.column_id 
								            WHERE i.is_primary_key = 1 AND i.object_id = OBJECT_ID(@TableName);";

                    var par = cmd.CreateParameter();
                    par.ParameterName = "@TableName";
                    par.Value = tableName;
                    cmd.Parameters.Add(par);
                    // The connection is opened only after the command and its parameter are ready.
                    con.Open();
                    using (var reader = cmd.ExecuteReader())
                    {
                        var colindex = reader.GetOrdinal("column_name");
                        while (reader.Read())
                        {
                            cols.Add(reader.GetString(colindex));
                        }
                    }
                    con.Close();
                }
            }
            return cols.ToArray();
        }
    }
}
