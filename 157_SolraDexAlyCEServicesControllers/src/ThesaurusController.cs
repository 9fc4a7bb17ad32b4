/*
 * Serves GET requests carrying a comma-separated list of thesaurus item ids. It returns each
 * item's description data, together with the culture name from the current session's user
 * configuration. The public constructor sets up the route. The internal one, given true, skips
 * routing entirely. Work runs inside Handle, and the result is serialized with a 200 status.
 */
using System;
using System.Diagnostics;
using System.Linq;
using Nancy;
using Nancy.Metadata.Modules;
using Nancy.Swagger;
using Swagger.ObjectModel;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Controllers.Helpers;
using SolraDex.AlyCE.Services.Managers;
using SolraDex.AlyCE.Shared.Messages;

namespace SolraDex.AlyCE.Services.Controllers
{
    public class ThesaurusController : V1Controller
    {
        internal string GetOp => $"{ResourceName}_Get";

        /// <summary>
        /// Declares that this controller requires no request-context capabilities.
        /// </summary>
        public override Services.Common.RequestContext Capabilities => Services.Common.RequestContext.None;

        internal ThesaurusController(bool disableRoutingConfiguration)
            : base(disableRoutingConfiguration)
        {
            if (disableRoutingConfiguration)
                return;

            ConfigureGet();
        }

        public ThesaurusController()
            : this(false)
        {
        }

        private void ConfigureGet()
        {
            // Doubled braces are literal braces, giving the template
            // "{ambiente}/{verticale?}/<ResourceName>/{id?}". An absent id reaches the handler as
            // null.
            string route = $"{{ambiente}}/{{verticale?}}/{ResourceName}/{{id?}}";

            Get[GetOp, route] = _ => Handle(() =>
            {
                // A missing id becomes empty and is rejected as a bad request.
                string idvocets = _.id ?? string.Empty;
                if (string.IsNullOrEmpty(idvocets))
                    throw new BadRequestException("invalid resource idvocets: null");

                // "12,,34" yields [12, 34], while "12,x" logs and throws on "x". A lone "," passes
                // the empty check but parses to an empty array, which still reaches the composer.
                // ToArray forces parsing before any lookup.
                var ss = idvocets.Split(new[] {','}, StringSplitOptions.RemoveEmptyEntries);
                var idvociTS = ss.Select(s =>
                {
                    long idVoceTS;
                    if (long.TryParse(s, out idVoceTS))
                    {
                        return idVoceTS;
                    }

                    string message = $"IdVoceTS not valid: {s}";
                    if (Logger.IsErrorEnabled())
                        Logger.Error(message);
                    throw new BadRequestException(message);
                }).ToArray();

                var messageComposer = FrameworkServices.MessageComposer;
                var list = messageComposer.GetDescriptionsFromIdVociTS(idvociTS);

                Debug.Assert(list != null, "list != null");
                var ret = list.Select(d => new ThesaurusDataDTO
                {
                    IdVoceTS = d.IdVoceTS,
                    Data = d.Data
                })
                .ToList();

                // Language comes from the session user's culture, not from anything in the
                // request.
                var userConfiguration = FrameworkServices.Session.UserConfiguration;
                var list4 = new ThesaurusDTO
                {
                    Language = userConfiguration.Culture.Name,
                    Items = ret
                };

                var response = ResponseUtils.Serialize(this, list4);
                response.StatusCode = HttpStatusCode.OK;
                return response;
            });
        }
    }
}
