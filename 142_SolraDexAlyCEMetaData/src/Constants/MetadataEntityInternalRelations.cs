/*
 * Gives the names for internal-relation metadata. DatabaseInformations holds the
 * FW_ENTITY_INTERNAL_RELATIONS table and 18 column names. Informations holds the descriptor name
 * MetadataEntityInternalRelations, its set name, a property name equal to each column string, and
 * three names with no column: InternalRelationsProps, Parent and DependentEntity.
 * DependentEntityName, InternalRelationName and PrincipalEntityName reappear with the same strings
 * in FW_INTERNAL_RELATIONS_PROPS.
 */
namespace SolraDex.AlyCE.MetaData.Constants
{
    /// <summary>
    /// Non-static holder with no members of its own.
    /// </summary>
    public class MetadataEntityInternalRelations
    {
        #region Database Information

        public static class DatabaseInformations
        {
            /// <summary>
            /// The table; the constants below are its columns.
            /// </summary>
            public const string TableName = "FW_ENTITY_INTERNAL_RELATIONS";

            /// <summary>
            /// DependentEntityName and DependentMultiplicity pair with PrincipalEntityName and
            /// PrincipalMultiplicity, giving each end of the relation an entity column and a
            /// multiplicity column; the external-relation table has one Multiplicity column
            /// instead.
            /// </summary>
            public const string DependentEntityName = "DependentEntityName";

            public const string DependentMultiplicity = "DependentMultiplicity";

            /// <summary>
            /// DescriptionId, InfoLineId and ShortDescriptionId carry the same strings as in the
            /// definition, element and external-relation tables.
            /// </summary>
            public const string DescriptionId = "DescriptionId";

            /// <summary>
            /// ExcludeForeignKeyOnEntity has no counterpart among the external-relation columns.
            /// </summary>
            public const string ExcludeForeignKeyOnEntity = "ExcludeForeignKeyOnEntity";

            public const string InfoLineId = "InfoLineId";

            /// <summary>
            /// InternalRelationName also names a column of FW_INTERNAL_RELATIONS_PROPS, where it
            /// sits beside DependentPropertyName and PrincipalPropertyName.
            /// </summary>
            public const string InternalRelationName = "InternalRelationName";

            /// <summary>
            /// IsFreeExtension is shared with FW_ENTITY_EXTERNAL_RELATIONS.
            /// </summary>
            public const string IsFreeExtension = "IsFreeExtension";

            public const string IsRemoved = "IsRemoved";

            /// <summary>
            /// The Parent navigation property gets three columns here: getter modifier, name and
            /// setter modifier. The principal navigation property gets the same three further down.
            /// </summary>
            public const string ParentNavigationPropertyGetterModifier = "ParentNavigationPropertyGetterModifier";

            public const string ParentNavigationPropertyName = "ParentNavigationPropertyName";

            public const string ParentNavigationPropertySetterModifier = "ParentNavigationPropertySetterModifier";

            public const string PrincipalEntityName = "PrincipalEntityName";

            public const string PrincipalMultiplicity = "PrincipalMultiplicity";

            /// <summary>
            /// Principal navigation property: getter modifier, name and setter modifier columns.
            /// The external-relation table lists only a PrincipalNavigationPropertyName column for
            /// that side.
            /// </summary>
            public const string PrincipalNavigationPropertyGetterModifier = "PrincipalNavigationPropertyGetterModifier";

            public const string PrincipalNavigationPropertyName = "PrincipalNavigationPropertyName";

            public const string PrincipalNavigationPropertySetterModifier = "PrincipalNavigationPropertySetterModifier";

            public const string ShortDescriptionId = "ShortDescriptionId";

            /// <summary>
            /// VersionTS with a capital S, as in the external-relation table.
            /// </summary>
            public const string VersionTS = "VersionTS";
        }
        #endregion Database Information

        #region Descriptors

        #region Entity Information

        /// <summary>
        /// Defines the informations for descriptor MetadataEntityInternalRelations.
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// EntityName
            /// </summary>
            public const string EntityName = "MetadataEntityInternalRelations";

            /// <summary>
            /// EntitySetName
            /// </summary>
            public const string EntitySetName = "MetadataEntityInternalRelationsSet";

            /// <summary>
            /// DependentEntityName
            /// </summary>
            public const string DependentEntityName = "DependentEntityName";

            /// <summary>
            /// DependentMultiplicity
            /// </summary>
            public const string DependentMultiplicity = "DependentMultiplicity";

            /// <summary>
            /// DescriptionId
            /// </summary>
            public const string DescriptionId = "DescriptionId";

            /// <summary>
            /// ExcludeForeignKeyOnEntity
            /// </summary>
            public const string ExcludeForeignKeyOnEntity = "ExcludeForeignKeyOnEntity";

            /// <summary>
            /// InfoLineId
            /// </summary>
            public const string InfoLineId = "InfoLineId";

            /// <summary>
            /// InternalRelationName
            /// </summary>
            public const string InternalRelationName = "InternalRelationName";

            /// <summary>
            /// IsFreeExtension
            /// </summary>
            public const string IsFreeExtension = "IsFreeExtension";

            /// <summary>
            /// IsRemoved
            /// </summary>
            public const string IsRemoved = "IsRemoved";

            /// <summary>
            /// ParentNavigationPropertyGetterModifier
            /// </summary>
            public const string ParentNavigationPropertyGetterModifier = "ParentNavigationPropertyGetterModifier";

            /// <summary>
            /// ParentNavigationPropertyName
            /// </summary>
            public const string ParentNavigationPropertyName = "ParentNavigationPropertyName";

            /// <summary>
            /// ParentNavigationPropertySetterModifier
            /// </summary>
            public const string ParentNavigationPropertySetterModifier = "ParentNavigationPropertySetterModifier";

            /// <summary>
            /// PrincipalEntityName
            /// </summary>
            public const string PrincipalEntityName = "PrincipalEntityName";

            /// <summary>
            /// PrincipalMultiplicity
            /// </summary>
            public const string PrincipalMultiplicity = "PrincipalMultiplicity";

            /// <summary>
            /// PrincipalNavigationPropertyGetterModifier
            /// </summary>
            public const string PrincipalNavigationPropertyGetterModifier = "PrincipalNavigationPropertyGetterModifier";

            /// <summary>
            /// PrincipalNavigationPropertyName
            /// </summary>
            public const string PrincipalNavigationPropertyName = "PrincipalNavigationPropertyName";

            /// <summary>
            /// PrincipalNavigationPropertySetterModifier
            /// </summary>
            public const string PrincipalNavigationPropertySetterModifier = "PrincipalNavigationPropertySetterModifier";

            /// <summary>
            /// ShortDescriptionId
            /// </summary>
            public const string ShortDescriptionId = "ShortDescriptionId";

            /// <summary>
            /// VersionTS
            /// </summary>
            public const string VersionTS = "VersionTS";

            /// <summary>
            /// InternalRelationsProps
            /// </summary>
            public const string InternalRelationsProps = "InternalRelationsProps";

            /// <summary>
            /// Parent
            /// </summary>
            public const string Parent = "Parent";

            /// <summary>
            /// DependentEntity
            /// </summary>
            public const string DependentEntity = "DependentEntity";
        }
        #endregion Entity Information
        #endregion Descriptors
    }
}
