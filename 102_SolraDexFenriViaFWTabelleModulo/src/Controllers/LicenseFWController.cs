using System;
using System.Collections.Generic;

using Microsoft.CSharp.RuntimeBinder;

using Nancy;

using Swagger.ObjectModel;

using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Controllers;
using SolraDex.AlyCE.Services.Managers;

using WebApi.Shared;

using Keys = WebApi.Shared.Keys;

namespace SolraDex.FenriVia.FW_TabelleModulo.Controllers
{
    /// <summary>
    ///  API Alyante controller for the License resource.
    /// </summary>
    public class LicenseFWController : V1Controller
    {
        internal const string GetLicenseInfo = "info";

        /// <summary>
        /// The controller's instance identifier.
        /// </summary>
        internal const string Name = "License";

        /// <summary>
        /// Initializes a new instance of the <see cref="LicenseFWController"/> class.
        /// </summary>
        public LicenseFWController()
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="LicenseFWController"/> class.
        /// </summary>
        /// <param name="disableRoutingConfiguration">
        /// Specifies whether routing configuration has to be performed or not. The boolean value which states
        /// whether rounting configuration has to be skipped.
        /// </param>
        /// <remarks>
        /// The rationale behind <paramref name="disableRoutingConfiguration" /> param is to enable configuration
        /// flexibility for those classes which initialise feature modules as a mean to instantiate API features.
        /// </remarks>
        public LicenseFWController(bool disableRoutingConfiguration)
            : base(disableRoutingConfiguration)
        {
        }

        /// <inheritdoc/>
        public override string ResourceName => Name;

        /// <inheritdoc/>
        public override RequestContext Capabilities => RequestContext.Search;

        /// <summary>
        /// Gets the additional parameters for requests performed since Nancy doesn't automatically parse all the QueryString.
        /// </summary>
        /// <param name="context">The request context.</param>
        /// <returns>The additional parameters.</returns>
        protected override IDictionary<string, string> GetAdditionalParameters(RequestContext context)
        {
            // A null result from the base is replaced by an empty dictionary, so callers always
            // receive a writable set of parameters.
            IDictionary<string, string> traits = base.GetAdditionalParameters(context) ?? new Dictionary<string, string>();

            // Only search requests carry the extra parameter; any other context returns the base
            // parameters unchanged.
            switch (context)
            {
                case RequestContext.Search:
                    // Nancy exposes the query string as a dynamic dictionary; the cast lets it be
                    // read as plain key/value pairs.
                    var queries = (IDictionary<string, object>)this.Request.Query;
                    // TryPair is looked up with the "info" key; an empty or null Key in the result
                    // means the parameter was not sent, so nothing is added.
                    var filters = queries.TryPair(GetLicenseInfo);
                    if (!string.IsNullOrEmpty(filters.Key))
                    {
                        // Convert.ToString turns the dynamic query value into text; a null value
                        // becomes an empty string rather than an exception.
                        var filterValues = Convert.ToString(filters.Value);
                        // Add throws if the base parameters already hold an "info" entry, so the
                        // base must not supply that key.
                        traits.Add(GetLicenseInfo, filterValues);
                    }
                    break;
            }
            return traits;
        }
    }
}
