/*
 * Gives the names for external-relation metadata. DatabaseInformations holds the
 * FW_ENTITY_EXTERNAL_RELATIONS table and 18 column names. Informations holds the descriptor name
 * MetadataEntityExternalRelations, its set name, a property name equal to each column string, and
 * three names with no column: ExternalRelationsProps, Parent and RelatedEntity. The
 * ExternalRelationName, ExternalEntityName and PrincipalEntityName columns reappear with the same
 * strings in FW_EXTERNAL_RELATIONS_PROPS.
 */
namespace SolraDex.AlyCE.MetaData.Constants
{
    /// <summary>
    /// Non-static holder; the nested static classes carry all the strings.
    /// </summary>
    public class MetadataEntityExternalRelations
    {
        #region Database Information

        public static class DatabaseInformations
        {
            /// <summary>
            /// The table; every constant after it is one of its columns.
            /// </summary>
            public const string TableName = "FW_ENTITY_EXTERNAL_RELATIONS";

            /// <summary>
            /// The DescriptionId, InfoLineId and ShortDescriptionId trio matches
            /// FW_ENTITY_DEFINITION, FW_ENTITY_ELEMENT and FW_ENTITY_INTERNAL_RELATIONS string for
            /// string.
            /// </summary>
            public const string DescriptionId = "DescriptionId";

            /// <summary>
            /// DeserializationName is also the name of the AvailableDeserializationLevel property
            /// marked Mandatory and MaxTextLength(50), which is the property its collection's Find
            /// matches on; these constants state no link beyond the shared name.
            /// </summary>
            public const string DeserializationName = "DeserializationName";

            public const string ExternalBizHandlerName = "ExternalBizHandlerName";

            public const string ExternalEntityName = "ExternalEntityName";

            /// <summary>
            /// For the external navigation property only getter and setter modifier columns are
            /// named, and for the principal one only a name column. FW_ENTITY_INTERNAL_RELATIONS,
            /// by contrast, has name, getter and setter columns for each of its two navigation
            /// properties.
            /// </summary>
            public const string ExternalNavigationPropertyGetterModifier = "ExternalNavigationPropertyGetterModifier";

            public const string ExternalNavigationPropertySetterModifier = "ExternalNavigationPropertySetterModifier";

            /// <summary>
            /// ExternalNotDBMapped keeps the uppercase DB in both the member and the string.
            /// </summary>
            public const string ExternalNotDBMapped = "ExternalNotDBMapped";

            public const string ExternalRelationName = "ExternalRelationName";

            public const string InfoLineId = "InfoLineId";

            /// <summary>
            /// IsFreeExtension also appears in FW_ENTITY_INTERNAL_RELATIONS with the same string.
            /// </summary>
            public const string IsFreeExtension = "IsFreeExtension";

            public const string IsRemoved = "IsRemoved";

            public const string IsTyped = "IsTyped";

            /// <summary>
            /// A single Multiplicity column, where FW_ENTITY_INTERNAL_RELATIONS has
            /// PrincipalMultiplicity and DependentMultiplicity.
            /// </summary>
            public const string Multiplicity = "Multiplicity";

            public const string PrincipalEntityName = "PrincipalEntityName";

            public const string PrincipalNavigationPropertyName = "PrincipalNavigationPropertyName";

            public const string ShortDescriptionId = "ShortDescriptionId";

            /// <summary>
            /// TypeName is also a column string of FW_ENTITY_MAP.
            /// </summary>
            public const string TypeName = "TypeName";

            /// <summary>
            /// VersionTS with a capital S, as in the internal-relation table.
            /// </summary>
            public const string VersionTS = "VersionTS";
        }
        #endregion Database Information

        #region Descriptors

        #region Entity Information

        /// <summary>
        /// Defines the informations for descriptor MetadataEntityExternalRelations.
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// EntityName
            /// </summary>
            public const string EntityName = "MetadataEntityExternalRelations";

            /// <summary>
            /// EntitySetName
            /// </summary>
            public const string EntitySetName = "MetadataEntityExternalRelationsSet";

            /// <summary>
            /// DescriptionId
            /// </summary>
            public const string DescriptionId = "DescriptionId";

            /// <summary>
            /// DeserializationName
            /// </summary>
            public const string DeserializationName = "DeserializationName";

            /// <summary>
            /// ExternalBizHandlerName
            /// </summary>
            public const string ExternalBizHandlerName = "ExternalBizHandlerName";

            /// <summary>
            /// ExternalEntityName
            /// </summary>
            public const string ExternalEntityName = "ExternalEntityName";

            /// <summary>
            /// ExternalNavigationPropertyGetterModifier
            /// </summary>
            public const string ExternalNavigationPropertyGetterModifier = "ExternalNavigationPropertyGetterModifier";

            /// <summary>
            /// ExternalNavigationPropertySetterModifier
            /// </summary>
            public const string ExternalNavigationPropertySetterModifier = "ExternalNavigationPropertySetterModifier";

            /// <summary>
            /// ExternalNotDBMapped
            /// </summary>
            public const string ExternalNotDBMapped = "ExternalNotDBMapped";

            /// <summary>
            /// ExternalRelationName
            /// </summary>
            public const string ExternalRelationName = "ExternalRelationName";

            /// <summary>
            /// InfoLineId
            /// </summary>
            public const string InfoLineId = "InfoLineId";

            /// <summary>
            /// IsFreeExtension
            /// </summary>
            public const string IsFreeExtension = "IsFreeExtension";

            /// <summary>
            /// IsRemoved
            /// </summary>
            public const string IsRemoved = "IsRemoved";

            /// <summary>
            /// IsTyped
            /// </summary>
            public const string IsTyped = "IsTyped";

            /// <summary>
            /// Multiplicity
            /// </summary>
            public const string Multiplicity = "Multiplicity";

            /// <summary>
            /// PrincipalEntityName
            /// </summary>
            public const string PrincipalEntityName = "PrincipalEntityName";

            /// <summary>
            /// PrincipalNavigationPropertyName
            /// </summary>
            public const string PrincipalNavigationPropertyName = "PrincipalNavigationPropertyName";

            /// <summary>
            /// ShortDescriptionId
            /// </summary>
            public const string ShortDescriptionId = "ShortDescriptionId";

            /// <summary>
            /// TypeName
            /// </summary>
            public const string TypeName = "TypeName";

            /// <summary>
            /// VersionTS
            /// </summary>
            public const string VersionTS = "VersionTS";

            /// <summary>
            /// ExternalRelationsProps
            /// </summary>
            public const string ExternalRelationsProps = "ExternalRelationsProps";

            /// <summary>
            /// Parent
            /// </summary>
            public const string Parent = "Parent";

            /// <summary>
            /// RelatedEntity
            /// </summary>
            public const string RelatedEntity = "RelatedEntity";
        }
        #endregion Entity Information
        #endregion Descriptors
    }
}
