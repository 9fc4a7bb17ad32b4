/*
 * Controller for the CommessaPD resource, built on V1Controller. It adds one filter: for the six
 * request contexts listed, a CodSotcomm value found in the request query string is copied into the
 * parameters returned to the base class.
 */
using System.Collections;
using SolraDex.AlyCE.Services.Controllers;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Controllers.Helpers;
using SolraDex.FenriVia.PD_TabelleModulo.DTO;
using Nancy;
using System.Collections.Generic;
using WebApi.Shared;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.EntityLoaders;
using SolraDex.AlyCE.Services.Managers;
using SolraDex.AlyCE.DomainModel;
using System;


namespace SolraDex.FenriVia.PD_TabelleModulo.Controllers
{
#region TABELLA

    public class CommessaPDController : V1Controller
    {
        protected override IDictionary<string, string> GetAdditionalParameters(RequestContext context) {
            var parameters = base.GetAdditionalParameters(context) ?? new Dictionary<string, string>();

            // RequestContext is matched by exact value, so any context outside these six cases
            // falls through. In that case the base parameters come back unchanged.
            switch (context) {
                case RequestContext.Active:
                case RequestContext.Deleted:
                case RequestContext.Template:
                case RequestContext.Actions:
                case RequestContext.Keys:
                case RequestContext.Report:
                    var query = this.Request.Query;
                    IDictionary<string, object> queryDict = query;
                    var CodSotcommParam = Keys.TryPair(queryDict, "CodSotcomm");
                    // Nothing is added when the pair has an empty key. Dictionary.Add would throw
                    // if the base had already supplied CodSotcomm.
                    if (!string.IsNullOrEmpty(CodSotcommParam.Key)) {
                        var value = Convert.ToString(CodSotcommParam.Value);
                        parameters.Add("CodSotcomm", value);
                    }    
                    break;
            }

            return parameters;
        }

        public CommessaPDController() { }

        internal CommessaPDController(bool disableRoutingConfiguration)
            : base(disableRoutingConfiguration) { }
    }

#endregion
}
