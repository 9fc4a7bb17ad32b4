/*
 * Gives the names for the biz metadata record. DatabaseInformations holds the FW_META_BIZ table
 * and six column names. Informations holds the descriptor name MetadataBiz, the set name
 * MetadataBizSet, and a property name for each column, spelled exactly as the column. Informations
 * here has no Parent entry, unlike the entity-map, component and entity-element classes.
 */
namespace SolraDex.AlyCE.MetaData.Constants
{
    /// <summary>
    /// Declared static, so it cannot be instantiated or subclassed; only the nested classes carry
    /// members.
    /// </summary>
    public static class MetadataBiz
    {
        #region Database Information

        public static class DatabaseInformations
        {
            /// <summary>
            /// The table; every other constant in this class is a column of it.
            /// </summary>
            public const string TableName = "FW_META_BIZ";

            public const string BaseClassName = "BaseClassName";

            public const string BizName = "BizName";

            /// <summary>
            /// ComponentName is also a column of FW_META_COMPONENT, with the same string in
            /// MetadataComponent.
            /// </summary>
            public const string ComponentName = "ComponentName";

            public const string EmbeddedBizType = "EmbeddedBizType";

            public const string IsRemoved = "IsRemoved";

            public const string RootEntityName = "RootEntityName";
        }
        #endregion Database Information

        #region Descriptors

        #region Entity Information

        /// <summary>
        /// Defines the informations for descriptor MetadataBiz.
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// EntityName
            /// </summary>
            public const string EntityName = "MetadataBiz";

            /// <summary>
            /// EntitySetName
            /// </summary>
            public const string EntitySetName = "MetadataBizSet";

            /// <summary>
            /// BaseClassName
            /// </summary>
            public const string BaseClassName = "BaseClassName";

            /// <summary>
            /// BizName
            /// </summary>
            public const string BizName = "BizName";

            /// <summary>
            /// ComponentName
            /// </summary>
            public const string ComponentName = "ComponentName";

            /// <summary>
            /// EmbeddedBizType
            /// </summary>
            public const string EmbeddedBizType = "EmbeddedBizType";

            /// <summary>
            /// IsRemoved
            /// </summary>
            public const string IsRemoved = "IsRemoved";

            /// <summary>
            /// RootEntityName
            /// </summary>
            public const string RootEntityName = "RootEntityName";
        }
        #endregion Entity Information
        #endregion Descriptors
    }
}
