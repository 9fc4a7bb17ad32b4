/*
 * Gives the names for the property pairs of internal relations. DatabaseInformations holds the
 * FW_INTERNAL_RELATIONS_PROPS table and seven column names. Informations holds the descriptor name
 * MetadataInternalRelationsProps, its set name, a property name equal to each column string, and
 * three names with no column: Parent, PrincipalProperty and DependentProperty.
 */
namespace SolraDex.AlyCE.MetaData.Constants
{
    /// <summary>
    /// Non-static holder with no members of its own.
    /// </summary>
    public class MetadataInternalRelationsProps
    {
        #region Database Information

        public static class DatabaseInformations
        {
            /// <summary>
            /// The table; the constants below are its columns.
            /// </summary>
            public const string TableName = "FW_INTERNAL_RELATIONS_PROPS";

            /// <summary>
            /// DependentEntityName, InternalRelationName and PrincipalEntityName have the same
            /// strings as columns of FW_ENTITY_INTERNAL_RELATIONS.
            /// </summary>
            public const string DependentEntityName = "DependentEntityName";

            /// <summary>
            /// DependentPropertyName and PrincipalPropertyName give one property column per side,
            /// beside the matching DependentEntityName and PrincipalEntityName columns.
            /// </summary>
            public const string DependentPropertyName = "DependentPropertyName";

            public const string InternalRelationName = "InternalRelationName";

            public const string IsRemoved = "IsRemoved";

            public const string PrincipalEntityName = "PrincipalEntityName";

            /// <summary>
            /// PrincipalPropertyName has the same string as in FW_EXTERNAL_RELATIONS_PROPS.
            /// </summary>
            public const string PrincipalPropertyName = "PrincipalPropertyName";

            /// <summary>
            /// VersionTS with a capital S, as in the external property-pair table.
            /// </summary>
            public const string VersionTS = "VersionTS";
        }
        #endregion Database Information

        #region Descriptors

        #region Entity Information

        /// <summary>
        /// Defines the informations for descriptor MetadataInternalRelationsProps.
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// EntityName
            /// </summary>
            public const string EntityName = "MetadataInternalRelationsProps";

            /// <summary>
            /// EntitySetName
            /// </summary>
            public const string EntitySetName = "MetadataInternalRelationsPropsSet";

            /// <summary>
            /// DependentEntityName
            /// </summary>
            public const string DependentEntityName = "DependentEntityName";

            /// <summary>
            /// DependentPropertyName
            /// </summary>
            public const string DependentPropertyName = "DependentPropertyName";

            /// <summary>
            /// InternalRelationName
            /// </summary>
            public const string InternalRelationName = "InternalRelationName";

            /// <summary>
            /// IsRemoved
            /// </summary>
            public const string IsRemoved = "IsRemoved";

            /// <summary>
            /// PrincipalEntityName
            /// </summary>
            public const string PrincipalEntityName = "PrincipalEntityName";

            /// <summary>
            /// PrincipalPropertyName
            /// </summary>
            public const string PrincipalPropertyName = "PrincipalPropertyName";

            /// <summary>
            /// VersionTS
            /// </summary>
            public const string VersionTS = "VersionTS";

            /// <summary>
            /// Parent
            /// </summary>
            public const string Parent = "Parent";

            /// <summary>
            /// PrincipalProperty
            /// </summary>
            public const string PrincipalProperty = "PrincipalProperty";

            /// <summary>
            /// DependentProperty
            /// </summary>
            public const string DependentProperty = "DependentProperty";
        }
        #endregion Entity Information
        #endregion Descriptors
    }
}
