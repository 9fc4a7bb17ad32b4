/*
 * Per-client settings that the proxies pass to every request: style strings for several field
 * kinds, flags for status 429 and auto-redirect, and extra request headers.
 */
using System.Collections.Generic;

namespace SolraDex.EasyCRM.EasyLink.Contracts 
{
    public interface IWebApiClientOptions
    {
        string CommercialZoneStyle { get; }
        string SalesPersonsStyle { get; }
        string OwnerIdStyle { get; }
        string EmailStyle { get; }
        string PhoneStyle { get; }
        string PrivacySettingsStyle { get; }
        bool WaitAndRetryOn429 { get; }
        bool AllowAutoRedirect { get; }
        IDictionary<string, string> ExtraRequestHeaders { get; }
    }
}
