/*
 * Serves POST routes under /wfo that read form data, add the caller's connection string and hand
 * the request to one ApplicationHandler made in the constructor. application_notify asks the
 * handler whether it can take the event; on 200 or 202 it queues the request on the data-flow bus
 * buffer through BaseController.GetResponse, and any other status becomes 400. The two get routes
 * return the handler's result directly, logging its status when info logging is on. The esegui
 * route checks the entity type and asks the handler first. Only on 200 or 202 does it start a
 * separate thread that runs HandleEventAsync, and the caller gets the first answer at once.
 */
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Http;
using System.Security.Claims;
using System.Threading;
using System.Web;
using System.Web.Http;
using Nancy;
using SolraDex.FenriVia.WFO.Handlers;
using SolraDex.FenriVia.WFO.Shared;
using SolraDex.AlyCE.Shared.Diagnostics;
using WFO = SolraDex.FenriVia.WFO;

namespace SolraDex.FenriVia.WFO.Controllers
{
    public class ApplicationController : BaseController
    {
        public ApplicationController(IDataFlowBus bus) : base("/wfo")
        {
            // The bus is checked up front because application_notify reads its buffer on every
            // call, so a missing bus stops module construction instead of failing a later request.
            if (bus == null)
            {
                throw new ArgumentNullException("bus");
            }

            IApplicationHandler handler = new ApplicationHandler();
            // Read once when the module is built and reused by every route below.
            bool isInfoEnabled = Logger.IsInfoEnabled();
            
            //SERVIZIO di CHIAMATA WORKFLOW
            this.Post["/application_notify"] = _ =>
            {
                var request = (IDataBusRequest)new FormBusRequest(base.Context, handler);
                request.Params.Add("connectionstring", this.ConnectionString);

                var response = handler.CanHandleEvent(request);

                // Created, or any other status, is answered with 400 here, so from this route
                // GetResponse posts to the buffer only for 200 or 202.
                switch (response.Status)
                {
                    case System.Net.HttpStatusCode.OK:
                    case System.Net.HttpStatusCode.Accepted:

                        return GetResponse(response, request, bus.GetBuffer());

                    default:
                        return Nancy.HttpStatusCode.BadRequest;
                }
            };
            
            this.Post["/application_getEntity"] = _ =>
            {
                var request = (IRequest)new FormRequest(base.Context);
                request.Params.Add("connectionstring", this.ConnectionString);

                var response = handler.GetEntity(request);

                if (isInfoEnabled)
                {
                    Logger.Info("application_getEntity response: StatusCode='{0}'", response.Status);
                }

                return GetResponse(response);
            };
            
            this.Post["/application_getEntityList"] = _ =>
            {
                var request = (IRequest)new FormRequest(base.Context);
                request.Params.Add("connectionstring", this.ConnectionString);
                
                var response = handler.GetEntityList(request);

                if (isInfoEnabled)
                {
                    Logger.Info("application_getEntityList response: StatusCode='{0}'", response.Status);
                }

                return GetResponse(response);
            };
            
            this.Post["/{tipoEntita}/esegui/{azione}"] = _ =>
            {
                var request = (IRequest)new FormRequest(base.Context);
                request.Params.Add("connectionstring", this.ConnectionString);
                request.Params.Add("azione", _.azione);

                string entityType = _.tipoEntita;
                string origEntityType;
                
                // For "noentity" the route value replaces any tipoEntita sent in the form. The old
                // entry is removed first so that Add does not meet an existing key.
                if (string.Equals("noentity", entityType, StringComparison.InvariantCultureIgnoreCase))
                {
                    if (request.Params.ContainsKey("tipoEntita"))
                    {
                        request.Params.Remove("tipoEntita");
                    }
                    request.Params.Add("tipoEntita", entityType);
                }
                else
                {
                    // Otherwise the form must carry the same tipoEntita as the route, ignoring
                    // case. For example, route "Order" with form "order" passes, while a missing
                    // form value leaves origEntityType null and yields 400.
                    request.Params.TryGetValue("tipoEntita", out origEntityType);
                    if (!string.Equals(origEntityType, entityType, StringComparison.InvariantCultureIgnoreCase))
                    {
                        return Nancy.HttpStatusCode.BadRequest;
                    }
                }

                // This result is what the caller receives. The background run below starts
                // only for 200 or 202.
                var response = handler.CanHandleEvent(request);

                if (response.Status != System.Net.HttpStatusCode.OK && response.Status != System.Net.HttpStatusCode.Accepted)
                {
                    return GetResponse(response);
                }

                // The work runs on its own thread so that the HTTP response below is not held up
                // by HandleEventAsync. Exceptions inside are only logged as warnings and never
                // reach the caller.
                var handleEventTask = new Thread(
                    async state =>
                    {
                        try
                        {
                            if (isInfoEnabled)
                            {
                                Logger.Info("application_notify => CREATE HandleEventAsync");
                            }

                            var task = handler.HandleEventAsync(request);

                            if (isInfoEnabled)
                            {
                                Logger.Info("application_notify => BEFORE HandleEventAsync");
                            }

                            await task;
                            if (isInfoEnabled)
                            {
                                Logger.Info("application_notify => AFTER HandleEventAsync: IsCompleted = '{0}'", task.IsCompleted);
                            }
                        }
                        catch (Exception ex)
                        {
                            Logger.Warn("application_notify => HandleEventAsync failed: '{0}'", ex);
                        }
                    }
                );

                // The apartment state has to be set before Start. If it cannot be set to STA, the
                // thread still starts, and a warning records the state it has.
                if (!handleEventTask.TrySetApartmentState(ApartmentState.STA))
                {
                    if (Logger.IsWarnEnabled())
                    {
                        Logger.Warn("application_notify => TrySetApartmentState(ApartmentState.STA) failed: GetApartmentState => '{0}'", handleEventTask.GetApartmentState());
                    }
                }
                else
                {
                    if (Logger.IsDebugEnabled())
                    {
                        Logger.Debug("application_notify =>TrySetApartmentState(ApartmentState.STA) OK");
                    }
                }

                handleEventTask.Start();

                if (isInfoEnabled)
                {
                    Logger.Info("application_notify => StatusCode='{0}', AsyncThread: 'Started'", response.Status);
                }

                return GetResponse(response);
            };
        }
    }
}
