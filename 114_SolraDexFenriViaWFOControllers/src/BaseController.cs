/*
 * Base for the WFO Nancy modules. It mounts a module at a given path and requires three claims on
 * every request. It reads the connection string from the OWIN user's claims and converts a
 * handler's IResponse into the Nancy Response the routes return, optionally posting the request to
 * a data-flow buffer first.
 */
using Nancy;
using Nancy.Security;
using System;
using System.Linq;
using System.Net;
using System.Net.Http;
using SolraDex.FenriVia.WFO.Shared;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.Services;
using System.Threading.Tasks.Dataflow;
using WebApiNancyExtensions;

namespace SolraDex.FenriVia.WFO.Controllers
{
    public abstract class BaseController : NancyModule
    {
        protected static readonly ILogManager Logger = FrameworkServices.Logger;

        protected string ConnectionString
        {
            get
            {
                // Returns null when there is no OWIN user or the user lacks the connection-string
                // claim, and otherwise returns the claim's value.
                var user = Context.GetMSOwinUser();

                if (user == null)
                {
                    return null;
                }

                if (!user.HasClaim("wfo:connection_string"))
                {
                    return null;
                }

                return user.GetClaim("wfo:connection_string");
            }
        }

        protected BaseController(string modulePath)
            : base(modulePath)
        {
            // A request passes only if its claims include all three types: wfo:wfo_user,
            // wfo:id_sottoscrizione and wfo:connection_string. Having just some of them is not
            // enough.
            this.RequiresSecurityClaimsAsync(claims =>
            {
                return claims.Any(claim => string.Equals("wfo:wfo_user", claim.Type)) && claims.Any(claim => string.Equals("wfo:id_sottoscrizione", claim.Type)) && claims.Any(claim => string.Equals("wfo:connection_string", claim.Type));
            });
        }

        protected static Response GetResponse(IResponse response)
        {
            if (response == null)
            {
                throw new ArgumentNullException("response");
            }

            // Content is cast to a Nancy Response, and the status and content type are copied onto
            // it. The status cast keeps the numeric code, so 202 stays 202.
            Response result = (Response)response.Content;
            result.StatusCode = (Nancy.HttpStatusCode)response.Status;
            result.ContentType = response.ContentType;

            return result;
        }

        protected static Response GetResponse(IResponse response, IDataBusRequest request, BufferBlock<IRequest> buffer)
        {
            if (response == null)
            {
                throw new ArgumentNullException("response");
            }

            if (request == null)
            {
                throw new ArgumentNullException("request");
            }

            if (buffer == null)
            {
                throw new ArgumentNullException("buffer");
            }

            // Only 200, 201 and 202 put the request on the buffer for later processing. The
            // returned response is built the same way in every case.
            switch (response.Status)
            {
                case System.Net.HttpStatusCode.OK:
                case System.Net.HttpStatusCode.Created:
                case System.Net.HttpStatusCode.Accepted:
                    buffer.Post(request);
                    break;
            }

            Response result = (Response)response.Content;
            result.StatusCode = (Nancy.HttpStatusCode)response.Status;
            result.ContentType = response.ContentType;

            return result;
        }
    }
}
