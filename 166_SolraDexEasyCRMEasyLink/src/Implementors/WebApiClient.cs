/*
 * Holds the service address, API version, application name and credentials for one web API
 * session, and exposes one proxy per resource area. Each constructor checks its arguments, sets
 * the token mode (Bearer for an access token with an optional refresh token, ApiKey for an API
 * key) and then builds the proxies, passing this instance to each. Every value is fixed once
 * construction ends, so a client stands for a single credential, and using another credential
 * means building another client. GetAuthTokenContainer packages the token and its mode in the form
 * HttpUtils.SetHeaders reads.
 */
using System;
using SolraDex.EasyCRM.EasyLink.Contracts.Proxies;
using SolraDex.EasyCRM.EasyLink.DataModels.Authentication;
using SolraDex.EasyCRM.EasyLink.Implementors.Proxies;
using SolraDex.EasyCRM.EasyLink.Contracts;

namespace SolraDex.EasyCRM.EasyLink.Implementors
{
    internal sealed class WebApiClient : IWebApiClient, IWebApiClientAuthentication
    {
        /// <summary>
        /// Bearer mode: applicationName, authToken, webServiceAddress (non-null, then absolute) and
        /// webApiVersion are checked in that order, so the first failing argument is the one
        /// reported; username and refreshToken are stored unchecked and may be null.
        /// </summary>
        public WebApiClient(Uri webServiceAddress, string applicationName, string webApiVersion, string username, string authToken, string refreshToken)
        {
            if (string.IsNullOrWhiteSpace(applicationName))
                throw new ArgumentException("applicationName cannot be null or whitespace.", nameof(applicationName));
            if (string.IsNullOrWhiteSpace(authToken))
                throw new ArgumentException("authToken cannot be null or whitespace.", nameof(authToken));
            if (webServiceAddress == null)
                throw new ArgumentNullException(nameof(webServiceAddress), "webServiceAddress must not be null");
            if (!webServiceAddress.IsAbsoluteUri)
                throw new ArgumentException("webServiceAddress must be an absolute URI", nameof(webServiceAddress));
            if (string.IsNullOrWhiteSpace(webApiVersion))
                throw new ArgumentException("webApiVersion cannot be null or whitespace.", nameof(webApiVersion));

            this.WebServiceAddress = webServiceAddress;
            this.ApplicationName = applicationName;
            this.WebApiVersion = webApiVersion;
            this.Username = username;
            this.AuthToken = authToken;
            this.RefreshToken = refreshToken;
            this.AuthTokenMode = AuthTokenMode.Bearer;
            // Runs only after every property is assigned, since each proxy is created with this
            // instance.
            this.InitializeProxies();
        }

        /// <summary>
        /// API key mode: the same checks as the token constructor, with apiKey in place of
        /// authToken. The key is stored as AuthToken, there is no refresh token, and the mode is
        /// ApiKey, which HttpUtils.SetHeaders sends as a Crm-ApiKey header instead of a Bearer
        /// Authorization header.
        /// </summary>
        public WebApiClient(Uri webServiceAddress, string applicationName, string webApiVersion, string username, string apiKey)
        {
            if (string.IsNullOrWhiteSpace(applicationName))
                throw new ArgumentException("applicationName cannot be null or whitespace.", nameof(applicationName));
            if (string.IsNullOrWhiteSpace(apiKey))
                throw new ArgumentException("apiKey cannot be null or whitespace.", nameof(apiKey));
            if (webServiceAddress == null)
                throw new ArgumentNullException(nameof(webServiceAddress), "webServiceAddress must not be null");
            if (!webServiceAddress.IsAbsoluteUri)
                throw new ArgumentException("webServiceAddress must be an absolute URI", nameof(webServiceAddress));
            if (string.IsNullOrWhiteSpace(webApiVersion))
                throw new ArgumentException("webApiVersion cannot be null or whitespace.", nameof(webApiVersion));

            this.WebServiceAddress = webServiceAddress;
            this.ApplicationName = applicationName;
            this.WebApiVersion = webApiVersion;
            this.Username = username;
            this.AuthToken = apiKey;
            this.RefreshToken = null;
            this.AuthTokenMode = AuthTokenMode.ApiKey;
            this.InitializeProxies();
        }

        /// <summary>
        /// Creates one proxy per resource area. The proxy properties have private setters and are
        /// assigned only here, each with a new instance, so all of them are non-null once either
        /// constructor returns.
        /// </summary>
        private void InitializeProxies()
        {
            this.AnagraphicCompanyTypes = new WebApiClientAnagraphicCompanyTypesProxy(this);
            this.AnagraphicIndustries = new WebApiClientAnagraphicIndustriesProxy(this);
            this.AnagraphicInterests = new WebApiClientAnagraphicInterestsProxy(this);
            this.AnagraphicPriorities = new WebApiClientAnagraphicPrioritiesProxy(this);
            this.AnagraphicRatings = new WebApiClientAnagraphicRatingsProxy(this);
            this.AnagraphicSources = new WebApiClientAnagraphicSourcesProxy(this);
            this.AnagraphicStatuses = new WebApiClientAnagraphicStatusesProxy(this);
            this.BusinessRoles = new WebApiClientBusinessRolesProxy(this);
            this.Companies = new WebApiClientCompaniesProxy(this);
            this.FreeFieldsDefinitions = new WebApiClientFreeFieldsDefinitionsProxy(this);
            this.Leads = new WebApiClientLeadsProxy(this);
            this.Lists = new WebApiClientListsProxy(this);
            this.PrivacyTypes = new WebApiClientPrivacyTypesProxy(this);
            this.Users = new WebApiClientUsersProxy(this);
            this.Tags = new WebApiClientTagsProxy(this);
            this.Zones = new WebApiClientZoneProxy(this);
            this.ContactCategories = new WebApiClientContactCategoriesProxy(this);
            this.Contacts = new WebApiClientContactsProxy(this);
        }

        public Uri WebServiceAddress { get; }
        public string ApplicationName { get; }
        public string WebApiVersion { get; }
        public string Username { get; }
        /// <summary>
        /// Holds either the access token or the API key, depending on AuthTokenMode.
        /// </summary>
        public string AuthToken { get; }
        public string RefreshToken { get; }
        /// <summary>
        /// Bearer or ApiKey, set by whichever constructor ran; it decides which header carries the
        /// token.
        /// </summary>
        public AuthTokenMode AuthTokenMode { get; }

        /// <summary>
        /// Returns a new container on each call, carrying the token and its mode but not the
        /// refresh token or the username.
        /// </summary>
        public IAuthTokenContainer GetAuthTokenContainer()
        {
            return new AuthTokenContainer(this.AuthToken, this.AuthTokenMode);
        }

        /// <summary>
        /// Proxy properties, all filled by InitializeProxies during construction.
        /// </summary>
        public IWebApiClientAnagraphicCompanyTypesProxy AnagraphicCompanyTypes { get; private set; }
        public IWebApiClientAnagraphicIndustriesProxy AnagraphicIndustries { get; private set; }
        public IWebApiClientAnagraphicInterestsProxy AnagraphicInterests { get; private set; }
        public IWebApiClientAnagraphicPrioritiesProxy AnagraphicPriorities { get; private set; }
        public IWebApiClientAnagraphicRatingsProxy AnagraphicRatings { get; private set; }
        public IWebApiClientAnagraphicSourcesProxy AnagraphicSources { get; private set; }
        public IWebApiClientAnagraphicStatusesProxy AnagraphicStatuses { get; private set; }
        public IWebApiClientBusinessRolesProxy BusinessRoles { get; private set; }
        public IWebApiClientCompaniesProxy Companies { get; private set; }
        public IWebApiClientFreeFieldsDefinitionsProxy FreeFieldsDefinitions { get; private set; }
        public IWebApiClientLeadsProxy Leads { get; private set; }
        public IWebApiClientListsProxy Lists { get; private set; }
        public IWebApiClientPrivacyTypesProxy PrivacyTypes { get; private set; }
        public IWebApiClientUsersProxy Users { get; private set; }
        public IWebApiClientTagsProxy Tags { get; private set; }
        public IWebApiClientZoneProxy Zones { get; private set; }
        public IWebApiClientContactCategoriesProxy ContactCategories { get; private set; }
        public IWebApiClientContactsProxy Contacts { get; private set; }
    }
}
