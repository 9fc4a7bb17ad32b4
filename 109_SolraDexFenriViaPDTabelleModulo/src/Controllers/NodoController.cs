/*
 * Serves the NodoPD resource through V1Controller and adds a second, nested address under a
 * ProgettoPD project. A request on that address writes the captured project code into the query
 * string, then hands the request to the controller's standard route. GetAdditionalParameters reads
 * that same query key for Active, Deleted and Template requests and passes its value on as an
 * extra parameter.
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
using System.Linq;
using SolraDex.AlyCE.DomainModel;
using System;


namespace SolraDex.FenriVia.PD_TabelleModulo.Controllers
{
#region TABELLA

    public class NodoController : V1Controller
    {
        /// <summary>
        /// Keys is in this set, but it is not one of the contexts that GetAdditionalParameters adds
        /// the project filter for.
        /// </summary>
        public override RequestContext Capabilities { 
            get { 
                return RequestContext.Active | RequestContext.Deleted | RequestContext.Keys | RequestContext.Template; 
            } 
        }

        internal NodoController(bool disableRoutingConfiguration)
            : base(disableRoutingConfiguration) {
        // Instances built with true, as NodoMetadataController builds them, return here without
        // the nested route.
        if (disableRoutingConfiguration)
            return;
            
            // Doubled braces come out of Format as literal route captures. The result is
            // {ambiente}/{verticale?}/ProgettoPD/{codProg}/<ResourceName>/{id}.
            var defaultPath = String.Format("{{ambiente}}/{{verticale?}}/{0}/{{codProg}}/{1}/{{id}}", "ProgettoPD", this.ResourceName);
            
            Get[defaultPath] = r => {
                var standardPath = String.Format("{0}/{{ambiente}}/{{verticale?}}/{1}/{{id}}", this.ApiRoot, this.ResourceName);
                // Finds the standard route by exact path text. Single throws if no route matches
                // or if more than one does.
                var route = this.Routes.Single(rr => string.Equals(standardPath, rr.Description.Path));

                var query = this.Request.Query;
                
                // A null codProg becomes an empty string. The standard route then runs with the
                // same captured values r.
                query.CodProgPd68 = r.codProg ?? string.Empty;
                return RouteHelper.Invoke(
                   route, 
                   r);
            };
            
        }

        public NodoController() : this(false) { }

        
        protected override IDictionary<string, string> GetAdditionalParameters(RequestContext context) {
            var parameters = base.GetAdditionalParameters(context) ?? new Dictionary<string, string>();

            switch (context) {
                case RequestContext.Active:
                case RequestContext.Deleted:
                case RequestContext.Template:
                    var CodProgPd68PropertyInfo = DTOUtils.GetDTOProperty<NodoPDDTO>("CodProgPd68");
                    // The key is the name of the DTO property, or null when NodoPDDTO has no such
                    // property.
                    var CodProgPd68DtoKey = CodProgPd68PropertyInfo != null ? CodProgPd68PropertyInfo.Name : null;
                    var query = this.Request.Query;
                    IDictionary<string, object> queryDict = query;
                    var CodProgPd68Param = Keys.TryPair(queryDict, CodProgPd68DtoKey);
                    if (!string.IsNullOrEmpty(CodProgPd68Param.Key)) {
                        var value = Convert.ToString(CodProgPd68Param.Value);
                        parameters.Add(CodProgPd68DtoKey, value);
                    }    
                    break;
            }
            return parameters;
       }
    }

#endregion
}
