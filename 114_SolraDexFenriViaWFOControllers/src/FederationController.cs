/*
 * Exposes read-only GET routes under /wfo/federation for the entity structure, application events,
 * services and one attribute's structure. Each route wraps the query string in a request, adds the
 * caller's connection string, calls the matching method of one FederationHandler, and returns its
 * result through BaseController.GetResponse.
 */
using System.Net.Http;
using System.Web.Http;
using System.Security.Claims;
using Nancy;
using SolraDex.FenriVia.WFO.Handlers;
using SolraDex.FenriVia.WFO.Shared;

namespace SolraDex.FenriVia.WFO.Controllers
{
    public class FederationController : BaseController
    {
        public FederationController() : base("/wfo/federation")
        {
            // Built once per module and shared by all four routes.
            IFederationHandler handler = new FederationHandler();
            
            Get["/entities"] = _ =>
            {
                var request = (IRequest)new QueryRequest(base.Context);
                request.Params.Add("connectionstring", this.ConnectionString);

                var response = handler.GetEntitiesStructure(request);

                return GetResponse(response);
            };
            
            Get["/events"] = _ =>
            {
                var request = (IRequest)new QueryRequest(base.Context);
                request.Params.Add("connectionstring", this.ConnectionString);

                var response = handler.GetApplicationEvents(request);

                return GetResponse(response);
            };
            
            Get["/services"] = _ =>
            {
                var request = (IRequest)new QueryRequest(base.Context);
                request.Params.Add("connectionstring", this.ConnectionString);

                var response = handler.GetServices(request);

                return GetResponse(response);
            };
                        
            // Both route segments go into the request as tipoEntita and nomeAttributo ahead of the
            // connection string. For example, GET /wfo/federation/Order/Code/structure adds
            // "Order" and "Code".
            Get["/{tipoEntita}/{nomeAttributo}/structure"] = _ =>
            {
                var request = (IRequest)new QueryRequest(base.Context);
                request.Params.Add("tipoEntita", _.tipoEntita);
                request.Params.Add("nomeAttributo", _.nomeAttributo);
                request.Params.Add("connectionstring", this.ConnectionString);

                var response = handler.GetAttributeStructure(request);

                return GetResponse(response);
            };
        }
    }
}
