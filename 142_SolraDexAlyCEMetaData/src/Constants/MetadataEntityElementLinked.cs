/*
 * Gives the names for linked-element metadata. DatabaseInformations holds the
 * FW_ENTITY_ELEMENT_LINKED table and five column names. Informations holds the descriptor name
 * MetadataEntityElementLinked, its set name, a property name equal to each column string, and
 * Parent.
 */
namespace SolraDex.AlyCE.MetaData.Constants
{
    /// <summary>
    /// No members of its own; callers use the nested classes.
    /// </summary>
    public class MetadataEntityElementLinked
    {
        #region Database Information

        public static class DatabaseInformations
        {
            /// <summary>
            /// The table; the rest are its columns. Elsewhere in these constants, only
            /// MetadataEntityElement.Informations mentions linked elements, through its
            /// EntityElementLinkeds name.
            /// </summary>
            public const string TableName = "FW_ENTITY_ELEMENT_LINKED";

            public const string EntityNameLinked = "EntityNameLinked";

            /// <summary>
            /// EntityNameRoot, EntityNameLinked and PropertyNameLinked are the entity and property
            /// columns here; the table has no plain EntityName or PropertyName column.
            /// </summary>
            public const string EntityNameRoot = "EntityNameRoot";

            /// <summary>
            /// Id is the only column literally named Id across the tables in these constants.
            /// </summary>
            public const string Id = "Id";

            public const string IsRemoved = "IsRemoved";

            public const string PropertyNameLinked = "PropertyNameLinked";
        }
        #endregion Database Information

        #region Descriptors

        #region Entity Information

        /// <summary>
        /// Defines the informations for descriptor MetadataEntityElementLinked.
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// EntityName
            /// </summary>
            public const string EntityName = "MetadataEntityElementLinked";

            /// <summary>
            /// EntitySetName
            /// </summary>
            public const string EntitySetName = "MetadataEntityElementLinkedSet";

            /// <summary>
            /// EntityNameLinked
            /// </summary>
            public const string EntityNameLinked = "EntityNameLinked";

            /// <summary>
            /// EntityNameRoot
            /// </summary>
            public const string EntityNameRoot = "EntityNameRoot";

            /// <summary>
            /// Id
            /// </summary>
            public const string Id = "Id";

            /// <summary>
            /// IsRemoved
            /// </summary>
            public const string IsRemoved = "IsRemoved";

            /// <summary>
            /// PropertyNameLinked
            /// </summary>
            public const string PropertyNameLinked = "PropertyNameLinked";

            /// <summary>
            /// Parent
            /// </summary>
            public const string Parent = "Parent";
        }
        #endregion Entity Information
        #endregion Descriptors
    }
}
