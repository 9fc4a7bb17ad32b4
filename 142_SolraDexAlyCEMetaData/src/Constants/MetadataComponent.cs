/*
 * Gives the names for component metadata. DatabaseInformations holds the FW_META_COMPONENT table
 * and six column names. Informations holds the descriptor name MetadataComponent, the set name
 * MetadataComponentSet, a property name identical to each column string, and Parent, which has no
 * column behind it.
 */
namespace SolraDex.AlyCE.MetaData.Constants
{
    /// <summary>
    /// Static, like MetadataBiz, so it has no instances; the nested classes hold every string.
    /// </summary>
    public static class MetadataComponent
    {
        #region Database Information

        public static class DatabaseInformations
        {
            /// <summary>
            /// The table name; the constants after it are its columns.
            /// </summary>
            public const string TableName = "FW_META_COMPONENT";

            public const string ComponentName = "ComponentName";

            /// <summary>
            /// CustomizationLevel, Description, GroupName, IsRemoved and VersionTS recur with
            /// identical strings in FW_META_COMPONENT_GROUP; ComponentName is the one column this
            /// table adds to that list.
            /// </summary>
            public const string CustomizationLevel = "CustomizationLevel";

            public const string Description = "Description";

            public const string GroupName = "GroupName";

            public const string IsRemoved = "IsRemoved";

            /// <summary>
            /// Spelled VersionTS, as in the other Metadata classes that have this column;
            /// MetaEntityMap spells its version column VersionTs.
            /// </summary>
            public const string VersionTS = "VersionTS";
        }
        #endregion Database Information

        #region Descriptors

        #region Entity Information

        /// <summary>
        /// Defines the informations for descriptor MetadataComponent.
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// EntityName
            /// </summary>
            public const string EntityName = "MetadataComponent";

            /// <summary>
            /// EntitySetName
            /// </summary>
            public const string EntitySetName = "MetadataComponentSet";

            /// <summary>
            /// ComponentName
            /// </summary>
            public const string ComponentName = "ComponentName";

            /// <summary>
            /// CustomizationLevel
            /// </summary>
            public const string CustomizationLevel = "CustomizationLevel";

            /// <summary>
            /// Description
            /// </summary>
            public const string Description = "Description";

            /// <summary>
            /// GroupName
            /// </summary>
            public const string GroupName = "GroupName";

            /// <summary>
            /// IsRemoved
            /// </summary>
            public const string IsRemoved = "IsRemoved";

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
