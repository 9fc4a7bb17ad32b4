using System.Collections.Generic;
using System.Diagnostics;
using SolraDex.AlyCE.EdmxGenerator;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities;

namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Edmx
{
    /// <summary>
    ///     Represents a property in the store
    /// </summary>
    [DebuggerDisplay("Name = {Name}, Type = {Type}, Table = {TableName}")]
    public class EntityProperty : PropertyBase
    {
        /// <summary>
        ///     Constructor
        /// </summary>
        public EntityProperty()
        {
            // Starts empty, so a property with no foreign keys has an empty list rather than null.
            ForeignKeyInfos = new List<ForeignKeyInfo>();
        }

        /// <summary>
        ///     Name of the source table the property is coming from
        /// </summary>
        public string TableName { get; set; }

        /// <summary>
        ///     Name of the field in the source table
        /// </summary>
        public string FieldName { get; set; }

        /// <summary>
        ///     Whether the type of the property is nullable or not
        /// </summary>
        public bool AllowNulls { get; set; }

        /// <summary>
        ///     Whether the source field of the property is nullable or not
        /// </summary>
        public bool AllowDbNulls { get; set; }
        
        /// <summary>
        ///     Whether or not the source field is a primary key
        /// </summary>
        public bool IsDbKey { get; set; }

        /// <summary>
        ///     The CLR type as recognized by Entity Framework
        /// </summary>
        public string StoreType { get; set; }

        /// <summary>
        ///     Pattern for the store to generate values for the column.
        /// </summary>
        public StoreGeneratedPatternEnum StoreGeneratedPattern { get; set; }

        /// <summary>
        ///     Default value of the datatype
        /// </summary>
        public string DefaultValue { get; set; }

        /// <summary>
        ///     The logical type of the property (scalar, enum, relation)
        /// </summary>
        public PropertyType PropertyType { get; set; }

        /// <summary>
        ///     Whether or not it is a fixed length field. Used with strings
        /// </summary>
        public bool FixedLength { get; set; }
        
        /// <summary>
        ///     Maximum allowed length of the field. Used with strings
        /// </summary>
        public int MaxLength { get; set; }

        /// <summary>
        ///     Whether it is unicode or not. Used with strings
        /// </summary>
        public string Unicode { get; set; }

        /// <summary>
        ///     Precision fo the source field.
        ///     For some database providers, if DateTime has no values, the precision is 9.
        ///     When generate Unit Test, precision needs to be set to 7 to avoid
        ///     the errors as "10000().00000 sec" in sql server but the test result is "10000().0000000 sec"
        /// </summary>
        public int Precision { get; set; }

        /// <summary>
        ///     List of the foreign keys referencing the table for this property's source field
        /// </summary>
        public ICollection<ForeignKeyInfo> ForeignKeyInfos { get; private set; }

        /// <summary>
        ///     Dictates whether or not Entity Framework intercepts changes made on this property.
        ///     Unless the source field is a timestamp or concurrency token field this should be set to None
        /// </summary>
        public ConcurrencyModeEnum ConcurrencyMode { get; set; }
    }
}
