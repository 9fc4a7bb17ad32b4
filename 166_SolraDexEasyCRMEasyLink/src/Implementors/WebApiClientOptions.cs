/*
 * Per-client request settings. HttpUtils.SetHeaders sends each non-blank style string as a
 * Crm-*Style header, the two flags control 429 retries and 301/308 redirects in ExecuteRequest,
 * and each ExtraRequestHeaders entry is added as given.
 */
using System.Collections.Concurrent;
using System.Collections.Generic;
using SolraDex.EasyCRM.EasyLink.Contracts;

namespace SolraDex.EasyCRM.EasyLink.Implementors
{
    public class WebApiClientOptions : IWebApiClientOptions
    {
        public string CommercialZoneStyle { get; set; } = "AdaptiveExternalReference";
        public string SalesPersonsStyle { get; set; } = "AdaptiveExternalReference";
        public string OwnerIdStyle { get; set; } = "AdaptiveExternalReference";
        public string EmailStyle { get; set; } = "Csv";
        public string PhoneStyle { get; set; } = "Csv";
        public string PrivacySettingsStyle { get; set; } = "Compact";
        public bool WaitAndRetryOn429 { get; set; } = true;
        /// <summary>
        /// Get-only, so always true for this class.
        /// </summary>
        public bool AllowAutoRedirect { get; } = true;
        public IDictionary<string, string> ExtraRequestHeaders { get; } = new ConcurrentDictionary<string, string>();
    }
}
