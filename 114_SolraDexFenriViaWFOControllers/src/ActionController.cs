/*
 * Exposes GET and DELETE on /wfo/action/{id}. Each route builds a query-based request that carries
 * the caller's connection string and the route id under "idrisorsa". It passes that request to one
 * ActionHandler made when the module is built, and turns the handler's result into a Nancy
 * response through BaseController.GetResponse.
 */
using System.Net.Http;
using System.Web.Http;
using System.Security.Claims;
using Nancy;
using SolraDex.FenriVia.WFO.Handlers;
using SolraDex.FenriVia.WFO.Shared;

using WFO = SolraDex.FenriVia.WFO;

namespace SolraDex.FenriVia.WFO.Controllers
{
    public class ActionController : BaseController
    {
        public ActionController() : base("/wfo/action")
        {
            // One handler instance is shared by both routes of this module.
            IActionHandler handler = new ActionHandler();
            
            Get["/{id}"] = _ =>
            {
                var request = (IRequest)new QueryRequest(base.Context);
                request.Params.Add("connectionstring", this.ConnectionString);
                request.Params.Add("idrisorsa", _.id);
                
                var response = handler.GetActionResponseById(request);

                return GetResponse(response);
            };

            Delete["/{id}"] = _ =>
            {
                var request = (IRequest)new QueryRequest(base.Context);
                request.Params.Add("connectionstring", this.ConnectionString);
                request.Params.Add("idrisorsa", _.id);

                var response = handler.DeleteActionResponseById(request);

                return GetResponse(response);
            };
        }         
    }
}
