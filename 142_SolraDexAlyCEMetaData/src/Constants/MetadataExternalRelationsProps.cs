/*
 * Gives the names for the property pairs of external relations. DatabaseInformations holds the
 * FW_EXTERNAL_RELATIONS_PROPS table and seven column names. Informations holds the descriptor name
 * MetadataExternalRelationsProps, its set name, a property name equal to each column string, and
 * three names with no column: Parent, PrincipaProperty and ExternalProperty.
 */
namespace SolraDex.AlyCE.MetaData.Constants
{
    /// <summary>
    /// Non-static holder with no members of its own.
    /// </summary>
    public class MetadataExternalRelationsProps
    {
        #region Database Information

        public static class DatabaseInformations
        {
            /// <summary>
            /// The table; the constants below are its columns.
            /// </summary>
            public const string TableName = "FW_EXTERNAL_RELATIONS_PROPS";

            /// <summary>
            /// ExternalEntityName, ExternalRelationName and PrincipalEntityName have the same
            /// strings as columns of FW_ENTITY_EXTERNAL_RELATIONS.
            /// </summary>
            public const string ExternalEntityName = "ExternalEntityName";

            /// <summary>
            /// ExternalPropertyName and PrincipalPropertyName give one property column per side,
            /// matching the ExternalEntityName and PrincipalEntityName columns beside them.
            /// </summary>
            public const string ExternalPropertyName = "ExternalPropertyName";

            public const string ExternalRelationName = "ExternalRelationName";

            public const string IsRemoved = "IsRemoved";

            public const string PrincipalEntityName = "PrincipalEntityName";

            public const string PrincipalPropertyName = "PrincipalPropertyName";

            /// <summary>
            /// VersionTS is spelled as in FW_INTERNAL_RELATIONS_PROPS, whose column list is the
            /// same with Dependent and Internal in place of External.
            /// </summary>
            public const string VersionTS = "VersionTS";
        }
        #endregion Database Information

        #region Descriptors

        #region Entity Information

        /// <summary>
        /// Defines the informations for descriptor MetadataExternalRelationsProps.
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// EntityName
            /// </summary>
            public const string EntityName = "MetadataExternalRelationsProps";

            /// <summary>
            /// EntitySetName
            /// </summary>
            public const string EntitySetName = "MetadataExternalRelationsPropsSet";

            /// <summary>
            /// ExternalEntityName
            /// </summary>
            public const string ExternalEntityName = "ExternalEntityName";

            /// <summary>
            /// ExternalPropertyName
            /// </summary>
            public const string ExternalPropertyName = "ExternalPropertyName";

            /// <summary>
            /// ExternalRelationName
            /// </summary>
            public const string ExternalRelationName = "ExternalRelationName";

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
            /// PrincipaProperty
            /// </summary>
            public const string PrincipaProperty = "PrincipaProperty";

            /// <summary>
            /// ExternalProperty
            /// </summary>
            public const string ExternalProperty = "ExternalProperty";
        }
        #endregion Entity Information
        #endregion Descriptors
    }
}
