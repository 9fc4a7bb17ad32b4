/*
 * Gives the names for component-group metadata. DatabaseInformations holds the
 * FW_META_COMPONENT_GROUP table and five column names. Informations holds the descriptor name
 * MetadataComponentGroup, its set name, a property name equal to each column string, and
 * MetaComponents, which has no column behind it.
 */
namespace SolraDex.AlyCE.MetaData.Constants
{
    /// <summary>
    /// Not static, though it has no members of its own; the strings live in the two nested static
    /// classes.
    /// </summary>
    public class MetadataComponentGroup
    {
        #region Database Information

        public static class DatabaseInformations
        {
            /// <summary>
            /// The table; the five constants below are its columns.
            /// </summary>
            public const string TableName = "FW_META_COMPONENT_GROUP";

            public const string CustomizationLevel = "CustomizationLevel";

            public const string Description = "Description";

            /// <summary>
            /// GroupName is also a column of FW_META_COMPONENT, spelled the same way in
            /// MetadataComponent.
            /// </summary>
            public const string GroupName = "GroupName";

            public const string IsRemoved = "IsRemoved";

            /// <summary>
            /// VersionTS keeps the capital S used by MetadataComponent.
            /// </summary>
            public const string VersionTS = "VersionTS";
        }
        #endregion Database Information

        #region Descriptors

        #region Entity Information

        /// <summary>
        /// Defines the informations for descriptor MetadataComponentGroup.
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// EntityName
            /// </summary>
            public const string EntityName = "MetadataComponentGroup";

            /// <summary>
            /// EntitySetName
            /// </summary>
            public const string EntitySetName = "MetadataComponentGroupSet";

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
            /// MetaComponents
            /// </summary>
            public const string MetaComponents = "MetaComponents";
        }
        #endregion Entity Information
        #endregion Descriptors
    }
}
