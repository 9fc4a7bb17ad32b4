/*
 * Gives the names for entity-element metadata, the widest record among these constant classes.
 * DatabaseInformations holds the FW_ENTITY_ELEMENT table and 29 column names. Informations holds
 * the descriptor name MetadataEntityElement, its set name, a property name per column, and three
 * names with no column: EntityElementLinkeds, EntityMap and Parent. Property strings equal column
 * strings except for EntityNameDef and Propertytype, so code moving between the two name sets must
 * go member by member.
 */
namespace SolraDex.AlyCE.MetaData.Constants
{
    /// <summary>
    /// Non-static holder with no members of its own.
    /// </summary>
    public class MetadataEntityElement
    {
        #region Database Information

        public static class DatabaseInformations
        {
            /// <summary>
            /// The table; every constant after it is one of its columns.
            /// </summary>
            public const string TableName = "FW_ENTITY_ELEMENT";

            public const string AllowedChars = "AllowedChars";

            public const string AutoFillChar = "AutoFillChar";

            public const string AutoTrimMode = "AutoTrimMode";

            public const string ComparableToZero = "ComparableToZero";

            /// <summary>
            /// Spelled ConcurencyStrategy, with one r, in the member, the column string and the
            /// Informations string alike, so a hand-typed name must use that spelling to match.
            /// </summary>
            public const string ConcurencyStrategy = "ConcurencyStrategy";

            public const string CurrencyLink = "CurrencyLink";

            public const string DefaultValue = "DefaultValue";

            /// <summary>
            /// DescriptionId, InfoLineId and ShortDescriptionId have the same strings as in
            /// FW_ENTITY_DEFINITION and in both relation tables.
            /// </summary>
            public const string DescriptionId = "DescriptionId";

            public const string EntityCurrencyPath = "EntityCurrencyPath";

            /// <summary>
            /// The member is EntityNameDef and the column string is EntityName.
            /// Informations.EntityNameDef is the string EntityNameDef, since
            /// Informations.EntityName already holds the descriptor name MetadataEntityElement.
            /// </summary>
            public const string EntityNameDef = "EntityName";

            /// <summary>
            /// The two relation tables have columns ending in GetterModifier and SetterModifier for
            /// their navigation properties; here the pair stands without a prefix.
            /// </summary>
            public const string GetterModifier = "GetterModifier";

            public const string GEType = "GEType";

            public const string InfoLineId = "InfoLineId";

            public const string IsDescription = "IsDescription";

            /// <summary>
            /// IsEntityKey and IsDescription are this table's only Is-prefixed columns besides
            /// IsRemoved.
            /// </summary>
            public const string IsEntityKey = "IsEntityKey";

            public const string IsRemoved = "IsRemoved";

            /// <summary>
            /// Mandatory here is only a column string; the Mandatory attribute applied to
            /// descriptor properties elsewhere is a separate type from the Validations namespace.
            /// </summary>
            public const string Mandatory = "Mandatory";

            /// <summary>
            /// MaxLength is only a column string here, unrelated to the MaxLength attribute from
            /// System.ComponentModel.DataAnnotations applied in DTOPropertyDescriptor.
            /// </summary>
            public const string MaxLength = "MaxLength";

            public const string MaxValue = "MaxValue";

            public const string MinValue = "MinValue";

            public const string NumOrder = "NumOrder";

            /// <summary>
            /// PropertyName and the EntityName column also appear with the same strings in
            /// FW_ENTITY_MAP; Informations here also lists an EntityMap name.
            /// </summary>
            public const string PropertyName = "PropertyName";

            /// <summary>
            /// The member is Propertytype with a lowercase t, the column string is PropertyType,
            /// and Informations.Propertytype is the string Propertytype; only the column string
            /// keeps the capital T.
            /// </summary>
            public const string Propertytype = "PropertyType";

            public const string RangeName = "RangeName";

            public const string Scale = "Scale";

            public const string SetterModifier = "SetterModifier";

            public const string ShortDescriptionId = "ShortDescriptionId";

            public const string StringCaseType = "StringCaseType";

            /// <summary>
            /// VersionTS with a capital S, as in the component and relation tables.
            /// </summary>
            public const string VersionTS = "VersionTS";
        }
        #endregion Database Information

        #region Descriptors

        #region Entity Information

        /// <summary>
        /// Defines the informations for descriptor MetadataEntityElement.
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// EntityName
            /// </summary>
            public const string EntityName = "MetadataEntityElement";

            /// <summary>
            /// EntitySetName
            /// </summary>
            public const string EntitySetName = "MetadataEntityElementSet";

            /// <summary>
            /// AllowedChars
            /// </summary>
            public const string AllowedChars = "AllowedChars";

            /// <summary>
            /// AutoFillChar
            /// </summary>
            public const string AutoFillChar = "AutoFillChar";

            /// <summary>
            /// AutoTrimMode
            /// </summary>
            public const string AutoTrimMode = "AutoTrimMode";

            /// <summary>
            /// ComparableToZero
            /// </summary>
            public const string ComparableToZero = "ComparableToZero";

            /// <summary>
            /// ConcurencyStrategy
            /// </summary>
            public const string ConcurencyStrategy = "ConcurencyStrategy";

            /// <summary>
            /// CurrencyLink
            /// </summary>
            public const string CurrencyLink = "CurrencyLink";

            /// <summary>
            /// DefaultValue
            /// </summary>
            public const string DefaultValue = "DefaultValue";

            /// <summary>
            /// DescriptionId
            /// </summary>
            public const string DescriptionId = "DescriptionId";

            /// <summary>
            /// EntityCurrencyPath
            /// </summary>
            public const string EntityCurrencyPath = "EntityCurrencyPath";

            /// <summary>
            /// EntityNameDef
            /// </summary>
            public const string EntityNameDef = "EntityNameDef";

            /// <summary>
            /// GetterModifier
            /// </summary>
            public const string GetterModifier = "GetterModifier";

            /// <summary>
            /// GEType
            /// </summary>
            public const string GEType = "GEType";

            /// <summary>
            /// InfoLineId
            /// </summary>
            public const string InfoLineId = "InfoLineId";

            /// <summary>
            /// IsDescription
            /// </summary>
            public const string IsDescription = "IsDescription";

            /// <summary>
            /// IsEntityKey
            /// </summary>
            public const string IsEntityKey = "IsEntityKey";

            /// <summary>
            /// IsRemoved
            /// </summary>
            public const string IsRemoved = "IsRemoved";

            /// <summary>
            /// Mandatory
            /// </summary>
            public const string Mandatory = "Mandatory";

            /// <summary>
            /// MaxLength
            /// </summary>
            public const string MaxLength = "MaxLength";

            /// <summary>
            /// MaxValue
            /// </summary>
            public const string MaxValue = "MaxValue";

            /// <summary>
            /// MinValue
            /// </summary>
            public const string MinValue = "MinValue";

            /// <summary>
            /// NumOrder
            /// </summary>
            public const string NumOrder = "NumOrder";

            /// <summary>
            /// PropertyName
            /// </summary>
            public const string PropertyName = "PropertyName";

            /// <summary>
            /// Propertytype
            /// </summary>
            public const string Propertytype = "Propertytype";

            /// <summary>
            /// RangeName
            /// </summary>
            public const string RangeName = "RangeName";

            /// <summary>
            /// Scale
            /// </summary>
            public const string Scale = "Scale";

            /// <summary>
            /// SetterModifier
            /// </summary>
            public const string SetterModifier = "SetterModifier";

            /// <summary>
            /// ShortDescriptionId
            /// </summary>
            public const string ShortDescriptionId = "ShortDescriptionId";

            /// <summary>
            /// StringCaseType
            /// </summary>
            public const string StringCaseType = "StringCaseType";

            /// <summary>
            /// VersionTS
            /// </summary>
            public const string VersionTS = "VersionTS";

            /// <summary>
            /// EntityElementLinkeds
            /// </summary>
            public const string EntityElementLinkeds = "EntityElementLinkeds";

            /// <summary>
            /// EntityMap
            /// </summary>
            public const string EntityMap = "EntityMap";

            /// <summary>
            /// Parent
            /// </summary>
            public const string Parent = "Parent";
        }
        #endregion Entity Information
        #endregion Descriptors
    }
}
