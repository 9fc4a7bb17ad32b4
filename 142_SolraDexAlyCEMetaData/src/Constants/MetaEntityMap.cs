/*
 * Collects string constants for the entity-map record under two nested static classes.
 * DatabaseInformations holds the FW_ENTITY_MAP table name and its column names. Informations holds
 * the descriptor name MetaEntityMap, the set name MetaEntityMapSet, one property name per column,
 * and Parent. All of them are const, so C# copies each value into every assembly that reads it,
 * and a changed string takes effect there only after that assembly is rebuilt.
 */
namespace SolraDex.AlyCE.MetaData.Constants
{
    /// <summary>
    /// Has no members of its own; callers reach the strings only through the two nested classes.
    /// </summary>
    public class MetaEntityMap
    {
        #region Database Information

        public static class DatabaseInformations
        {
            /// <summary>
            /// This is the table itself. The Tablename member further down is a column whose string
            /// is TableName, and the two members differ only in the case of one letter.
            /// </summary>
            public const string TableName = "FW_ENTITY_MAP";

            /// <summary>
            /// Column strings capitalise each word (AllowNull, PrimaryKey), whereas the matching
            /// Informations strings do not (Allownull, Primarykey), so a case-sensitive lookup
            /// cannot use one set for the other.
            /// </summary>
            public const string Allownull = "AllowNull";

            public const string Entityname = "EntityName";

            public const string Fieldname = "FieldName";

            public const string Fieldstoretype = "FieldStoreType";

            public const string Isremoved = "IsRemoved";

            public const string Primarykey = "PrimaryKey";

            public const string Propertyname = "PropertyName";

            public const string Tablename = "TableName";

            public const string Typename = "TypeName";

            /// <summary>
            /// Spelled VersionTs here, while MetadataEntityMap.DatabaseInformations, which names
            /// the same table, spells this column VersionTS; a case-sensitive comparison treats the
            /// two as different strings.
            /// </summary>
            public const string Versionts = "VersionTs";
        }
        #endregion Database Information

        #region Descriptors

        #region Entity Information

        /// <summary>
        /// Defines the informations for descriptor MetaEntityMap.
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// EntityName
            /// </summary>
            public const string EntityName = "MetaEntityMap";

            /// <summary>
            /// EntitySetName
            /// </summary>
            public const string EntitySetName = "MetaEntityMapSet";

            /// <summary>
            /// Allownull
            /// </summary>
            public const string Allownull = "Allownull";

            /// <summary>
            /// Entityname
            /// </summary>
            public const string Entityname = "Entityname";

            /// <summary>
            /// Fieldname
            /// </summary>
            public const string Fieldname = "Fieldname";

            /// <summary>
            /// Fieldstoretype
            /// </summary>
            public const string Fieldstoretype = "Fieldstoretype";

            /// <summary>
            /// Isremoved
            /// </summary>
            public const string Isremoved = "Isremoved";

            /// <summary>
            /// Primarykey
            /// </summary>
            public const string Primarykey = "Primarykey";

            /// <summary>
            /// Propertyname
            /// </summary>
            public const string Propertyname = "Propertyname";

            /// <summary>
            /// Tablename
            /// </summary>
            public const string Tablename = "Tablename";

            /// <summary>
            /// Typename
            /// </summary>
            public const string Typename = "Typename";

            /// <summary>
            /// Versionts
            /// </summary>
            public const string Versionts = "Versionts";

            /// <summary>
            /// Parent
            /// </summary>
            public const string Parent = "Parent";
        }
        #endregion Entity Information
        #endregion Descriptors
    }
}
