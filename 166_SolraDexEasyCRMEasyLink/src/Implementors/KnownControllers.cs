/*
 * Holds controller name strings as constants. Several values differ from their field names, so
 * code must use the constant and never build the string from the field name.
 */
namespace SolraDex.EasyCRM.EasyLink.Implementors
{
    public static class KnownControllers
    {
        public const string Accounts = "Accounts";
        public const string Companies = "Companies";
        public const string Contacts = "Contacts";
        public const string Leads = "Leads";
        /// <summary>
        /// Value is the short form Auth.
        /// </summary>
        public const string Authentication = "Auth";
        public const string FreeFields = "FreeFieldItem";
        public const string Zones = "Zones";
        public const string AnagraphicIndustries = "AnagraphicIndustries";
        /// <summary>
        /// Spelled AnagraphicCompaniesTypes, unlike the field name.
        /// </summary>
        public const string AnagraphicCompanyTypes = "AnagraphicCompaniesTypes";
        public const string AnagraphicInterests = "AnagraphicInterests";
        public const string AnagraphicPriorities = "AnagraphicPriorities";
        public const string AnagraphicRatings = "AnagraphicRatings";
        public const string AnagraphicSources = "AnagraphicSources";
        /// <summary>
        /// Value is AnagraphicStates, not AnagraphicStatuses.
        /// </summary>
        public const string AnagraphicStatuses = "AnagraphicStates";
        public const string BusinessRoles = "BusinessRoles";
        public const string Tags = "Tags";
        /// <summary>
        /// Value is ContactsCategories, with the plural on the first word.
        /// </summary>
        public const string ContactCategories = "ContactsCategories";
        public const string PrivacyTypes = "PrivacyTypeManagement";
        /// <summary>
        /// Value is the singular List, while the field is plural.
        /// </summary>
        public const string Lists = "List";
    }
}
