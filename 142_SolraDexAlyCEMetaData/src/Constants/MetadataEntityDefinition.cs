/*
 * Gives the names for entity-definition metadata. DatabaseInformations holds the
 * FW_ENTITY_DEFINITION table and twelve column names. Informations holds the descriptor name
 * MetadataEntityDefinition, its set name, a property name per column, and four names with no
 * column of their own: EntityElements, ExternalRelations, InternalRelations and Biz. Property
 * strings match column strings except for EntityNameDef, whose column is EntityName.
 */
namespace SolraDex.AlyCE.MetaData.Constants
{
    /// <summary>
    /// Non-static holder; only the nested static classes declare members.
    /// </summary>
    public class MetadataEntityDefinition
    {
        #region Database Information

        public static class DatabaseInformations
        {
            /// <summary>
            /// The table; the other constants here are its columns. Unlike MetadataComponent, no
            /// VersionTS column is listed for this table.
            /// </summary>
            public const string TableName = "FW_ENTITY_DEFINITION";

            public const string BaseEntity = "BaseEntity";

            /// <summary>
            /// BizName is also a column of FW_META_BIZ, with the same string in MetadataBiz.
            /// </summary>
            public const string BizName = "BizName";

            /// <summary>
            /// DescriptionId, InfoLineId and ShortDescriptionId recur with the same strings in
            /// FW_ENTITY_ELEMENT, FW_ENTITY_EXTERNAL_RELATIONS and FW_ENTITY_INTERNAL_RELATIONS.
            /// </summary>
            public const string DescriptionId = "DescriptionId";

            public const string EmbeddedEntityType = "EmbeddedEntityType";

            /// <summary>
            /// The member is EntityNameDef, but the column string is EntityName.
            /// Informations.EntityNameDef is the string EntityNameDef, and Informations.EntityName
            /// is the descriptor name. A mapping from property to column therefore has to go member
            /// by member rather than reuse the string.
            /// </summary>
            public const string EntityNameDef = "EntityName";

            public const string ExtendedAttributesType = "ExtendedAttributesType";

            /// <summary>
            /// HierarchyType shares its name with the HierarchyType enum in the Descriptors
            /// namespace; these constants link the two by name only.
            /// </summary>
            public const string HierarchyType = "HierarchyType";

            public const string InfoLineId = "InfoLineId";

            public const string IsRemoved = "IsRemoved";

            public const string ShortDescriptionId = "ShortDescriptionId";

            /// <summary>
            /// TPHDiscriminatorValue and TPHPropertyName are the only columns here with the TPH
            /// prefix; TPH is also a member of the HierarchyType enum, with value 1.
            /// </summary>
            public const string TPHDiscriminatorValue = "TPHDiscriminatorValue";

            public const string TPHPropertyName = "TPHPropertyName";
        }
        #endregion Database Information

        #region Descriptors

        #region Entity Information

        /// <summary>
        /// Defines the informations for descriptor MetadataEntityDefinition.
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// EntityName
            /// </summary>
            public const string EntityName = "MetadataEntityDefinition";

            /// <summary>
            /// EntitySetName
            /// </summary>
            public const string EntitySetName = "MetadataEntityDefinitionSet";

            /// <summary>
            /// BaseEntity
            /// </summary>
            public const string BaseEntity = "BaseEntity";

            /// <summary>
            /// BizName
            /// </summary>
            public const string BizName = "BizName";

            /// <summary>
            /// DescriptionId
            /// </summary>
            public const string DescriptionId = "DescriptionId";

            /// <summary>
            /// EmbeddedEntityType
            /// </summary>
            public const string EmbeddedEntityType = "EmbeddedEntityType";

            /// <summary>
            /// EntityNameDef
            /// </summary>
            public const string EntityNameDef = "EntityNameDef";

            /// <summary>
            /// ExtendedAttributesType
            /// </summary>
            public const string ExtendedAttributesType = "ExtendedAttributesType";

            /// <summary>
            /// HierarchyType
            /// </summary>
            public const string HierarchyType = "HierarchyType";

            /// <summary>
            /// InfoLineId
            /// </summary>
            public const string InfoLineId = "InfoLineId";

            /// <summary>
            /// IsRemoved
            /// </summary>
            public const string IsRemoved = "IsRemoved";

            /// <summary>
            /// ShortDescriptionId
            /// </summary>
            public const string ShortDescriptionId = "ShortDescriptionId";

            /// <summary>
            /// TPHDiscriminatorValue
            /// </summary>
            public const string TPHDiscriminatorValue = "TPHDiscriminatorValue";

            /// <summary>
            /// TPHPropertyName
            /// </summary>
            public const string TPHPropertyName = "TPHPropertyName";

            /// <summary>
            /// EntityElements
            /// </summary>
            public const string EntityElements = "EntityElements";

            /// <summary>
            /// ExternalRelations
            /// </summary>
            public const string ExternalRelations = "ExternalRelations";

            /// <summary>
            /// InternalRelations
            /// </summary>
            public const string InternalRelations = "InternalRelations";

            /// <summary>
            /// Biz
            /// </summary>
            public const string Biz = "Biz";
        }
        #endregion Entity Information
        #endregion Descriptors
    }
}
