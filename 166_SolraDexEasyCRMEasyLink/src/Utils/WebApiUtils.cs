/*
 * Builds endpoint addresses of the form api/version/controller, followed by optional
 * levelOfDetail, action and pk segments and a query string, resolved against the service address.
 */
using System;
using SolraDex.EasyCRM.EasyLink.Contracts;

namespace SolraDex.EasyCRM.EasyLink.Utils
{
    public static class WebApiUtils
    {
        /// <summary>
        /// Segments are joined in that order. levelOfDetail is skipped only when null, so an empty
        /// string leaves a double slash, while a blank action, pk or querystring is skipped. For
        /// example, v1, Companies, pk 42 and querystring a=b give api/v1/Companies/42?a=b. Under
        /// standard Uri resolution, that relative path replaces the last segment of a base path
        /// that has no trailing slash.
        /// </summary>
        public static Uri GetServiceUri(Uri webServiceAddress, string version, string controllerName, string levelOfDetail = null, string action = null, string pk = null, string querystring = null)
        {
            if (webServiceAddress == null)
                throw new ArgumentNullException(nameof(webServiceAddress));
            if (!webServiceAddress.IsAbsoluteUri)
                throw new ArgumentException("webServiceAddress must be an absolute URI", nameof(webServiceAddress));

            if (string.IsNullOrWhiteSpace(version))
                throw new ArgumentException("Version name cannot be null or whitespace.", nameof(version));
            if (string.IsNullOrWhiteSpace(controllerName))
                throw new ArgumentException("Controller name cannot be null or whitespace.", nameof(controllerName));


            string serviceUri = $"api/{version}/{controllerName}";

            if (levelOfDetail != null)
                serviceUri += "/" + levelOfDetail;

            if (!string.IsNullOrWhiteSpace(action))
                serviceUri += "/" + action;
            if (!string.IsNullOrWhiteSpace(pk))
                serviceUri += "/" + pk;

            if (!string.IsNullOrWhiteSpace(querystring))
                serviceUri += "?" + querystring;

            return new Uri(webServiceAddress, serviceUri);
        }
    }
}
