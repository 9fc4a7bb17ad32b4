/*
 * Registers three HTTP routes for jobs on a Nancy module. A POST creates a job from a JSON body, a
 * GET reports a job's status by id, and a GET on the id's data path returns the job's result file.
 * Each handler runs inside Handle, gathers the request's additional parameters, builds a new
 * JobManager, wraps its inputs in a params object and turns the manager's result (status code,
 * content type, content or DTO) into a Nancy response. The job id returned by create goes into the
 * Location header, and the status and data routes parse that same id as a GUID.
 */
#region Using Directives

using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;

using Nancy;
using Nancy.Extensions;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Common.Results;
using SolraDex.AlyCE.Services.Controllers.Helpers;
using SolraDex.AlyCE.Services.Managers;
using Keys = WebApi.Shared.Keys;
using RequestContext = SolraDex.AlyCE.Services.Common.RequestContext;
#endregion

namespace SolraDex.AlyCE.Services.Controllers
{
    /// <summary>
    /// Exposes creation, status and result download of jobs through an `IJobManager`
    /// </summary>
    public class JobController : V1Controller
    {
        #region [ Internal Constructors ]
        /// <summary>
        /// Initializes a new instance of the <see cref="JobController"/> class.
        /// </summary>
        /// <param name="disableRoutingConfiguration">if set to <c>true</c> [disable routing configuration].</param>
        internal JobController(bool disableRoutingConfiguration)
            : base(disableRoutingConfiguration)
        {
            // When routing is disabled the instance is built without any of the three routes;
            // otherwise each Configure call registers one route whose template includes
            // ResourceName.
            if (disableRoutingConfiguration) return;
            ConfigureCreate();
            ConfigureGetStatus();
            ConfigureGetResources();
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="JobController"/> class.
        /// </summary>
        public JobController()
            : this(false)
        {
        }
        #endregion

        #region [ Internal Properties  ]
        /// <summary>
        /// Route names are the resource name plus an operation suffix; for example, a ResourceName
        /// of Job gives Job_Create, Job_GetStatus and Job_GetResources.
        /// </summary>
        internal string CreateOp
        {
            get { return string.Format("{0}_Create", ResourceName); }
        }

        internal string GetStatusOp
        {
            get { return string.Format("{0}_GetStatus", ResourceName); }
        }

        internal string GetResourcesOp
        {
            get { return string.Format("{0}_GetResources", ResourceName); }
        }
        #endregion

        #region [  Protected Methods  ]
        /// <summary>
        /// Retrieves an additional parameters object based on the incomming `HttpContext` request.
        /// </summary>
        /// <returns>Returns a `IDictionary(string, string)` with additional parameters or empty-`dictionary` 
        /// if none were present</returns>
        protected override IDictionary<string, string> GetAdditionalParameters(RequestContext context)
        {
            // Only Create names its own keys, reportName and exclusive, through CreateWith; Get
            // and every other context fall back to the base parameters, so the status and data
            // routes see whatever the base returns.
            switch (context)
            {
                case RequestContext.Create:
                    // 'Create' supports 'reportName' and 'exclusive'
                    return CreateWith("reportName", "exclusive");
                default:
                    return base.GetAdditionalParameters(context);
            }
        }
        #endregion

        #region [ Public Properties ]

        /// <summary>
        /// Configure further the resource capabilities by passing `true` to private 
        /// ConfigureXXX operation method.
        /// </summary>
        /// <see cref="BaseController.ResourceName"/>
        /// <see cref="IResource"/>
        public override RequestContext Capabilities
        {
            get { return RequestContext.None; }
        }

        #endregion

        #region [ Private Methods ]
        private void ConfigureCreate()
        {
            // Doubled braces survive string.Format as literal route parameters, so a ResourceName
            // of Job gives the template {ambiente}/{verticale?}/Job, in which verticale is
            // optional.
            var create = string.Format("{{ambiente}}/{{verticale?}}/{0}", ResourceName);
            Post[CreateOp, create] = _ => Handle(() =>
            {
                // The body is read once as a string and used both for the debug log and for
                // MapDTO.
                var body = Request.Body.AsString();

                var parameters = GetAdditionalParameters(RequestContext.Create);
                // The parameters are joined as key-value pairs separated by a pipe, for example
                // reportName-X|exclusive-true, and the join runs only when debug logging is on.
                if (Logger.IsDebugEnabled())
                {
                    var paramsString = string
                        .Join("|", parameters
                                       .Select(p => string
                                                        .Format("{0}-{1}", p.Key
                                                                , p.Value)));
                    Logger.Debug("Create: job => params='{0}', body='{1}'"
                        , paramsString
                        , body);
                }
                IJobManager jobManager = new JobManager();
                var isXml = ResponseUtils.IsXmlRequest(this);
                // XML is rejected before the body is mapped, so an XML request never reaches
                // MapDTO, and it is reported as a not-implemented error rather than a bad request.
                if (isXml)
                {
                    if (Logger.IsErrorEnabled()) Logger.Error("XML not supported! use JSON instead...");
                    throw new NotImplementedOpException("XML not supported! use JSON instead...");
                }

                // Let the manager deserialize and map body to typed 'JobDTO' structure
                var jobDesc = jobManager.MapDTO(body);

                // A body that maps to no DTO is answered as a bad request before CreateJob is
                // called, so no job is started.
                if (jobDesc == null)
                {
                    throw new BadRequestException("invalid request: expected a valid DTO but was 'NULL'");
                }

                // Build the parameters
                var createParams = new CreateJobParams(jobDesc, parameters);

                // CreateJob decides the outcome: a non-empty JobId means a new job was started,
                // while Guid.Empty means the manager answered directly through Content.
                var result = jobManager.CreateJob(createParams);
                Debug.Assert(result != null, "result != null");
                var content = result.Content;


                Nancy.Response response;
                // If a valid GUID has been generated ==> means 'New/Create'
                if (!Guid.Empty.Equals(result.JobId))
                {
                    // A new job must carry no content; when both are present the result counts as
                    // inconsistent and the client gets a server error.
                    if (!string.IsNullOrEmpty(content))
                    {
                        var msg = string
                            .Format("Expected EMPTY 'CreateJobResult.Content' when CreateJobResult.JobId is VALID, but was '{0}'"
                                    , content);
                        if (Logger.IsErrorEnabled()) Logger.Error(msg);
                        throw new InternalServerErrorException(msg);
                    }
                    // The string converts implicitly into a Nancy response whose body is the
                    // confirmation text.
                    response = string.Format("Job '{0}' created", jobDesc.JobName);

                    // Now the simplest way to give the client feedback of 'in progress' operation
                    var url = Request.Url;
                    // The trailing slash is trimmed before the id is added, so a request path of
                    // /env/Job/ gives /env/Job/{JobId}, which has the shape of the GetStatus
                    // route.
                    var path = url.Path.TrimEnd('/');
                    response.Headers["Location"] = string.Format("{0}/{1}", path, result.JobId);
                }
                else
                {
                    // Without a job id, the manager's Content becomes the response body.
                    response = content;
                }
                // In both branches the status code and content type come from the manager, so the
                // manager, not this controller, chooses the HTTP code.
                response.StatusCode = (HttpStatusCode)result.StatusCode;
                response.ContentType = result.ContentType;
                return response;
            });
        }

        private void ConfigureGetStatus()
        {
            var get = string.Format("{{ambiente}}/{{verticale?}}/{0}/{{jobId}}", ResourceName);
            Get[GetStatusOp, get] = _ => Handle(() =>
            {
                // A missing id becomes an empty string, which fails TryParse below and ends in a
                // bad request.
                string jobId = _.jobId ?? string.Empty;

                var parameters = GetAdditionalParameters(RequestContext.Get);
                if (Logger.IsDebugEnabled())
                {
                    var paramsString = string
                        .Join("|", parameters
                                       .Select(p => string
                                                        .Format("{0}-{1}", p.Key, p.Value)));
                    Logger.Debug("GetStatus: job => params='{0}', jobId='{1}'"
                                 , paramsString, jobId);
                }

                Guid gOperationId;
                // Only a GUID is accepted; the raw value is written to the log, but the client
                // gets a fixed message.
                if (!Guid.TryParse(jobId, out gOperationId))
                {
                    var errMsg = string.Format("Invalid 'jobId' value");
                    if (Logger.IsErrorEnabled())
                        Logger.Error("{0}: 'jobId' should be a valid GUID, but was '{1}'"
                                     , errMsg, jobId);
                    throw new BadRequestException(errMsg);
                }
                IJobManager manager = new JobManager();
                var statusParams = new GetJobStatusParams(gOperationId, parameters);
                var result = manager.GetJobStatus(statusParams);

                Debug.Assert(result != null, "result != null");
                var operationStatusDTO = result.DTO;
                Nancy.Response response;
                // A null DTO is answered with a plain-text not-found message, but the status code
                // still comes from the result and is not forced to 404.
                if (operationStatusDTO == null)
                {
                    response = string.Format("resource '{0}' not found", gOperationId);
                    response.ContentType = result.ContentType;
                }
                else
                {
                    // ResponseUtils serializes the DTO; the assert, which runs in debug builds
                    // only, checks that the content type is not text/html.
                    response = ResponseUtils.Serialize(this, operationStatusDTO);
                    Debug.Assert(string.Equals("text/html", response.ContentType, StringComparison.OrdinalIgnoreCase) == false, "!String.Equals('text/html', response.ContentType, Keys.StrComp)");
                }
                response.StatusCode = (HttpStatusCode)result.StatusCode;
                return response;
            });
        }

        private void ConfigureGetResources()
        {
            // The data route is the status route plus /data, and its jobId is parsed the same way.
            var get = string.Format("{{ambiente}}/{{verticale?}}/{0}/{{jobId}}/data", ResourceName);
            Get[GetResourcesOp, get] = _ => Handle(() =>
            {
                string jobId = _.jobId ?? string.Empty;

                var parameters = GetAdditionalParameters(RequestContext.Get);
                if (Logger.IsDebugEnabled())
                {
                    var paramsString = string
                        .Join("|", parameters
                                       .Select(p => string
                                                        .Format("{0}-{1}", p.Key, p.Value)));
                    Logger.Debug("GetResource: job => params='{0}', jobId='{1}'"
                                 , paramsString, jobId);
                }

                Guid gOperationId;
                if (!Guid.TryParse(jobId, out gOperationId))
                {
                    var errMsg = string.Format("Invalid 'jobId' value");
                    if (Logger.IsErrorEnabled())
                        Logger.Error("{0}: 'jobId' should be a valid GUID, but was '{1}'"
                                     , errMsg, jobId);
                    throw new BadRequestException(errMsg);
                }
                IJobManager manager = new JobManager();
                var jobParams = new GetResourcesParams(gOperationId, parameters);
                var result = manager.GetResources(jobParams);

                Debug.Assert(result != null, "result != null");
                // On 200 the result's path is served as a file through ResourceHelper with the
                // current Context; every other code, 404 included, goes to the shared branch.
                switch ((HttpStatusCode)result.StatusCode)
                {
                    case HttpStatusCode.OK:
                        var resourcePath = result.ResourcePath;
                        return ResourceHelper.CreateFileResponse(resourcePath, Context);
                    case HttpStatusCode.NotFound:
                    default:
                        Nancy.Response res;
                        // A 404 is sent with no body and any other status sends the manager's
                        // Content; both carry the manager's status code and content type.
                        if ((HttpStatusCode)result.StatusCode == HttpStatusCode.NotFound)
                            res = Nancy.Response.NoBody;
                        else
                            res = result.Content;
                        res.StatusCode = (HttpStatusCode)result.StatusCode;
                        res.ContentType = result.ContentType;
                        return res;
                }
            });
        }
        #endregion
    }
}
