/*
 * Registers, at construction, one GET route under an environment segment that first runs an auth
 * check against the "admin" list, then calls ResetStaScheduler and replies with a plain-text body.
 * A successful call returns 200. Any exception is logged and turned into a 500 with a fixed
 * message.
 */
namespace SolraDex.AlyCE.Services.Controllers
{
    using System;

    using Nancy;

    using SolraDex.AlyCE.Services.Common;

    public class AdminController : V1Controller
    {
        public override RequestContext Capabilities
        {
            get
            {
                return RequestContext.None;
            }
        }

        #region Constructors

        public AdminController()
        {
            // The route is added in the constructor, so it exists as soon as the module instance
            // is built.
            this.ConfigureResetStaScheduler();
        }

        #endregion

        #region Private Methods

        private void ConfigureResetStaScheduler()
        {
            this.Get["/{ambiente}/advanced/reset/stascheduler"] =
                (_) => {

                    Response response;
                    // When the check fails, the response it supplies through the out parameter
                    // goes back unchanged and the reset is never attempted.
                    if (!this.TryCheckAuth(new[] { "admin" }, out response))
                    {
                        return response;
                    }

                    try
                    {
                        ResetStaScheduler();

                        //// avoid json serialization
                        var response_200 = (Response)"ResetStaScheduler OK";
                        response_200.StatusCode = HttpStatusCode.OK;
                        return response_200;
                    }
                    catch (Exception ex)
                    {
                        // Every exception from the reset ends up here, so the client only ever
                        // sees the fixed error text and never the exception details.
                        if (Logger.IsErrorEnabled())
                        {
                            Logger.Error("ResetStaScheduler Error", ex);
                        }

                        //// avoid json serialization
                        var response_500 = (Response)"ResetStaScheduler Error";
                        response_500.StatusCode = HttpStatusCode.InternalServerError;
                        return response_500;
                    }
                };
        }

        #endregion
    }
}
