/*
 * Gives the names for the entity-map record under the descriptor name MetadataEntityMap.
 * DatabaseInformations names FW_ENTITY_MAP, the same table MetaEntityMap names, with the same
 * column strings except VersionTS, which MetaEntityMap spells VersionTs. The member names differ,
 * so the two classes cannot be swapped in source. Informations holds the set name
 * MetadataEntityMapSet, a property name per column, and Parent.
 */
namespace SolraDex.AlyCE.MetaData.Constants
{
    /// <summary>
    /// Non-static holder; callers use only the nested classes.
    /// </summary>
    public class MetadataEntityMap
    {
        #region Database Information

        public static class DatabaseInformations
        {
            /// <summary>
            /// The table. The member Tablename below is a column whose string is TableName, and it
            /// differs from this member only in the case of one letter.
            /// </summary>
            public const string TableName = "FW_ENTITY_MAP";

            public const string AllowNull = "AllowNull";

            /// <summary>
            /// The member is EntityNameDef and the column string is EntityName, while
            /// Informations.EntityNameDef is the string EntityNameDef; MetadataEntityDefinition and
            /// MetadataEntityElement follow the same pattern.
            /// </summary>
            public const string EntityNameDef = "EntityName";

            /// <summary>
            /// The member Fieldname maps to the column FieldName, while Informations.Fieldname is
            /// the string Fieldname. Primarykey and Tablename follow the same split: a PrimaryKey
            /// or TableName column, and a property string with a lowercase second word.
            /// </summary>
            public const string Fieldname = "FieldName";

            /// <summary>
            /// FieldStoreType shares its name with the FieldStoreType enum in the Descriptors
            /// namespace; the constants link the two by name only.
            /// </summary>
            public const string FieldStoreType = "FieldStoreType";

            public const string IsRemoved = "IsRemoved";

            public const string Primarykey = "PrimaryKey";

            public const string PropertyName = "PropertyName";

            public const string Tablename = "TableName";

            public const string TypeName = "TypeName";

            public const string VersionTS = "VersionTS";
        }
        #endregion Database Information

        #region Descriptors

        #region Entity Information

        /// <summary>
        /// Defines the informations for descriptor MetadataEntityMap.
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// EntityName
            /// </summary>
            public const string EntityName = "MetadataEntityMap";

            /// <summary>
            /// EntitySetName
            /// </summary>
            public const string EntitySetName = "MetadataEntityMapSet";

            /// <summary>
            /// AllowNull
            /// </summary>
            public const string AllowNull = "AllowNull";

            /// <summary>
            /// EntityNameDef
            /// </summary>
            public const string EntityNameDef = "EntityNameDef";

            /// <summary>
            /// Fieldname
            /// </summary>
            public const string Fieldname = "Fieldname";

            /// <summary>
            /// FieldStoreType
            /// </summary>
            public const string FieldStoreType = "FieldStoreType";

            /// <summary>
            /// IsRemoved
            /// </summary>
            public const string IsRemoved = "IsRemoved";

            /// <summary>
            /// Primarykey
            /// </summary>
            public const string Primarykey = "Primarykey";

            /// <summary>
            /// PropertyName
            /// </summary>
            public const string PropertyName = "PropertyName";

            /// <summary>
            /// Tablename
            /// </summary>
            public const string Tablename = "Tablename";

            /// <summary>
            /// TypeName
            /// </summary>
            public const string TypeName = "TypeName";

            /// <summary>
            /// VersionTS
            /// </summary>
            public const string VersionTS = "VersionTS";

            /// <summary>
            /// Parent
            /// </summary>
            public const string Parent = "Parent";
        }
        #endregion Entity Information
        #endregion Descriptors
    }
}
