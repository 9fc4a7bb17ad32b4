/*
 * Gathers one proxy per server resource behind a single client object, and inherits the address,
 * application name and token members, so every resource is reached through one instance that
 * shares the same connection identity.
 */
using SolraDex.EasyCRM.EasyLink.Contracts.Proxies;

namespace SolraDex.EasyCRM.EasyLink.Contracts
{
    // ReSharper disable once InconsistentNaming
    public interface IWebApiClient : IWebApiClientAuthentication
    {
        /// <summary>
        /// Users, like FreeFieldsDefinitions, derives only from the authenticated proxy contract,
        /// so it lacks the shared create, update, delete, external-reference and mapping members
        /// the other proxies have.
        /// </summary>
        IWebApiClientUsersProxy Users { get; }
        IWebApiClientCompaniesProxy Companies { get; }
        IWebApiClientAnagraphicCompanyTypesProxy AnagraphicCompanyTypes { get; }
        IWebApiClientZoneProxy Zones { get; }
        IWebApiClientAnagraphicIndustriesProxy AnagraphicIndustries { get; }
        IWebApiClientAnagraphicInterestsProxy AnagraphicInterests { get; }
        IWebApiClientAnagraphicPrioritiesProxy AnagraphicPriorities { get; }
        IWebApiClientAnagraphicRatingsProxy AnagraphicRatings { get; }
        IWebApiClientAnagraphicSourcesProxy AnagraphicSources { get; }
        IWebApiClientAnagraphicStatusesProxy AnagraphicStatuses { get; }
        IWebApiClientBusinessRolesProxy BusinessRoles { get; }
        IWebApiClientContactCategoriesProxy ContactCategories { get; }
        IWebApiClientContactsProxy Contacts { get; }
        IWebApiClientFreeFieldsDefinitionsProxy FreeFieldsDefinitions { get; }
        IWebApiClientLeadsProxy Leads { get; }
        IWebApiClientListsProxy Lists { get; }
        IWebApiClientPrivacyTypesProxy PrivacyTypes { get; }
        IWebApiClientTagsProxy Tags { get; }
    }
}
